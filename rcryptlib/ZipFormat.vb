Public Class ZipFormat

	Public Const シグネチャ長 As Integer = 4
	Public Shared シグネチャ As System.Collections.ObjectModel.ReadOnlyCollection(Of Byte) =
		Array.AsReadOnly(
			New Byte() {
				&H50, &H4B, &H3, &H4
			})

	''' <summary>
	''' Returns False for a path that is not an existing file, or a file shorter than the signature.
	''' </summary>
	Public Shared Function シグネチャは正しいか(対象 As String) As Boolean
		If IO.File.Exists(対象) Then
			Using f As New IO.FileStream(対象, IO.FileMode.Open, IO.FileAccess.Read)
				Dim b(シグネチャ長 - 1) As Byte
				If f.Length < シグネチャ長 Then Return False
				f.ReadExactly(b, 0, シグネチャ長)
				Return b.SequenceEqual(シグネチャ)
			End Using
		Else
			Return False
		End If
	End Function

End Class
