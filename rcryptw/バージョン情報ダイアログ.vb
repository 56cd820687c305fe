Public Class バージョン情報ダイアログ
    Public Sub 初期化する()
        lblタイトル.Text = $"{My.Application.Info.Title} {My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{My.Application.Info.Version.Build}"
        lbl著作権.Text = My.Application.Info.Copyright
        pctアイコン.表示する(Icon.ExtractAssociatedIcon(Application.ExecutablePath).ToBitmap())
    End Sub
End Class
