Public Class 実行ボタン
	Inherits CustomButton

	''' <summary>
	''' 自動 enables the button only when 実行クラス.判定する finds that the target fits it; 常に有効
	''' keeps it enabled.
	''' </summary>
	Public Enum 切替区分型
		自動
		常に有効
	End Enum

	Public Sub 初期化する(文字色 As Color, 背景色 As Color)
		ForeColor = 文字色
		BackColor = 背景色
	End Sub

End Class
