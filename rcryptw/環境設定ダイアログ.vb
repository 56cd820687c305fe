' Loads the current settings into the dialog's controls through 初期化する. On OK it checks the
' extension and secret salt, then updates the file association for the extension. Only after that
' does it copy the control values into both settings objects and save them. Finally it prompts
' every open work form to apply the new settings. Cancel closes the dialog without saving.
Imports rcryptlib

Public Class 環境設定ダイアログ
    Public Sub 初期化する()
        cbo圧縮レベル.初期化する()
        pctシークレットソルト.表示する("info.png")

        cbo暗号化ボタンの切替区分.初期化する()
        cbo復号化ボタンの切替区分.初期化する()
        cbo作業フォルダーの場所.初期化する()
        cbo圧縮レベル.選択された圧縮レベル = rcryptlib.設定クラス.データ.圧縮レベル
        txtシークレットソルト.Text = rcryptlib.設定クラス.データ.シークレットソルト
        txt拡張子.Text = rcryptlib.設定クラス.データ.拡張子
        ' The box is checked only when the current extension is registered to this program; any
        ' other association state leaves it unchecked.
        chk関連付け.Checked = (関連付けクラス.状況(rcryptlib.設定クラス.データ.拡張子) = 関連付けクラス.状況型.自分が登録済み)

        cbo暗号化ボタンの切替区分.選択された切替区分 = 設定クラス.データ.暗号化ボタンの切替区分
        cbo復号化ボタンの切替区分.選択された切替区分 = 設定クラス.データ.復号化ボタンの切替区分

        cbo作業フォルダーの場所.選択された作業フォルダーの場所 = rcryptlib.設定クラス.データ.作業フォルダーの場所
    End Sub

    Private Sub btnキャンセル_Click(sender As Object, e As EventArgs) Handles btnキャンセル.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If Not txt拡張子.使える文字か Then
            MessageBox.Show(text:="拡張子に使えない文字が含まれています。", caption:="注意", buttons:=MessageBoxButtons.OK, icon:=MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' A salt of 7 characters, for example, stops here with a warning, and nothing is saved.
        If txtシークレットソルト.TextLength < 8 Then
            MessageBox.Show(text:="シークレットソルトは8文字以上を設定してください。", caption:="注意", buttons:=MessageBoxButtons.OK, icon:=MessageBoxIcon.Warning)
            Exit Sub
        End If

        'レジストリの設定があるので，問題がなければメモリ上の設定を更新する前に
        'レジストリの書き換えについても済ませておく
        Try
            Dim 旧拡張子 As String = rcryptlib.設定クラス.データ.拡張子
            Dim 新拡張子 As String = txt拡張子.Text
            Dim 登録済みか As Boolean = (関連付けクラス.状況(旧拡張子) = 関連付けクラス.状況型.自分が登録済み)
            Dim 関連付けるか As Boolean = chk関連付け.Checked

            ' Select Case True runs the first matching case only. If the extension is registered,
            ' stays associated and is unchanged, or is neither registered nor wanted, the
            ' association is left alone.
            Select Case True
                Case Not 登録済みか AndAlso 関連付けるか
                    関連付けクラス.登録する(新拡張子)
                    関連付けクラス.変更を通知する()
                Case 登録済みか AndAlso Not 関連付けるか
                    関連付けクラス.解除する(旧拡張子)
                    関連付けクラス.変更を通知する()
                ' The new extension is registered before the old one is removed, so if registering
                ' throws, the old association remains.
                Case 登録済みか AndAlso 関連付けるか AndAlso 旧拡張子 <> 新拡張子
                    関連付けクラス.登録する(新拡張子)
                    関連付けクラス.解除する(旧拡張子)
                    関連付けクラス.変更を通知する()
            End Select
        Catch ex As 関連付けクラス.他者に登録されている例外
            ' Either exception leaves the dialog open with every setting unchanged.
            MessageBox.Show(text:=ex.Message, caption:="注意", buttons:=MessageBoxButtons.OK, icon:=MessageBoxIcon.Warning)
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(text:=ex.Message, caption:="エラー", buttons:=MessageBoxButtons.OK, icon:=MessageBoxIcon.Error)
            Exit Sub
        End Try

        'レジストリの反映に成功した場合のみ，メモリ上の設定を更新する
        rcryptlib.設定クラス.データ.圧縮レベル = cbo圧縮レベル.選択された圧縮レベル
        rcryptlib.設定クラス.データ.シークレットソルト = txtシークレットソルト.Text
        rcryptlib.設定クラス.データ.拡張子 = txt拡張子.Text
        rcryptlib.設定クラス.データ.作業フォルダーの場所 = cbo作業フォルダーの場所.選択された作業フォルダーの場所

        ' The rcryptlib settings are saved before the button toggle settings held by the
        ' unqualified 設定クラス.
        rcryptlib.設定クラス.セーブする()

        'rcryptw独自設定について更新
        設定クラス.データ.暗号化ボタンの切替区分 = cbo暗号化ボタンの切替区分.選択された切替区分
        設定クラス.データ.復号化ボタンの切替区分 = cbo復号化ボタンの切替区分.選択された切替区分
        設定クラス.セーブする()

        'レジストリの反映に成功し，設定もファイルを更新した今，
        '開いている作業フォームに操作の更新を促す．
        作業フォーム管理クラス.すべての作業フォームに環境設定の適用を促す()

        Me.Close()
    End Sub
End Class
