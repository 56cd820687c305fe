Imports System.IO

Public Class 拡張子入力ボックス
	Inherits CustomTextBox

	''' <summary>
	''' False when the box is empty or holds a character that cannot stand in an extension.
	''' </summary>
	Public ReadOnly Property 使える文字か As Boolean
		Get
			Return TextLength > 0 AndAlso Text.IndexOfAny(Path.GetInvalidFileNameChars().Concat({"."c, " "c}).ToArray()) < 0
		End Get
	End Property

End Class
