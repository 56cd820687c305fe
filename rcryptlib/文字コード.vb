' Makes code page 932 available and returns its Encoding. The property registers the code-pages
' provider first, so callers need no separate setup call.
Imports System.Text

Public Class 文字コード

	''' <summary>
	''' 古典的なファイル文字コードShift JISの文字コードページ
	''' </summary>
	Private Const ShiftJISのコードページ As Integer = 932

	Public Shared Sub ShiftJISを使えるようにする()
		'このアプリケーションを動かすWindowsにおいてShiftJISのコードページが無いか使えない場合があるので、その場合、
		'Nugetパッケージ System.Text.Encoding.CodePages を入れて使えるようにする。このライブラリが寄ってくるパッケージは潤沢にダウンロードされて複数で使い廻されるので、まあまあ最新であれば問題ないだろう
		Dim 一覧 = Encoding.GetEncodings()
		' The provider is registered only when no installed encoding already has code page 932.
		If 一覧.All(Function(情報) Not (情報.CodePage = ShiftJISのコードページ)) Then
			Encoding.RegisterProvider(System.Text.CodePagesEncodingProvider.Instance)
		End If
	End Sub

	''' <summary>
	''' ShiftJISを取得する。.NETはUnicodeを標準とすることから平時は呼び出し不要で、json等読み書き必須である再頻度Webはgoogle自身が使うUTF-8である。ただ互換維持のために残置する
	''' </summary>
	Public Shared ReadOnly Property ShiftJIS As Encoding
		Get
			' Registration runs on every get, so GetEncoding cannot fail for a missing provider.
			ShiftJISを使えるようにする()
			Return Encoding.GetEncoding(ShiftJISのコードページ)
		End Get
	End Property

End Class
