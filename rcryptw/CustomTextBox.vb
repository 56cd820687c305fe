Imports System.ComponentModel

Public Class CustomTextBox
	Inherits TextBox

	Private _プロンプト As String = ""

	<Browsable(True)>
	<Category("カスタム")>
	<Description("空の時に灰色で表示する説明です。")>
	<DefaultValue("")>
	Public Property プロンプト As String
		Get
			Return _プロンプト
		End Get
		Set(value As String)
			_プロンプト = value
			Invalidate()
		End Set
	End Property

	Private Const WM_PAINT As Integer = &HF

	' .NET Framework and Mono have no placeholder of their own, so the hint is drawn over the
	' empty box after it has painted itself.
	Protected Overrides Sub WndProc(ByRef m As Message)
		MyBase.WndProc(m)
		If m.Msg = WM_PAINT AndAlso TextLength = 0 AndAlso プロンプト <> "" Then
			Using g = CreateGraphics()
				TextRenderer.DrawText(g, プロンプト, Font, ClientRectangle, SystemColors.GrayText, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
			End Using
		End If
	End Sub

End Class
