' Hosts the encrypt and decrypt buttons and turns a click, or an Enter-driven 実行する call, into one
' ボタンがクリックされた event that carries the chosen 区分. 初期化する sets the button colors. 更新する is called with
' the current target: for 自動, a button is enabled only when 実行クラス.判定する classifies the target as
' that button's kind; for 常に有効, it is always enabled.
Imports System.ComponentModel
Imports rcryptlib

Public Class 実行コントロール

    Public Sub 初期化する()
        btn暗号化.初期化する(Color.White, Color.FromArgb(63, 130, 193))
        btn復号化.初期化する(Color.White, Color.FromArgb(204, 108, 30))
    End Sub

    Public Sub 更新する(対象 As String)
        ' A 切替区分 value other than these two leaves Enabled unchanged.
        Select Case 設定クラス.データ.暗号化ボタンの切替区分
            Case 実行ボタン.切替区分型.自動
                btn暗号化.Enabled = 実行クラス.判定する(対象) = 実行クラス.区分型.暗号化
            Case 実行ボタン.切替区分型.常に有効
                btn暗号化.Enabled = True
        End Select
        Select Case 設定クラス.データ.復号化ボタンの切替区分
            Case 実行ボタン.切替区分型.自動
                btn復号化.Enabled = 実行クラス.判定する(対象) = 実行クラス.区分型.復号化
            Case 実行ボタン.切替区分型.常に有効
                btn復号化.Enabled = True
        End Select
    End Sub

    Public Sub 実行する()
        ' Enter acts only when exactly one button is enabled; if both or neither are enabled,
        ' nothing is raised.
        If btn暗号化.Enabled AndAlso Not btn復号化.Enabled Then
            ボタンがクリックされたイベントを発生させる(実行クラス.区分型.暗号化)
        ElseIf Not btn暗号化.Enabled AndAlso btn復号化.Enabled Then
            ボタンがクリックされたイベントを発生させる(実行クラス.区分型.復号化)
        End If
    End Sub

    Public Event ボタンがクリックされた(sender As Object, 状況 As ボタンがクリックされた状況)
    Public Class ボタンがクリックされた状況
        Inherits EventArgs

        Public ReadOnly Property 区分 As rcryptlib.実行クラス.区分型

        Public Sub New(区分 As rcryptlib.実行クラス.区分型)
            Me.区分 = 区分
        End Sub

    End Class
    ''' <summary>
    ''' Both the click handler and 実行する raise the event through this method.
    ''' </summary>
    Protected Overridable Sub ボタンがクリックされたイベントを発生させる(区分 As 実行クラス.区分型)
        RaiseEvent ボタンがクリックされた(Me, New ボタンがクリックされた状況(区分))
    End Sub

    Private Sub btn実行_Click(sender As Object, e As EventArgs) Handles btn暗号化.Click, btn復号化.Click
        If sender Is btn暗号化 Then
            ボタンがクリックされたイベントを発生させる(rcryptlib.実行クラス.区分型.暗号化)
        ElseIf sender Is btn復号化 Then
            ボタンがクリックされたイベントを発生させる(rcryptlib.実行クラス.区分型.復号化)
        End If
    End Sub

End Class
