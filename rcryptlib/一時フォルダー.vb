''' <summary>
''' Keeps one folder per product under the system temp path, hands out random file and subfolder
''' paths inside it without creating them, and empties it. 掃除する throws DirectoryNotFoundException if
''' the folder is missing, so 作成する must run first.
''' </summary>
Public Class 一時フォルダー

    Private Shared ReadOnly Property 一時フォルダーのパス As String
        Get

            Return System.IO.Path.Combine(System.IO.Path.GetTempPath, アセンブリ.製品名)

        End Get
    End Property

    Public Shared Sub 作成する()

        If Not System.IO.Directory.Exists(一時フォルダーのパス) Then
            System.IO.Directory.CreateDirectory(一時フォルダーのパス)
        End If

    End Sub

    Public Shared Sub 掃除する()

        ' Top-level files go first, then each subfolder recursively; the folder itself stays.
        For Each f As String In IO.Directory.EnumerateFiles(一時フォルダーのパス, "*", IO.SearchOption.TopDirectoryOnly)
            System.IO.File.Delete(f)
        Next

        For Each f As String In IO.Directory.EnumerateDirectories(一時フォルダーのパス, "*", IO.SearchOption.TopDirectoryOnly)
            IO.Directory.Delete(f, True)
        Next

    End Sub

    Public Shared ReadOnly Property 一時ファイル名 As String
        Get
            Return IO.Path.Combine(一時フォルダーのパス, System.IO.Path.GetRandomFileName)
        End Get
    End Property

    Public Shared ReadOnly Property 一時サブフォルダー名 As String
        Get
            ' The extension is dropped, so "abcd1234.xyz" yields subfolder "abcd1234".
            Return IO.Path.Combine(一時フォルダーのパス, System.IO.Path.GetFileNameWithoutExtension(System.IO.Path.GetRandomFileName))
        End Get
    End Property

End Class
