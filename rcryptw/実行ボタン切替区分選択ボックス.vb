''' <summary>
''' A combo box listing every 切替区分型 value, with the selection typed as that enum; 初期化する fills it.
''' </summary>
Public Class 実行ボタン切替区分選択ボックス
	Inherits ComboBox

	Public Sub 初期化する()
		Items.Clear()
		For Each 値 In [Enum].GetValues(GetType(実行ボタン.切替区分型))
			Items.Add(値)
		Next
	End Sub

	Public Property 選択された切替区分 As 実行ボタン.切替区分型
		Get
			Return CType(SelectedItem, 実行ボタン.切替区分型)
		End Get
		Set(value As 実行ボタン.切替区分型)
			SelectedItem = value
		End Set
	End Property

End Class
