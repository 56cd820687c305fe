' String and zip-entry helpers. One quotes command-line-style arguments, and two split a zip
' entry's "/"-separated name into its first segment and the remainder, converted to local
' separators.
Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.CompilerServices

Public Module 拡張メソッド

	''' <summary>
	''' 主を引用符（"）で囲った状態にする
	''' </summary>
	<Extension>
	Public Function Quoted(主 As String) As String
		'スペースが空であるか文字無しの場合も""で囲う
		If String.IsNullOrWhiteSpace(主) OrElse 主.Contains(" "c) Then
			' A Nothing input interpolates as empty, giving "", and tabs alone do not trigger
			' quoting.
			Return $"""{主}"""
		Else
			Return 主
		End If

	End Function

	''' <summary>
	''' カレントディレクトリから式を、上位の部分パス名とする
	''' </summary>
	<Extension>
	Public Function 上位名を取得する(主 As ZipArchiveEntry) As String
		' Zip entry names use "/", e.g. "dir/sub/f.txt" gives "dir\" on Windows, and a name
		' without "/" is returned whole.
		Dim pos = 主.FullName.IndexOf("/"c)
		If pos > -1 Then
			Return $"{主.FullName.Substring(0, pos)}{Path.DirectorySeparatorChar}"
		Else
			Return 主.FullName

		End If
	End Function

	''' <summary>
	''' カレントディレクトリから奥の部分パス名とする
	''' </summary>
	<Extension>
	Public Function 下位名を取得する(主 As ZipArchiveEntry) As String
		Dim pos = 主.FullName.IndexOf("/"c)
		If pos > -1 Then
			' "dir/sub/f.txt" gives "sub\f.txt", and a folder entry "dir/" gives an empty string.
			Return $"{主.FullName.Substring(pos + 1).Replace("/"c, Path.DirectorySeparatorChar)}"
		Else
			Return String.Empty

		End If
	End Function

End Module
