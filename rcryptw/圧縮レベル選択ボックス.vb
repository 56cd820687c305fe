Imports System.IO.Compression

''' <summary>
''' A combo box listing every CompressionLevel value, with the selection read and set as that enum;
''' 初期化する fills the list.
''' </summary>
Public Class 圧縮レベル選択ボックス
	Inherits ComboBox

	Public Sub 初期化する()
		Items.Clear()
		For Each 値 In [Enum].GetValues(GetType(CompressionLevel))
			Items.Add(値)
		Next
	End Sub

	Public Property 選択された圧縮レベル As CompressionLevel
		Get
			Return CType(SelectedItem, CompressionLevel)
		End Get
		Set(value As CompressionLevel)
			SelectedItem = value
		End Set
	End Property

End Class
