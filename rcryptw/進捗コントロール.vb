''' <summary>
''' Progress panel: 開始する resets the bar, clears the text and shows it, and 終了する hides it. 報告する may
''' be called from any thread and re-invokes itself on the UI thread.
''' </summary>
Public Class 進捗コントロール

    Public Sub 開始する()
        バー.現在の値 = 0
        lbl説明.Text = ""
        Show()
    End Sub

    Public Sub 終了する()
        Hide()
    End Sub

    Public Sub 報告する(メッセージ As String, 進捗率 As Integer?)
        If InvokeRequired Then
            Invoke(New rcryptlib.報告するデリゲート(AddressOf 報告する), メッセージ, 進捗率)
        Else
            If メッセージ IsNot Nothing Then lbl説明.Text = メッセージ
            ' A Nothing argument leaves that part unchanged. A value of -1 switches to a marquee,
            ' 101 shows a full bar, 0 to 100 sets the value, and any other value is ignored.
            If 進捗率 IsNot Nothing Then
                Select Case 進捗率.Value
                    Case -1
                        バー.Style = ProgressBarStyle.Marquee
                        バー.MarqueeAnimationSpeed = 20
                        バー.現在の値 = 0
                    Case 101
                        バー.Style = ProgressBarStyle.Continuous
                        バー.現在の値 = 100
                    Case 0 To 100
                        バー.Style = ProgressBarStyle.Continuous
                        バー.現在の値 = 進捗率.Value
                End Select
            End If
        End If
    End Sub

End Class
