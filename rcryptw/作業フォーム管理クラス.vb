''' <summary>
''' Keeps a shared list of open 作業フォーム windows and routes open requests between them. Opening a form
''' initializes it, shifts it by 16 scaled pixels until no listed form has the same location, wires
''' its events, focuses it and adds it to the list. A request for a target that is already open
''' (matched ignoring case) focuses that form instead. Closing unwires, disposes and removes the
''' form.
''' </summary>
Public Class 作業フォーム管理クラス
    Private Shared ReadOnly 作業フォームリスト As New List(Of 作業フォーム)

    Public Shared Function 作業フォームを検索する(対象 As String) As 作業フォーム
        For Each bf In 作業フォームリスト
            If String.Equals(bf.現在の対象, 対象, StringComparison.OrdinalIgnoreCase) Then Return bf
        Next
        Return Nothing
    End Function

    Public Shared Sub 作業フォームを開く(対象 As String)
        Dim f As New 作業フォーム()
        f.初期化する(対象)
        While 作業フォームリスト.Exists(Function(bf) bf.Location = f.Location)
            f.Location += New Size(f.ScaleX(16), f.ScaleY(16))
        End While
        AddHandler f.FormClosed, AddressOf 作業フォームを閉じた時
        AddHandler f.フォームを開く要求を受信した, AddressOf 作業フォームを開く要求を受信した時
        f.注目する()
        作業フォームリスト.Add(f)
    End Sub

    Private Shared Sub 作業フォームを開く要求を受信した時(対象 As String)
        ' An empty or Nothing target skips the lookup and always opens a new form.
        If Not String.IsNullOrEmpty(対象) Then
            Dim 既存 = 作業フォームを検索する(対象)
            If 既存 IsNot Nothing Then
                既存.注目する()
                Return
            End If
        End If
        作業フォームを開く(対象)
    End Sub

    Private Shared Sub 作業フォームを閉じた時(sender As Object, e As EventArgs)
        Dim f = DirectCast(sender, 作業フォーム)
        RemoveHandler f.FormClosed, AddressOf 作業フォームを閉じた時
        RemoveHandler f.フォームを開く要求を受信した, AddressOf 作業フォームを開く要求を受信した時
        f.Dispose()
        作業フォームリスト.Remove(f)
        ' The application exits when the last form closes.
        If 作業フォームリスト.Count = 0 Then Application.Exit()
    End Sub

    Public Shared Sub すべての作業フォームに環境設定の適用を促す()
        For Each bf In 作業フォームリスト
            bf.環境設定を適用する()
        Next
    End Sub

End Class
