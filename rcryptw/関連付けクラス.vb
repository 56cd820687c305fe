Imports Microsoft.Win32

''' <summary>
''' The association of the encrypted files' extension with this program, kept in the current user's
''' registry (Software\Classes).
''' </summary>
Public Class 関連付けクラス

	Public Enum 状況型
		未登録
		自分が登録済み
		他者が登録済み
	End Enum

	Public Class 他者に登録されている例外
		Inherits Exception

		Public Sub New(メッセージ As String)
			MyBase.New(メッセージ)
		End Sub
	End Class

	Private Const クラスのキー As String = "Software\Classes"

	Private Shared ReadOnly Property ProgId As String
		Get
			Return My.Application.Info.AssemblyName & ".file"
		End Get
	End Property

	Public Shared Function 状況(拡張子 As String) As 状況型
		Using k = Registry.CurrentUser.OpenSubKey($"{クラスのキー}\.{拡張子}")
			Dim 登録先 = CStr(k?.GetValue(""))
			If String.IsNullOrEmpty(登録先) Then Return 状況型.未登録
			Return If(登録先 = ProgId, 状況型.自分が登録済み, 状況型.他者が登録済み)
		End Using
	End Function

	Public Shared Sub 登録する(拡張子 As String)
		If 状況(拡張子) = 状況型.他者が登録済み Then
			Throw New 他者に登録されている例外($"拡張子 {拡張子} は他のアプリに関連付けられています。")
		End If
		Using k = Registry.CurrentUser.CreateSubKey($"{クラスのキー}\.{拡張子}")
			k.SetValue("", ProgId)
		End Using
		Using k = Registry.CurrentUser.CreateSubKey($"{クラスのキー}\{ProgId}\shell\open\command")
			k.SetValue("", $"""{Application.ExecutablePath}"" ""%1""")
		End Using
	End Sub

	Public Shared Sub 解除する(拡張子 As String)
		Registry.CurrentUser.DeleteSubKeyTree($"{クラスのキー}\.{拡張子}", False)
	End Sub

	''' <summary>
	''' Tells the Windows shell that associations changed. Under Mono, rcryptw.exe.config maps this
	''' call to one that does nothing.
	''' </summary>
	Public Shared Sub 変更を通知する()
		SHChangeNotify(SHCNE_ASSOCCHANGED, SHCNF_IDLIST, IntPtr.Zero, IntPtr.Zero)
	End Sub

	Private Const SHCNE_ASSOCCHANGED As Integer = &H8000000
	Private Const SHCNF_IDLIST As Integer = 0

	<Runtime.InteropServices.DllImport("shell32.dll")>
	Private Shared Sub SHChangeNotify(wEventId As Integer, uFlags As Integer, dwItem1 As IntPtr, dwItem2 As IntPtr)
	End Sub

End Class
