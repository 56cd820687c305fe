' Entry point of the console tool, which reads its mode from the first argument. Modes -e, -d and
' -a compress and encrypt, or decrypt and expand, a target path with an optional password. For
' these, settings are loaded, a local temporary area is created and the cursor is hidden. Work is
' delegated to 実行クラス, which reports progress back through 報告する. Modes -s, -c and -x show or change
' saved settings. Any other input prints the version and usage.
Imports System.IO
Imports System.IO.Compression
Imports rcryptlib

Friend Class メインクラス

    ''' <summary>
    ''' Main runs in two passes over the same marker. The first pass loads settings and fixes the
    ''' mode, and the second pass does the work. Settings are loaded only for recognised markers.
    ''' </summary>
    <STAThread>
    Public Shared Sub Main(引数() As String)

        Dim 実行 As 実行クラス.区分型
        ' A missing first argument becomes an empty marker. It matches no case, so the help branch
        ' runs.
        Dim マーク = If(引数.Length > 0, 引数(0), "")

        Select Case マーク
            Case "-e"
                設定クラス.ロードする()
                ' Path.Combine returns the second part unchanged when it is rooted. For example,
                ' "a.txt" resolves under the current directory, while an absolute path is used as
                ' given.
                Dim 対象 = Path.Combine(Directory.GetCurrentDirectory(), If(引数.Length > 1, 引数(1), ""))
                実行 = 実行クラス.区分型.暗号化
            Case "-d"
                設定クラス.ロードする()
                Dim 対象 = Path.Combine(Directory.GetCurrentDirectory(), If(引数.Length > 1, 引数(1), ""))
                実行 = 実行クラス.区分型.復号化
            Case "-a"
                設定クラス.ロードする()
                Dim 対象 = Path.Combine(Directory.GetCurrentDirectory(), If(引数.Length > 1, 引数(1), ""))
                実行 = 実行クラス.判定する(対象)
            Case "-s", "-c", "-x"
                設定クラス.ロードする()
        End Select

        Dim 完了メッセージ As String
        Select Case マーク
            Case "-e", "-d", "-a"
                ' The target path is rebuilt here in the same way as in the first pass.
                Dim 対象 = Path.Combine(Directory.GetCurrentDirectory(), If(引数.Length > 1, 引数(1), ""))
                Select Case 実行
                    ' An invalid target returns before the temporary area is created, so no
                    ' cleanup is needed.
                    Case 実行クラス.区分型.無効
                        Console.WriteLine(対象.Quoted() & " は暗号化・復号化の対象ではありません。")
                        Return
                    Case 実行クラス.区分型.暗号化
                        Console.WriteLine()
                        Console.WriteLine("圧縮と暗号化を実行します。")
                    Case 実行クラス.区分型.復号化
                        Console.WriteLine()
                        Console.WriteLine("復号化と展開を実行します。")
                End Select
                ' The password is the optional third argument. An empty password is accepted, and
                ' only encryption warns about it.
                Dim パスワード = If(引数.Length > 2, 引数(2), "")
                Dim シークレットソルト = 設定クラス.データ.シークレットソルト
                Console.WriteLine()
                Console.WriteLine("対象: " & 対象.Quoted())
                Console.WriteLine("パスワード: " & パスワード.Quoted())
                Console.WriteLine("シークレットソルト: " & シークレットソルト.Quoted())
                If パスワード = "" AndAlso 実行 = 実行クラス.区分型.暗号化 Then
                    Console.WriteLine()
                    Console.WriteLine("【注意】パスワードを空白にして暗号化します。安全ではありませんのでご注意ください。")
                End If
                Try
                    ' The temporary area is created inside Try so the Finally below always cleans
                    ' it up, even when the operation fails.
                    LocalTemp.作成する()
                    Console.CursorVisible = False
                    完了メッセージ = Nothing
                    Select Case 実行
                        Case 実行クラス.区分型.暗号化
                            完了メッセージ = 実行クラス.圧縮して暗号化する(対象, パスワード, AddressOf 報告する).Result
                        Case 実行クラス.区分型.復号化
                            完了メッセージ = 実行クラス.復号化して展開する(対象, パスワード, AddressOf 報告する).Result
                    End Select
                    Console.WriteLine()
                    Console.WriteLine(完了メッセージ)
                Catch ex As Exception
                    ' When the failure arrives wrapped, the inner exception's message is shown
                    ' instead of the wrapper's.
                    If ex.InnerException Is Nothing Then
                        Console.WriteLine(ex.Message)
                    Else
                        Console.WriteLine(ex.InnerException.Message)
                    End If
                Finally
                    ' The cursor was hidden so the progress line could be redrawn in place. It is
                    ' restored here on both success and failure.
                    Console.CursorVisible = True
                    LocalTemp.掃除する()
                End Try

            Case "-s", "-c", "-x"
                ' The second argument is the new value. An empty value makes each setter display
                ' the current setting instead.
                Dim 引数2 = If(引数.Length > 1, 引数(1), "")
                Select Case マーク
                    Case "-s" : シークレットソルトを設定する(引数2)
                    Case "-c" : 圧縮レベルを設定する(引数2)
                    Case "-x" : 拡張子を設定する(引数2)
                End Select

            Case Else
                バージョン情報を表示する()
                ヘルプを表示する()

        End Select

    End Sub

    ''' <summary>
    ''' Either part may be absent. A message starts on a fresh line, and a progress value updates
    ''' the current line.
    ''' </summary>
    Private Shared Sub 報告する(メッセージ As String, 進捗率 As Integer?)
        If メッセージ IsNot Nothing Then
            Console.WriteLine()
            Console.WriteLine(メッセージ)
        End If
        If 進捗率.HasValue Then
            ' The percentage is clamped to the range 0 to 100, so 120 prints as 100 and -5 prints
            ' as 0. It is right-aligned in five columns so that shorter numbers overwrite longer
            ' ones.
            Console.Write("{0,5:d0}% 完了", Math.Max(0, Math.Min(100, 進捗率.Value)))
            ' Returning to column 0 without a newline lets the next report overwrite the same
            ' line.
            Console.SetCursorPosition(0, Console.CursorTop)
        End If
    End Sub

    Private Shared Sub シークレットソルトを設定する(シークレットソルト As String)
        If シークレットソルト = "" Then
            Console.WriteLine("現在のシークレットソルト: " & 設定クラス.データ.シークレットソルト)
            Return
        End If
        ' Values shorter than eight characters are rejected without saving. For example, "abcdefg"
        ' is refused, while "abcdefgh" is stored.
        If シークレットソルト.Length < 8 Then
            Console.WriteLine("シークレットソルトは8文字以上を設定してください。")
            Return
        End If
        設定クラス.データ.シークレットソルト = シークレットソルト
        設定クラス.セーブする()
        Console.WriteLine("シークレットソルトを設定しました。")
    End Sub

    Private Shared Sub 圧縮レベルを設定する(圧縮レベル As String)
        If 圧縮レベル = "" Then
            Console.WriteLine("現在の圧縮レベル: " & [Enum].GetName(GetType(CompressionLevel), 設定クラス.データ.圧縮レベル))
            Return
        End If
        ' TryParse writes straight into the settings field, and the settings are saved only when
        ' it succeeds. It also accepts numeric strings as well as the listed names.
        If [Enum].TryParse(Of CompressionLevel)(圧縮レベル, 設定クラス.データ.圧縮レベル) Then
            設定クラス.セーブする()
            Console.WriteLine("圧縮レベルを設定しました。")
        Else
            Console.WriteLine(圧縮レベル.Quoted() & " は圧縮レベルではありません。")
        End If
    End Sub

    Private Shared Sub 拡張子を設定する(拡張子 As String)
        If 拡張子 = "" Then
            Console.WriteLine("現在の拡張子: " & 設定クラス.データ.拡張子)
            Return
        End If
        ' Any non-empty value only prints this message, so the extension cannot be changed from
        ' this tool.
        Console.WriteLine(アセンブリ.タイトル & "では拡張子の変更はできません。rcryptwで行ってください。")
    End Sub

    Private Shared Sub バージョン情報を表示する()
        Console.WriteLine()
        Console.WriteLine(アセンブリ.タイトル & " " & アセンブリ.製品バージョン)
        Console.WriteLine(アセンブリ.著作権)
    End Sub

    Private Shared Sub ヘルプを表示する()
        Console.WriteLine()
        Console.WriteLine("使い方:")
        Console.WriteLine("    {0} -e <対象> [パスワード]", アセンブリ.コマンド)
        Console.WriteLine("    {0} -d <対象> [パスワード]", アセンブリ.コマンド)
        Console.WriteLine("    {0} -a <対象> [パスワード]", アセンブリ.コマンド)
        Console.WriteLine("    {0} -s [シークレットソルト]", アセンブリ.コマンド)
        Console.WriteLine("    {0} -c [圧縮レベル]", アセンブリ.コマンド)
        Console.WriteLine("    {0} -x", アセンブリ.コマンド)
        Console.WriteLine()
        Console.WriteLine("内容:")
        Console.WriteLine("    -e   <対象>に指定したファイルまたはフォルダーを圧縮・暗号化します。")
        Console.WriteLine("    -d   <対象>に指定したファイルを復号化・展開します。")
        Console.WriteLine("    -a   <対象>に応じて -e，-d から適切な方を自動で選んで実行します。")
        Console.WriteLine("    -s   シークレットソルトを設定します。")
        Console.WriteLine("         [シークレットソルト]を省くと現在のシークレットソルトを表示します。")
        Console.WriteLine("    -c   zipファイル作成時の圧縮レベルを次から選択します。")
        Console.WriteLine("         Optimal | Fastest | SmallestSize | NoCompression")
        Console.WriteLine("         [圧縮レベル]を省くと現在選択されている圧縮レベルを表示します。")
        Console.WriteLine("    -x   暗号化ファイルの拡張子を表示します。")
    End Sub

End Class
