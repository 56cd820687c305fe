''' <summary>
''' 報告するデリゲート
''' </summary>
''' <param name="メッセージ">報告する文字列</param>
Public Delegate Sub 報告するデリゲート(メッセージ As String, 進捗率 As Integer?)
