<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 進捗コントロール
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です
    Private components As System.ComponentModel.IContainer

    ' メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です
    ' Windows フォーム デザイナーを使用して変更できます。  
    ' コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        lbl説明 = New CustomLabel()
        バー = New CustomProgressBar()
        SuspendLayout()
        ' 
        ' lbl説明
        ' 
        lbl説明.AutoSize = True
        lbl説明.Location = New Point(0, 0)
        lbl説明.Name = "lbl説明"
        lbl説明.Size = New Size(31, 15)
        lbl説明.TabIndex = 0
        lbl説明.Text = "説明"
        ' 
        ' バー
        ' 
        バー.Dock = DockStyle.Bottom
        バー.Location = New Point(0, 18)
        バー.Name = "バー"
        バー.Size = New Size(218, 11)
        バー.TabIndex = 1
        バー.現在の値 = 0
        ' 
        ' 進捗コントロール
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        Controls.Add(lbl説明)
        Controls.Add(バー)
        Name = "進捗コントロール"
        Size = New Size(218, 29)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Private WithEvents lbl説明 As CustomLabel
    Private WithEvents バー As CustomProgressBar

End Class
