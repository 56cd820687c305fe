<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class バージョン情報ダイアログ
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pctアイコン = New CustomPictureBox()
        Me.lblタイトル = New CustomLabel()
        Me.lbl著作権 = New CustomLabel()
        Me.btnOK = New CustomButton()
        CType(Me.pctアイコン, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pctアイコン
        '
        Me.pctアイコン.Location = New System.Drawing.Point(19, 19)
        Me.pctアイコン.Name = "pctアイコン"
        Me.pctアイコン.Size = New System.Drawing.Size(32, 32)
        Me.pctアイコン.TabIndex = 0
        Me.pctアイコン.TabStop = False
        '
        'lblタイトル
        '
        Me.lblタイトル.AutoSize = True
        Me.lblタイトル.Location = New System.Drawing.Point(64, 19)
        Me.lblタイトル.Name = "lblタイトル"
        Me.lblタイトル.TabIndex = 1
        '
        'lbl著作権
        '
        Me.lbl著作権.AutoSize = True
        Me.lbl著作権.Location = New System.Drawing.Point(64, 40)
        Me.lbl著作権.Name = "lbl著作権"
        Me.lbl著作権.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(205, 80)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 29)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'バージョン情報ダイアログ
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(317, 121)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lbl著作権)
        Me.Controls.Add(Me.lblタイトル)
        Me.Controls.Add(Me.pctアイコン)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "バージョン情報ダイアログ"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "バージョン情報"
        Me.位置とサイズを保存するか = True
        CType(Me.pctアイコン, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents pctアイコン As CustomPictureBox
    Private WithEvents lblタイトル As CustomLabel
    Private WithEvents lbl著作権 As CustomLabel
    Private WithEvents btnOK As CustomButton
End Class
