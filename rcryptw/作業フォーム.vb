' A window where the user picks a target path and enters a password, then encrypts it (compress
' then encrypt) or decrypts it (decrypt then extract) through 実行クラス, depending on which button
' ctl実行 reports. The target can come from the 初期化する argument, typing, or a file drop. Every change
' to txt対象 is passed to ctl実行.更新する. While an operation runs, the inputs stay disabled and ctl進捗
' receives progress reports.
Option Explicit On
Option Infer Off
Option Strict On

Imports rcryptlib

Public Class 作業フォーム
    Inherits CustomForm

    Public Sub 初期化する(対象 As String)
        Icon = Icon.ExtractAssociatedIcon(Application.ExecutablePath)
        Text = $"{My.Application.Info.Title} {My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{My.Application.Info.Version.Build}"
        ctl実行.初期化する()
        txt対象.Text = 対象
        ' When a target is already given, focus goes straight to the password box.
        If txt対象.入力されているか Then
            ActiveControl = txtパスワード
        End If
        ' This runs after txt対象 is filled and ctl実行 is initialised, so 更新する receives the supplied
        ' target.
        Call 環境設定を適用する()
    End Sub

    Public Sub 環境設定を適用する()
        ' The salt comes from the shared rcryptlib settings, so calling this again after the
        ' settings dialog closes refreshes it.
        txtシークレットソルト.Text = rcryptlib.設定クラス.データ.シークレットソルト
        ctl実行.更新する(txt対象.Text)
    End Sub

    Private Sub txt対象_TextChanged(sender As Object, e As EventArgs) Handles txt対象.TextChanged
        ctl実行.更新する(txt対象.Text)
    End Sub

    Private Sub txtパスワード_実行が要求された(sender As Object, e As KeyEventArgs) Handles txtパスワード.実行が要求された
        ctl実行.実行する()
    End Sub

    Private WriteOnly Property 操作可能 As Boolean
        Set(value As Boolean)
            ctl実行.Enabled = value
            txt対象.Enabled = value
            txtパスワード.Enabled = value
            txtシークレットソルト.Enabled = value
        End Set
    End Property

    Private Async Sub ctl実行_ボタンがクリックされた(sender As Object, 状況 As 実行コントロール.ボタンがクリックされた状況) Handles ctl実行.ボタンがクリックされた
        ' The inputs stay locked until the Finally block, so a second run cannot start while the
        ' Await is pending.
        Me.操作可能 = False
        ctl進捗.開始する()
        Try
            Dim 完了メッセージ As String = Nothing
            If 状況.区分 = 実行クラス.区分型.復号化 Then
                完了メッセージ = Await 実行クラス.復号化して展開する(txt対象.Text, txtパスワード.Text, AddressOf ctl進捗.報告する)
            ElseIf 状況.区分 = 実行クラス.区分型.暗号化 Then
                完了メッセージ = Await 実行クラス.圧縮して暗号化する(txt対象.Text, txtパスワード.Text, AddressOf ctl進捗.報告する)
            End If
            MessageBox.Show(完了メッセージ, "完了", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As 暗号復号クラス.キーが違う例外
            MessageBox.Show(ex.Message, "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As 暗号復号クラス.ファイルが破損している例外
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As 圧縮展開クラス.zipファイルが仕様外の例外
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ctl進捗.終了する()
            Me.操作可能 = True
        End Try
    End Sub

    Private Sub 作業フォーム_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub 作業フォーム_DragDrop(sender As Object, e As DragEventArgs) Handles Me.DragDrop
        Dim files() As String
        files = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        ' Only the first dropped file is used, and setting the text raises TextChanged, which
        ' refreshes ctl実行.
        txt対象.Text = files(0)
        Activate()
        ActiveControl = txtパスワード
    End Sub

    Private Sub mnu環境設定_Click(sender As Object, e As EventArgs) Handles mnu環境設定.Click
        Using f As New 環境設定ダイアログ
            f.初期化する()
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub mnuバージョン情報_Click(sender As Object, e As EventArgs) Handles mnuバージョン情報.Click
        Using f As New バージョン情報ダイアログ
            f.初期化する()
            f.ShowDialog(Me)
        End Using
    End Sub

    Public ReadOnly Property 現在の対象 As String
        Get
            Return txt対象.Text
        End Get
    End Property

End Class
