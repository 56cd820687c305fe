''' <summary>
''' Target box; 入力されているか is False for empty or whitespace-only text.
''' </summary>
Public Class 対象入力ボックス
	Inherits CustomTextBox

	Public ReadOnly Property 入力されているか As Boolean
		Get
			Return Not String.IsNullOrWhiteSpace(Text)
		End Get
	End Property

End Class
