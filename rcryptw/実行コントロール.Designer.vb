<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 実行コントロール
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        btn暗号化 = New 実行ボタン
        btn復号化 = New 実行ボタン
        SuspendLayout()
        ' 
        ' btn暗号化
        ' 
        btn暗号化.Location = New Point(0, 0)
        btn暗号化.Margin = New Padding(0)
        btn暗号化.Name = "btn暗号化"
        btn暗号化.Size = New Size(100, 29)
        btn暗号化.TabIndex = 0
        btn暗号化.Text = "暗号化する"
        btn暗号化.UseVisualStyleBackColor = True
        ' 
        ' btn復号化
        ' 
        btn復号化.Location = New Point(106, 0)
        btn復号化.Margin = New Padding(6, 0, 0, 0)
        btn復号化.Name = "btn復号化"
        btn復号化.Size = New Size(100, 29)
        btn復号化.TabIndex = 1
        btn復号化.Text = "復号化する"
        btn復号化.UseVisualStyleBackColor = True
        ' 
        ' 実行コントロール
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        Controls.Add(btn暗号化)
        Controls.Add(btn復号化)
        Name = "実行コントロール"
        Size = New Size(206, 29)
        ResumeLayout(False)
    End Sub

    Private WithEvents btn暗号化 As 実行ボタン
    Private WithEvents btn復号化 As 実行ボタン

End Class
