Imports System.Runtime.InteropServices

Public Class CustomForm
	Inherits Form

	Private _位置とサイズを保存するか As Boolean

	''' <summary>
	''' True makes the form take back the Location and WindowState that 設定クラス.データ keeps under
	''' its Name (e.g. 作業フォーム_Location) at once, the Size when it loads, and store them when it
	''' closes. The designer sets this after Name, so the form is in place before
	''' 作業フォーム管理クラス cascades it.
	''' </summary>
	Public Property 位置とサイズを保存するか As Boolean
		Get
			Return _位置とサイズを保存するか
		End Get
		Set(value As Boolean)
			_位置とサイズを保存するか = value
			If Not value Then Return
			' (-1, -1) means nothing is stored yet.
			Dim 位置 = CType(設定欄("_Location").GetValue(設定クラス.データ), Point)
			If 位置 <> New Point(-1, -1) Then Location = 位置
			WindowState = CType(設定欄("_WindowState").GetValue(設定クラス.データ), FormWindowState)
		End Set
	End Property

	' The field of 設定クラス.データクラス named after this form, e.g. 作業フォーム_Size.
	Private Function 設定欄(接尾辞 As String) As Reflection.FieldInfo
		Return GetType(設定クラス.データクラス).GetField(Name & 接尾辞)
	End Function

	' Applied inside InitializeComponent, the stored Size would become the base of the anchors under
	' Mono and leave the anchored controls behind; here the layout has resumed.
	Protected Overrides Sub OnLoad(e As EventArgs)
		If 位置とサイズを保存するか Then
			Dim サイズ = CType(設定欄("_Size").GetValue(設定クラス.データ), Size)
			If サイズ <> New Size(-1, -1) Then Size = サイズ
		End If
		MyBase.OnLoad(e)
	End Sub

	Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
		If 位置とサイズを保存するか Then
			' A minimised form's own bounds are off screen, so its restore bounds are kept.
			Dim 範囲 = If(WindowState = FormWindowState.Normal, Bounds, RestoreBounds)
			設定欄("_Size").SetValue(設定クラス.データ, 範囲.Size)
			設定欄("_Location").SetValue(設定クラス.データ, 範囲.Location)
			設定欄("_WindowState").SetValue(設定クラス.データ, WindowState)
		End If
		MyBase.OnFormClosed(e)
	End Sub

	''' <summary>
	''' Shows the form, restores it when minimised and brings it to the front.
	''' </summary>
	Public Sub 注目する()
		Show()
		If WindowState = FormWindowState.Minimized Then WindowState = FormWindowState.Normal
		Activate()
	End Sub

	''' <summary>
	''' Raised with the target that a second launch sends through WM_COPYDATA (see メインクラス).
	''' </summary>
	Public Event フォームを開く要求を受信した(対象 As String)

	Protected Overrides Sub WndProc(ByRef m As Message)
		If m.Msg = メインクラス.WM_COPYDATA Then
			Dim cds = CType(Marshal.PtrToStructure(m.LParam, GetType(メインクラス.COPYDATASTRUCT)), メインクラス.COPYDATASTRUCT)
			RaiseEvent フォームを開く要求を受信した(Marshal.PtrToStringUni(cds.lpData))
		End If
		MyBase.WndProc(m)
	End Sub

	''' <summary>
	''' n logical pixels at the form's current scale; 96 dpi is 1:1.
	''' </summary>
	Public Function ScaleX(n As Integer) As Integer
		Using g = CreateGraphics()
			Return CInt(n * g.DpiX / 96)
		End Using
	End Function

	Public Function ScaleY(n As Integer) As Integer
		Using g = CreateGraphics()
			Return CInt(n * g.DpiY / 96)
		End Using
	End Function

End Class
