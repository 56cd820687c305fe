<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 環境設定ダイアログ
    Inherits CustomForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnキャンセル = New CustomButton()
        Me.cbo圧縮レベル = New 圧縮レベル選択ボックス()
        Me.btnOK = New CustomButton()
        Me.lbl圧縮レベル = New CustomLabel()
        Me.txt拡張子 = New 拡張子入力ボックス()
        Me.lbl拡張子 = New CustomLabel()
        Me.chk関連付け = New CustomCheckBox()
        Me.lblシークレットソルト = New CustomLabel()
        Me.txtシークレットソルト = New CustomTextBox()
        Me.情報表示 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pctシークレットソルト = New CustomPictureBox()
        Me.lbl暗号化ボタンの切替区分 = New CustomLabel()
        Me.lbl復号化ボタンの切替区分 = New CustomLabel()
        Me.cbo暗号化ボタンの切替区分 = New 実行ボタン切替区分選択ボックス()
        Me.cbo復号化ボタンの切替区分 = New 実行ボタン切替区分選択ボックス()
        Me.cbo作業フォルダーの場所 = New 作業フォルダーの場所選択ボックス()
        Me.lbl作業フォルダーの場所 = New CustomLabel()
        CType(Me.pctシークレットソルト, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnキャンセル
        '
        Me.btnキャンセル.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnキャンセル.Location = New System.Drawing.Point(265, 250)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(100, 29)
        Me.btnキャンセル.TabIndex = 1
        Me.btnキャンセル.Text = "キャンセル"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'cbo圧縮レベル
        '
        Me.cbo圧縮レベル.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo圧縮レベル.FormattingEnabled = True
        Me.cbo圧縮レベル.Location = New System.Drawing.Point(145, 17)
        Me.cbo圧縮レベル.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.cbo圧縮レベル.Name = "cbo圧縮レベル"
        Me.cbo圧縮レベル.Size = New System.Drawing.Size(186, 23)
        Me.cbo圧縮レベル.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(159, 250)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 29)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lbl圧縮レベル
        '
        Me.lbl圧縮レベル.AutoSize = True
        Me.lbl圧縮レベル.Location = New System.Drawing.Point(56, 20)
        Me.lbl圧縮レベル.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl圧縮レベル.Name = "lbl圧縮レベル"
        Me.lbl圧縮レベル.Size = New System.Drawing.Size(86, 15)
        Me.lbl圧縮レベル.TabIndex = 2
        Me.lbl圧縮レベル.Text = "zipの圧縮レベル"
        '
        'txt拡張子
        '
        Me.txt拡張子.Location = New System.Drawing.Point(145, 79)
        Me.txt拡張子.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.txt拡張子.Name = "txt拡張子"
        Me.txt拡張子.Size = New System.Drawing.Size(66, 23)
        Me.txt拡張子.TabIndex = 7
        '
        'lbl拡張子
        '
        Me.lbl拡張子.AutoSize = True
        Me.lbl拡張子.Location = New System.Drawing.Point(19, 82)
        Me.lbl拡張子.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl拡張子.Name = "lbl拡張子"
        Me.lbl拡張子.Size = New System.Drawing.Size(123, 15)
        Me.lbl拡張子.TabIndex = 6
        Me.lbl拡張子.Text = "暗号化ファイルの拡張子"
        '
        'chk関連付け
        '
        Me.chk関連付け.AutoSize = True
        Me.chk関連付け.Location = New System.Drawing.Point(145, 111)
        Me.chk関連付け.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chk関連付け.Name = "chk関連付け"
        Me.chk関連付け.Size = New System.Drawing.Size(178, 19)
        Me.chk関連付け.TabIndex = 8
        Me.chk関連付け.Text = "拡張子をこのアプリに関連付ける"
        Me.chk関連付け.UseVisualStyleBackColor = True
        '
        'lblシークレットソルト
        '
        Me.lblシークレットソルト.AutoSize = True
        Me.lblシークレットソルト.Location = New System.Drawing.Point(56, 51)
        Me.lblシークレットソルト.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblシークレットソルト.Name = "lblシークレットソルト"
        Me.lblシークレットソルト.Size = New System.Drawing.Size(86, 15)
        Me.lblシークレットソルト.TabIndex = 4
        Me.lblシークレットソルト.Text = "シークレットソルト"
        '
        'txtシークレットソルト
        '
        Me.txtシークレットソルト.Location = New System.Drawing.Point(145, 48)
        Me.txtシークレットソルト.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.txtシークレットソルト.Name = "txtシークレットソルト"
        Me.txtシークレットソルト.Size = New System.Drawing.Size(186, 23)
        Me.txtシークレットソルト.TabIndex = 5
        '
        '情報表示
        '
        Me.情報表示.IsBalloon = True
        '
        'pctシークレットソルト
        '
        Me.pctシークレットソルト.Location = New System.Drawing.Point(336, 51)
        Me.pctシークレットソルト.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.pctシークレットソルト.Name = "pctシークレットソルト"
        Me.pctシークレットソルト.Size = New System.Drawing.Size(16, 16)
        Me.pctシークレットソルト.TabIndex = 10
        Me.pctシークレットソルト.TabStop = False
        Me.情報表示.SetToolTip(Me.pctシークレットソルト, "シークレットソルトは頻繁には変更せず，最初に決めた文字列をなるべく固定的に使用してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "頻繁に変更する必要がある場合は，シークレット" &
                "ソルトではなくパスワードで対応してください。")
        '
        'lbl暗号化ボタンの切替区分
        '
        Me.lbl暗号化ボタンの切替区分.AutoSize = True
        Me.lbl暗号化ボタンの切替区分.Location = New System.Drawing.Point(72, 144)
        Me.lbl暗号化ボタンの切替区分.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl暗号化ボタンの切替区分.Name = "lbl暗号化ボタンの切替区分"
        Me.lbl暗号化ボタンの切替区分.Size = New System.Drawing.Size(70, 15)
        Me.lbl暗号化ボタンの切替区分.TabIndex = 9
        Me.lbl暗号化ボタンの切替区分.Text = "暗号化ボタン"
        '
        'lbl復号化ボタンの切替区分
        '
        Me.lbl復号化ボタンの切替区分.AutoSize = True
        Me.lbl復号化ボタンの切替区分.Location = New System.Drawing.Point(72, 175)
        Me.lbl復号化ボタンの切替区分.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl復号化ボタンの切替区分.Name = "lbl復号化ボタンの切替区分"
        Me.lbl復号化ボタンの切替区分.Size = New System.Drawing.Size(70, 15)
        Me.lbl復号化ボタンの切替区分.TabIndex = 11
        Me.lbl復号化ボタンの切替区分.Text = "復号化ボタン"
        '
        'cbo暗号化ボタンの切替区分
        '
        Me.cbo暗号化ボタンの切替区分.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo暗号化ボタンの切替区分.FormattingEnabled = True
        Me.cbo暗号化ボタンの切替区分.Location = New System.Drawing.Point(145, 141)
        Me.cbo暗号化ボタンの切替区分.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.cbo暗号化ボタンの切替区分.Name = "cbo暗号化ボタンの切替区分"
        Me.cbo暗号化ボタンの切替区分.Size = New System.Drawing.Size(186, 23)
        Me.cbo暗号化ボタンの切替区分.TabIndex = 10
        '
        'cbo復号化ボタンの切替区分
        '
        Me.cbo復号化ボタンの切替区分.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo復号化ボタンの切替区分.FormattingEnabled = True
        Me.cbo復号化ボタンの切替区分.Location = New System.Drawing.Point(145, 172)
        Me.cbo復号化ボタンの切替区分.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.cbo復号化ボタンの切替区分.Name = "cbo復号化ボタンの切替区分"
        Me.cbo復号化ボタンの切替区分.Size = New System.Drawing.Size(186, 23)
        Me.cbo復号化ボタンの切替区分.TabIndex = 12
        '
        'cbo作業フォルダーの場所
        '
        Me.cbo作業フォルダーの場所.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo作業フォルダーの場所.FormattingEnabled = True
        Me.cbo作業フォルダーの場所.Location = New System.Drawing.Point(145, 203)
        Me.cbo作業フォルダーの場所.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.cbo作業フォルダーの場所.Name = "cbo作業フォルダーの場所"
        Me.cbo作業フォルダーの場所.Size = New System.Drawing.Size(186, 23)
        Me.cbo作業フォルダーの場所.TabIndex = 14
        '
        'lbl作業フォルダーの場所
        '
        Me.lbl作業フォルダーの場所.AutoSize = True
        Me.lbl作業フォルダーの場所.Location = New System.Drawing.Point(32, 206)
        Me.lbl作業フォルダーの場所.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl作業フォルダーの場所.Name = "lbl作業フォルダーの場所"
        Me.lbl作業フォルダーの場所.Size = New System.Drawing.Size(110, 15)
        Me.lbl作業フォルダーの場所.TabIndex = 13
        Me.lbl作業フォルダーの場所.Text = "作業フォルダーの場所"
        '
        '環境設定ダイアログ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnキャンセル
        Me.ClientSize = New System.Drawing.Size(377, 291)
        Me.Controls.Add(Me.lbl作業フォルダーの場所)
        Me.Controls.Add(Me.cbo作業フォルダーの場所)
        Me.Controls.Add(Me.cbo復号化ボタンの切替区分)
        Me.Controls.Add(Me.cbo暗号化ボタンの切替区分)
        Me.Controls.Add(Me.lbl復号化ボタンの切替区分)
        Me.Controls.Add(Me.lbl暗号化ボタンの切替区分)
        Me.Controls.Add(Me.pctシークレットソルト)
        Me.Controls.Add(Me.txtシークレットソルト)
        Me.Controls.Add(Me.lblシークレットソルト)
        Me.Controls.Add(Me.chk関連付け)
        Me.Controls.Add(Me.lbl拡張子)
        Me.Controls.Add(Me.txt拡張子)
        Me.Controls.Add(Me.lbl圧縮レベル)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cbo圧縮レベル)
        Me.Controls.Add(Me.btnキャンセル)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "環境設定ダイアログ"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "環境設定"
        Me.位置とサイズを保存するか = True
        CType(Me.pctシークレットソルト, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents btnキャンセル As CustomButton
    Private WithEvents cbo圧縮レベル As 圧縮レベル選択ボックス
    Private WithEvents btnOK As CustomButton
    Private WithEvents lbl圧縮レベル As CustomLabel
    Private WithEvents lbl拡張子 As CustomLabel
    Private WithEvents chk関連付け As CustomCheckBox
    Private WithEvents txt拡張子 As 拡張子入力ボックス
    Private WithEvents lblシークレットソルト As CustomLabel
    Private WithEvents txtシークレットソルト As CustomTextBox
    Private WithEvents 情報表示 As ToolTip
    Private WithEvents pctシークレットソルト As CustomPictureBox
    Private WithEvents lbl暗号化ボタンの切替区分 As CustomLabel
    Private WithEvents lbl復号化ボタンの切替区分 As CustomLabel
    Private WithEvents cbo暗号化ボタンの切替区分 As 実行ボタン切替区分選択ボックス
    Private WithEvents cbo復号化ボタンの切替区分 As 実行ボタン切替区分選択ボックス
    Private WithEvents cbo作業フォルダーの場所 As 作業フォルダーの場所選択ボックス
    Private WithEvents lbl作業フォルダーの場所 As CustomLabel
End Class
