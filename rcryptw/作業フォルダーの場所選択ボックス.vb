''' <summary>
''' A combo box listing every 作業フォルダーの場所 value, with the selection read and set as that enum; 初期化する
''' fills the list.
''' </summary>
Public Class 作業フォルダーの場所選択ボックス
	Inherits ComboBox

	Public Sub 初期化する()
		Items.Clear()
		For Each 値 In [Enum].GetValues(GetType(rcryptlib.設定クラス.作業フォルダーの場所))
			Items.Add(値)
		Next
	End Sub

	Public Property 選択された作業フォルダーの場所 As rcryptlib.設定クラス.作業フォルダーの場所
		Get
			Return CType(SelectedItem, rcryptlib.設定クラス.作業フォルダーの場所)
		End Get
		Set(value As rcryptlib.設定クラス.作業フォルダーの場所)
			SelectedItem = value
		End Set
	End Property

End Class
