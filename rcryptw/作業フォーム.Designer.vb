Option Explicit On
Option Infer Off
Option Strict On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class 作業フォーム
    Inherits CustomForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txt対象 = New rcryptw.対象入力ボックス()
        Me.lbl対象 = New rcryptw.CustomLabel()
        Me.lblパスワード = New rcryptw.CustomLabel()
        Me.txtパスワード = New rcryptw.パスワード入力ボックス()
        Me.txtシークレットソルト = New rcryptw.CustomTextBox()
        Me.ctl進捗 = New rcryptw.進捗コントロール()
        Me.ハンバーガーメニュー = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu環境設定 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuバージョン情報 = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblシークレットソルト = New rcryptw.CustomLabel()
        Me.lblプラス = New rcryptw.CustomLabel()
        Me.lblハンバーガー = New rcryptw.ハンバーガーラベル()
        Me.ctl実行 = New rcryptw.実行コントロール()
        Me.ハンバーガーメニュー.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt対象
        '
        Me.txt対象.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt対象.Location = New System.Drawing.Point(19, 37)
        Me.txt対象.Margin = New System.Windows.Forms.Padding(10, 3, 15, 3)
        Me.txt対象.Name = "txt対象"
        Me.txt対象.Size = New System.Drawing.Size(421, 23)
        Me.txt対象.TabIndex = 3
        Me.txt対象.プロンプト = "ファイルまたはフォルダーをこのウィンドウにドロップしてください。"
        '
        'lbl対象
        '
        Me.lbl対象.AutoSize = True
        Me.lbl対象.Location = New System.Drawing.Point(19, 19)
        Me.lbl対象.Margin = New System.Windows.Forms.Padding(10, 10, 3, 0)
        Me.lbl対象.Name = "lbl対象"
        Me.lbl対象.Size = New System.Drawing.Size(150, 15)
        Me.lbl対象.TabIndex = 2
        Me.lbl対象.Text = "暗号化または復号化する対象"
        '
        'lblパスワード
        '
        Me.lblパスワード.AutoSize = True
        Me.lblパスワード.Location = New System.Drawing.Point(19, 76)
        Me.lblパスワード.Margin = New System.Windows.Forms.Padding(10, 8, 3, 0)
        Me.lblパスワード.Name = "lblパスワード"
        Me.lblパスワード.Size = New System.Drawing.Size(53, 15)
        Me.lblパスワード.TabIndex = 4
        Me.lblパスワード.Text = "パスワード"
        '
        'txtパスワード
        '
        Me.txtパスワード.Location = New System.Drawing.Point(19, 94)
        Me.txtパスワード.Margin = New System.Windows.Forms.Padding(10, 3, 0, 3)
        Me.txtパスワード.Name = "txtパスワード"
        Me.txtパスワード.Size = New System.Drawing.Size(140, 23)
        Me.txtパスワード.TabIndex = 5
        Me.txtパスワード.プロンプト = "(空)"
        '
        'txtシークレットソルト
        '
        Me.txtシークレットソルト.Location = New System.Drawing.Point(178, 94)
        Me.txtシークレットソルト.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.txtシークレットソルト.Name = "txtシークレットソルト"
        Me.txtシークレットソルト.ReadOnly = True
        Me.txtシークレットソルト.Size = New System.Drawing.Size(168, 23)
        Me.txtシークレットソルト.TabIndex = 8
        '
        'ctl進捗
        '
        Me.ctl進捗.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctl進捗.Location = New System.Drawing.Point(19, 159)
        Me.ctl進捗.Margin = New System.Windows.Forms.Padding(10, 3, 15, 3)
        Me.ctl進捗.Name = "ctl進捗"
        Me.ctl進捗.Size = New System.Drawing.Size(209, 30)
        Me.ctl進捗.TabIndex = 9
        Me.ctl進捗.Visible = False
        '
        'ハンバーガーメニュー
        '
        Me.ハンバーガーメニュー.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu環境設定, Me.mnuバージョン情報})
        Me.ハンバーガーメニュー.Name = "メニュー"
        Me.ハンバーガーメニュー.Size = New System.Drawing.Size(162, 48)
        '
        'mnu環境設定
        '
        Me.mnu環境設定.Name = "mnu環境設定"
        Me.mnu環境設定.Size = New System.Drawing.Size(161, 22)
        Me.mnu環境設定.Text = "環境設定(&E)..."
        '
        'mnuバージョン情報
        '
        Me.mnuバージョン情報.Name = "mnuバージョン情報"
        Me.mnuバージョン情報.Size = New System.Drawing.Size(161, 22)
        Me.mnuバージョン情報.Text = "バージョン情報(&A)"
        '
        'lblシークレットソルト
        '
        Me.lblシークレットソルト.AutoSize = True
        Me.lblシークレットソルト.Location = New System.Drawing.Point(178, 76)
        Me.lblシークレットソルト.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lblシークレットソルト.Name = "lblシークレットソルト"
        Me.lblシークレットソルト.Size = New System.Drawing.Size(86, 15)
        Me.lblシークレットソルト.TabIndex = 7
        Me.lblシークレットソルト.Text = "シークレットソルト"
        '
        'lblプラス
        '
        Me.lblプラス.AutoSize = True
        Me.lblプラス.Location = New System.Drawing.Point(159, 97)
        Me.lblプラス.Margin = New System.Windows.Forms.Padding(0)
        Me.lblプラス.Name = "lblプラス"
        Me.lblプラス.Size = New System.Drawing.Size(19, 15)
        Me.lblプラス.TabIndex = 6
        Me.lblプラス.Text = "＋"
        '
        'lblハンバーガー
        '
        Me.lblハンバーガー.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblハンバーガー.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblハンバーガー.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblハンバーガー.Location = New System.Drawing.Point(440, 0)
        Me.lblハンバーガー.Name = "lblハンバーガー"
        Me.lblハンバーガー.Size = New System.Drawing.Size(24, 24)
        Me.lblハンバーガー.TabIndex = 1
        Me.lblハンバーガー.Text = "≡"
        Me.lblハンバーガー.メニュー = Me.ハンバーガーメニュー
        '
        'ctl実行
        '
        Me.ctl実行.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctl実行.Location = New System.Drawing.Point(246, 160)
        Me.ctl実行.Name = "ctl実行"
        Me.ctl実行.Size = New System.Drawing.Size(206, 29)
        Me.ctl実行.TabIndex = 0
        '
        '作業フォーム
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(464, 201)
        Me.Controls.Add(Me.ctl実行)
        Me.Controls.Add(Me.lblハンバーガー)
        Me.Controls.Add(Me.lblプラス)
        Me.Controls.Add(Me.lblシークレットソルト)
        Me.Controls.Add(Me.txtシークレットソルト)
        Me.Controls.Add(Me.ctl進捗)
        Me.Controls.Add(Me.txtパスワード)
        Me.Controls.Add(Me.lblパスワード)
        Me.Controls.Add(Me.lbl対象)
        Me.Controls.Add(Me.txt対象)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(960, 240)
        Me.MinimumSize = New System.Drawing.Size(480, 240)
        Me.Name = "作業フォーム"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "タイトル"
        Me.位置とサイズを保存するか = True
        Me.ハンバーガーメニュー.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents txt対象 As rcryptw.対象入力ボックス
    Private WithEvents lbl対象 As rcryptw.CustomLabel
    Private WithEvents lblパスワード As rcryptw.CustomLabel
    Private WithEvents txtパスワード As rcryptw.パスワード入力ボックス
    Private WithEvents ctl進捗 As 進捗コントロール
    Private WithEvents ハンバーガーメニュー As ContextMenuStrip
    Private WithEvents mnuバージョン情報 As ToolStripMenuItem
    Private WithEvents txtシークレットソルト As CustomTextBox
    Private WithEvents lblプラス As CustomLabel
    Private WithEvents lblシークレットソルト As CustomLabel
    Private WithEvents lblハンバーガー As ハンバーガーラベル
    Private WithEvents mnu環境設定 As ToolStripMenuItem
    Private WithEvents ctl実行 As 実行コントロール
End Class
