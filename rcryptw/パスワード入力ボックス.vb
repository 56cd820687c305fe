' Text box that, on Enter, runs validation and then raises 実行が要求された with the original key
' arguments.
Imports System.ComponentModel

Partial Public Class パスワード入力ボックス
    Inherits CustomTextBox

    <Browsable(True)>
    <Category("カスタム")>
    <Description("Enterキーで実行イベントを発生するかどうかを取得・設定します。")>
    <DefaultValue(True)>
    Public Property Enterキーで実行するか As Boolean = True

    Public Event 実行が要求された(sender As Object, e As KeyEventArgs)

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' KeyData must equal Enter exactly, so Shift+Enter or Ctrl+Enter does not trigger.
        If Enterキーで実行するか AndAlso e.KeyData = Keys.Enter Then
            OnValidated(e)
            RaiseEvent 実行が要求された(Me, e)
        End If
    End Sub

End Class
