' Stand-ins, for the net48 build under Mono only, for two members that Mono lacks and rcryptlib
' calls: Stream.ReadExactly (.NET 7) and ZipArchiveEntry.IsEncrypted (.NET 10). As extension
' methods they leave the calling lines as they are.
Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports System.Runtime.CompilerServices

Public Module Net48Members

	''' <summary>
	''' Reads until count bytes are in buffer; a stream that ends first throws EndOfStreamException.
	''' </summary>
	<Extension>
	Public Sub ReadExactly(主 As Stream, buffer As Byte(), offset As Integer, count As Integer)
		Do While count > 0
			Dim n = 主.Read(buffer, offset, count)
			If n = 0 Then Throw New EndOfStreamException()
			offset += n
			count -= n
		Loop
	End Sub

	''' <summary>
	''' Bit 0 of the entry's general-purpose flag, which Mono keeps in the private field
	''' _generalPurposeBitFlag.
	''' </summary>
	<Extension>
	Public Function IsEncrypted(主 As ZipArchiveEntry) As Boolean
		Dim fi = GetType(ZipArchiveEntry).GetField("_generalPurposeBitFlag", BindingFlags.NonPublic Or BindingFlags.Instance)
		Return (Convert.ToInt32(fi.GetValue(主)) And 1) = 1
	End Function

End Module
