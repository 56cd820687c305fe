' Shows an assigned ContextMenuStrip when the label is left-clicked, and keeps the label
' highlighted while the pointer is over it or the menu is open. Mouse leave restores the colors
' only if the menu is closed, so the menu's Closed handler does that restore instead.
Imports System.ComponentModel

Partial Public Class ハンバーガーラベル
    Inherits CustomLabel

    <Browsable(True)>
    <Category("カスタム")>
    <Description("ハンバーガーメニューとして表示するContextMenuStripです。")>
    Public Property メニュー As ContextMenuStrip
        Get
            Return _メニュー
        End Get
        Set(value As ContextMenuStrip)
            _メニュー = value
        End Set
    End Property
    ''' <summary>
    ''' WithEvents on the backing field moves the Opened/Closed handlers below to whichever menu is
    ''' assigned through メニュー.
    ''' </summary>
    Private WithEvents _メニュー As ContextMenuStrip

    Private Sub ハイライトする()
        BackColor = Color.FromArgb(179, 215, 243)
        ForeColor = SystemColors.ControlText
    End Sub

    Private Sub 色を元に戻す()
        BackColor = SystemColors.Control
        ForeColor = SystemColors.ControlDark
    End Sub

    Private Sub ハンバーガーラベル_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
        ハイライトする()
    End Sub

    Private Sub ハンバーガーラベル_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        If Not メニュー.Visible Then 色を元に戻す()
    End Sub

    Private Sub ハンバーガーラベル_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        If e.Button = MouseButtons.Left Then
            ' Location is in parent coordinates, so offsetting by Width and Height gives the
            ' bottom-right corner, e.g. (10,20) with size 30x30 gives (40,50); the menu then opens
            ' down and to the left of that point.
            Dim p = Location '右下に表示ｗ
            p.Offset(Width, Height)
            メニュー.Show(FindForm(), p, ToolStripDropDownDirection.BelowLeft)
        End If
    End Sub

    Private Sub メニュー_Opened(sender As Object, e As EventArgs) Handles _メニュー.Opened
        If Not DesignMode Then ハイライトする()
    End Sub

    Private Sub メニュー_Closed(sender As Object, e As ToolStripDropDownClosedEventArgs) Handles _メニュー.Closed
        If Not DesignMode Then 色を元に戻す()
    End Sub
End Class
