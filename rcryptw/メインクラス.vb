''' <summary>
''' Acts as the program's entry point and keeps it to one window process per executable name. If
''' another process with the same name is running, it sends the first argument (or an empty string)
''' to that process's main window as a WM_COPYDATA message and exits without touching settings.
''' Otherwise it loads both settings stores, creates the local temp area and opens a work form with
''' the file name. It then runs a message loop with no main form. Only after that loop ends does it
''' save settings and clean the temp area.
''' </summary>
Public Class メインクラス
    <STAThread>
    Public Shared Sub Main(args() As String)
        Dim ファイル名 As String = String.Empty
        If args.Length > 0 Then ファイル名 = args(0)

        With Process.GetCurrentProcess
            Dim プロセス名 As String = .ProcessName
            Dim プロセスid As Integer = .Id

            For Each p In Process.GetProcessesByName(プロセス名)
                If p.Id <> プロセスid Then
                    Dim cds As COPYDATASTRUCT
                    cds.dwData = IntPtr.Zero
                    cds.lpData = System.Runtime.InteropServices.Marshal.StringToHGlobalUni(ファイル名)
                    ' Byte count covers UTF-16 characters plus the terminating null, e.g. "a.txt"
                    ' gives (5 + 1) * 2 = 12 bytes, and an empty name gives 2.
                    cds.cbData = (ファイル名.Length + 1) * 2
                    ' SendMessage blocks until the target window has handled the message, so the
                    ' buffer is freed only after the receiver has had its chance to read it.
                    SendMessage(p.MainWindowHandle, WM_COPYDATA, IntPtr.Zero, cds)
                    System.Runtime.InteropServices.Marshal.FreeHGlobal(cds.lpData)
                    Return
                End If
            Next
        End With

        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
#If NET Then
        Application.SetHighDpiMode(HighDpiMode.PerMonitorV2)
#End If

        rcryptlib.設定クラス.ロードする()
        設定クラス.ロードする()

        rcryptlib.LocalTemp.作成する()

        AddHandler Microsoft.Win32.SystemEvents.SessionEnding, AddressOf SystemEvents_SessionEnding

        作業フォーム管理クラス.作業フォームを開く(ファイル名)
        ' With no form passed, the loop runs until Application.Exit is called, for example by the
        ' session-ending handler below.
        Application.Run()

        RemoveHandler Microsoft.Win32.SystemEvents.SessionEnding, AddressOf SystemEvents_SessionEnding

        rcryptlib.設定クラス.セーブする()
        設定クラス.セーブする()

        rcryptlib.LocalTemp.掃除する()
    End Sub

    Shared Sub SystemEvents_SessionEnding(ByVal sender As Object, ByVal e As Microsoft.Win32.SessionEndingEventArgs)
        ' Leaving the message loop lets Main continue to save settings and clean the temp area
        ' before the session closes.
        Application.Exit()
    End Sub

    Friend Const WM_COPYDATA As Integer = 74

    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)>
    Friend Structure COPYDATASTRUCT
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure

    <Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SendMessage", SetLastError:=True, CharSet:=Runtime.InteropServices.CharSet.Auto)>
    Private Shared Function SendMessage(hWnd As IntPtr, Msg As Integer, wParam As IntPtr, ByRef lParam As COPYDATASTRUCT) As IntPtr
    End Function
End Class
