<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ハンバーガーラベル
    Inherits CustomLabel

    'コンポーネント デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    '注意: プロシージャ 'Dispose' の変更はコンポーネント デザイナーで必要です。
    '修正には、コンポーネント デザイナーを使用してください。
    'コード エディターを使って修正しないでください。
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

    'コンポーネント デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

End Class
