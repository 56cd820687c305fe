Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports rcryptw
Imports Xunit

''' <summary>
''' Drives rcryptw's forms in the same process, all on one shared STA thread, and checks windows,
''' dialogs, settings and the registry.
''' </summary>
Public Class rcryptwTests

	''' <summary>
	''' A fresh random folder for each test instance.
	''' </summary>
	Private ReadOnly 作業 As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

	''' <summary>
	''' Loads both settings stores and creates the temp area before each test, as Main does before
	''' opening a window.
	''' </summary>
	Public Sub New()
		rcryptlib.設定クラス.ロードする()
		設定クラス.ロードする()
		rcryptlib.LocalTemp.作成する()
	End Sub

	' Mono's WindowsFormsSynchronizationContext posts to the thread that first used it, so every
	' window test runs on one STA thread that lives for the whole run.
	Private Shared ReadOnly 依頼 As New Collections.Concurrent.BlockingCollection(Of Action)

	''' <summary>
	''' Starts the one window thread, which runs queued actions in order for the whole run; as a
	''' background thread it does not keep the process alive.
	''' </summary>
	Shared Sub New()
		Dim t As New Thread(Sub()
								For Each 処理 In 依頼.GetConsumingEnumerable()
									処理()
								Next
							End Sub) With {.IsBackground = True}
		' Windows Forms needs a single-threaded apartment, and this must be set before Start.
		t.SetApartmentState(ApartmentState.STA)
		t.Start()
	End Sub

	''' <summary>
	''' Queues 処理 on the window thread and blocks the test thread until it ends, for up to two
	''' minutes. An exception there is caught and rethrown here as a new Exception holding its full
	''' text, so the original stack trace is kept.
	''' </summary>
	Private Shared Sub 画面で実行する(処理 As Action)
		Dim 例外 As Exception = Nothing
		Dim 終了 As New ManualResetEventSlim
		依頼.Add(Sub()
					 Try
						 処理()
					 Catch ex As Exception
						 例外 = ex
					 Finally
						 ' Every work window is closed, even after a failure, so the next test
						 ' starts with none open; ToList copies first because Close changes
						 ' OpenForms.
						 For Each w In Application.OpenForms.OfType(Of 作業フォーム).ToList()
							 w.Close()
						 Next
						 ' Lets the pending close messages be handled before the test thread is
						 ' released.
						 Application.DoEvents()
						 終了.Set()
					 End Try
				 End Sub)
		Assert.True(終了.Wait(TimeSpan.FromMinutes(2)), "画面の処理が終わりません。")
		If 例外 IsNot Nothing Then Throw New Exception(例外.ToString())
	End Sub

	' Runs 操作 and waits until a window of the named class opens; 応答 reads it and closes it.
	Private Shared Sub 開いた窓に応答する(操作 As Action, 種類 As String, 応答 As Action(Of Form))
		' Polls every 50 ms for an open form whose class name is 種類; 済み keeps later ticks from
		' answering the same window twice.
		Dim 済み = False
		Dim tm As New Windows.Forms.Timer With {.Interval = 50}
		AddHandler tm.Tick, Sub()
								Dim w = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType().Name = 種類)
								If w Is Nothing OrElse 済み Then Return
								済み = True
								tm.Stop()
								応答(w)
							End Sub
		tm.Start()
		操作()
		' If 操作 returned without blocking, messages keep being pumped here for up to 20 seconds
		' while the window is awaited.
		Dim 期限 = DateTime.Now.AddSeconds(20)
		Do Until 済み OrElse DateTime.Now > 期限
			Application.DoEvents()
			Thread.Sleep(10)
		Loop
		tm.Dispose()
		Assert.True(済み, 種類 & " が開きません。")
	End Sub

	' Caption and text of the message box that 操作 shows.
	Private Shared Function メッセージ(操作 As Action) As String
		' The result is the caption and the box's private msgbox_text joined by a colon, e.g.
		' "完了:...".
		Dim 結果 As String = Nothing
		開いた窓に応答する(操作, "MessageBoxForm", Sub(w)
													結果 = w.Text & ":" & CStr(w.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(w))
													w.Close()
												End Sub)
		Return 結果
	End Function

	''' <summary>
	''' Searches nested containers too; Single throws when no control, or more than one, has the
	''' name.
	''' </summary>
	Private Shared Function 部品(Of T As Control)(親 As Control, 名前 As String) As T
		Return CType(親.Controls.Find(名前, True).Single(), T)
	End Function

	''' <summary>
	''' Calls a non-public instance method such as OnKeyDown or WndProc with one argument, standing
	''' in for real input.
	''' </summary>
	Private Shared Sub 呼ぶ(対象 As Object, 名前 As String, 引数 As Object)
		対象.GetType().GetMethod(名前, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(対象, {引数})
	End Sub

	''' <summary>
	''' Opens a work window through the manager and returns the last work window in OpenForms.
	''' </summary>
	Private Shared Function 作業フォームを開く(対象 As String) As 作業フォーム
		作業フォーム管理クラス.作業フォームを開く(対象)
		Return Application.OpenForms.OfType(Of 作業フォーム).Last()
	End Function

	' Starts メインクラス.Main; 見る gets the work window once the loop is idle, then it is closed.
	Private Shared Sub 起動して見る(引数 As String(), 見る As Action(Of 作業フォーム))
		画面で実行する(Sub()
					  ' Main runs its own message loop here. The Idle handler waits for the first
					  ' work window, hands it to 見る once and closes it, so that Main's loop can
					  ' end and its save and cleanup run.
					  Dim 済み = False
					  Dim h As EventHandler = Sub()
												  Dim f = Application.OpenForms.OfType(Of 作業フォーム).FirstOrDefault()
												  If f Is Nothing OrElse 済み Then Return
												  済み = True
												  見る(f)
												  f.Close()
											  End Sub
					  ' Attached before Main, because Main does not return until its loop has
					  ' ended.
					  AddHandler Application.Idle, h
					  メインクラス.Main(引数)
					  RemoveHandler Application.Idle, h
				  End Sub)
	End Sub

	<Fact>
	Public Sub 起動すると対象の作業フォームを開き閉じると設定を保存して一時フォルダーを空にする()
		Dim 対象 = Path.Combine(作業, "a.txt")
		File.WriteAllText(対象, "a")
		' A leftover file in the temp folder must be gone once Main has cleaned up.
		File.WriteAllText(Path.Combine(rcryptlib.LocalTemp.パス, "残り.zip"), "")
		Dim 題名 As String = Nothing, 入力 As String = Nothing, 注目 As String = Nothing
		起動して見る({対象}, Sub(f)
							 題名 = f.Text
							 入力 = f.現在の対象
							 注目 = f.ActiveControl.Name
							 ' Changed while the window is open; the reload below shows that Main
							 ' saved it on exit.
							 rcryptlib.設定クラス.データ.圧縮レベル = IO.Compression.CompressionLevel.Fastest
						 End Sub)
		Assert.Equal("rcryptw 1.0.0", 題名)
		Assert.Equal(対象, 入力)
		' With a target given, focus starts in the password box.
		Assert.Equal("txtパスワード", 注目)
		Assert.Empty(Directory.EnumerateFileSystemEntries(rcryptlib.LocalTemp.パス))
		' Reloading replaces the in-memory value with the saved one, so the check sees only what
		' was written out.
		rcryptlib.設定クラス.ロードする()
		Assert.Equal(IO.Compression.CompressionLevel.Fastest, rcryptlib.設定クラス.データ.圧縮レベル)
	End Sub

	<Fact>
	Public Sub 窓の位置と大きさは次の起動で戻り対象なしでは空で開く()
		' The distance of the right-anchored buttons from the right edge before and after the widening.
		Dim 右余白 = Function(f As 作業フォーム) f.ClientSize.Width - 部品(Of Control)(f, "ctl実行").Right
		Dim 前の右余白, 後の右余白 As Integer
		起動して見る({}, Sub(f)
						 前の右余白 = 右余白(f)
						 ' Moved and resized in the first run; CustomForm stores the bounds on
						 ' close and applies them in the second run.
						 f.Location = New Point(120, 80)
						 f.Size = New Size(800, 240)
					 End Sub)
		Dim 位置 As Point, 大きさ As Size, 入力 As String = Nothing
		起動して見る({}, Sub(f)
						 位置 = f.Location
						 大きさ = f.Size
						 後の右余白 = 右余白(f)
						 入力 = f.現在の対象
					 End Sub)
		Assert.Equal(New Point(120, 80), 位置)
		Assert.Equal(New Size(800, 240), 大きさ)
		' Equal right margins show the stored size was applied after layout, so the right-anchored
		' controls moved with the edge.
		Assert.Equal(前の右余白, 後の右余白)
		' Without an argument the work window opens with an empty target.
		Assert.Equal("", 入力)
	End Sub

	<Fact>
	Public Sub ボタンは対象と切替区分に従う()
		File.WriteAllText(Path.Combine(作業, "a.txt"), "a")
		' This a.cpz is not a real encrypted file, yet decryption is expected to be enabled for it
		' below.
		File.WriteAllText(Path.Combine(作業, "a.cpz"), "a")
		画面で実行する(Sub()
					  Dim f = 作業フォームを開く("")
					  Dim 対象 = 部品(Of TextBox)(f, "txt対象")
					  Dim 暗号化 = 部品(Of Button)(f, "btn暗号化")
					  Dim 復号化 = 部品(Of Button)(f, "btn復号化")
					  対象.Text = Path.Combine(作業, "a.txt")
					  ' In 自動 mode a plain file enables only encryption.
					  Assert.Equal({True, False}, {暗号化.Enabled, 復号化.Enabled})
					  対象.Text = Path.Combine(作業, "a.cpz")
					  Assert.Equal({False, True}, {暗号化.Enabled, 復号化.Enabled})
					  対象.Text = Path.Combine(作業, "無い")
					  ' A missing path enables neither button.
					  Assert.Equal({False, False}, {暗号化.Enabled, 復号化.Enabled})
					  ' An upper-case setting still matches the lower-case file name, so the
					  ' extension comparison ignores case.
					  rcryptlib.設定クラス.データ.拡張子 = "CPZ"
					  対象.Text = Path.Combine(作業, "a.cpz")
					  Assert.Equal({False, True}, {暗号化.Enabled, 復号化.Enabled})
					  設定クラス.データ.暗号化ボタンの切替区分 = 実行ボタン.切替区分型.常に有効
					  設定クラス.データ.復号化ボタンの切替区分 = 実行ボタン.切替区分型.常に有効
					  ' The new modes take effect through 環境設定を適用する, after which both buttons stay
					  ' enabled even for a target that suits only one.
					  f.環境設定を適用する()
					  Assert.Equal({True, True}, {暗号化.Enabled, 復号化.Enabled})
				  End Sub)
	End Sub

	<Fact>
	Public Sub 画面からEnterで暗号化しボタンで復号化する()
		Dim 元 = Path.Combine(作業, "a.txt")
		File.WriteAllText(元, "内容")
		画面で実行する(Sub()
					  Dim f = 作業フォームを開く(元)
					  部品(Of TextBox)(f, "txtパスワード").Text = "pw"
					  Dim 要求された = False
					  ' A separate box with Enter execution turned off must not raise 実行が要求された.
					  Dim 箱 As New パスワード入力ボックス With {.Enterキーで実行するか = False}
					  AddHandler 箱.実行が要求された, Sub() 要求された = True
					  呼ぶ(箱, "OnKeyDown", New KeyEventArgs(Keys.Enter))
					  Assert.False(要求された)
					  Dim 実行中 As Boolean
					  Dim 結果 As String = Nothing
					  開いた窓に応答する(Sub() 呼ぶ(部品(Of TextBox)(f, "txtパスワード"), "OnKeyDown", New KeyEventArgs(Keys.Enter)), "MessageBoxForm",
								   Sub(w)
									   実行中 = 部品(Of Control)(f, "ctl進捗").Visible AndAlso Not 部品(Of Control)(f, "txt対象").Enabled
									   結果 = w.Text
									   w.Close()
								   End Sub)
					  ' When the completion box appears, the progress control is still shown and
					  ' the target box still disabled; 実行中 records that state.
					  Assert.True(実行中)
					  Assert.Equal("完了", 結果)
					  部品(Of TextBox)(f, "txt対象").Text = Path.Combine(作業, "a.cpz")
					  ' a.txt is still present, so decryption produces "a (2).txt"; caption and
					  ' full message are checked together.
					  Assert.Equal("完了:a.cpz を復号化・展開して ""a (2).txt"" を作成しました。", メッセージ(Sub() 部品(Of Button)(f, "btn復号化").PerformClick()))
					  ' Once finished, the inputs are enabled again.
					  Assert.True(部品(Of Control)(f, "txtパスワード").Enabled)
				  End Sub)
		' Checked on the test thread after the window thread is done.
		Assert.Equal("内容", File.ReadAllText(Path.Combine(作業, "a (2).txt")))
	End Sub

	<Fact>
	Public Sub 違うパスワードは注意で壊れたファイルはエラーになる()
		Dim 元 = Path.Combine(作業, "a.txt")
		File.WriteAllText(元, "内容")
		' Encrypted outside any window; b.cpz is a copy with the same single byte flipped as in
		' the library test.
		rcryptlib.実行クラス.圧縮して暗号化する(元, "pw", AddressOf rcryptlib.デリゲート.報告しない).Wait()
		Dim 中身 = File.ReadAllBytes(Path.Combine(作業, "a.cpz"))
		中身(中身.Length - 17) = 中身(中身.Length - 17) Xor CByte(&H80)
		File.WriteAllBytes(Path.Combine(作業, "b.cpz"), 中身)
		画面で実行する(Sub()
					  Dim f = 作業フォームを開く(Path.Combine(作業, "a.cpz"))
					  部品(Of TextBox)(f, "txtパスワード").Text = "違う"
					  ' A wrong password is reported under the 注意 caption, a damaged file under
					  ' エラー.
					  Assert.Equal("注意:パスワードまたはシークレットソルトが違います。", メッセージ(Sub() 部品(Of Button)(f, "btn復号化").PerformClick()))
					  部品(Of TextBox)(f, "txt対象").Text = Path.Combine(作業, "b.cpz")
					  部品(Of TextBox)(f, "txtパスワード").Text = "pw"
					  Assert.StartsWith("エラー:ファイル b.cpz が破損しています。", メッセージ(Sub() 部品(Of Button)(f, "btn復号化").PerformClick()))
				  End Sub)
	End Sub

	<Fact>
	Public Sub ドロップしたファイルが対象になる()
		Dim 元 = Path.Combine(作業, "a.txt")
		File.WriteAllText(元, "a")
		画面で実行する(Sub()
					  Dim f = 作業フォームを開く("")
					  呼ぶ(f, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, {元}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
					  Assert.Equal(元, f.現在の対象)
				  End Sub)
	End Sub

	<Fact>
	Public Sub メニューから環境設定とバージョン情報を開く()
		画面で実行する(Sub()
					  Dim f = 作業フォームを開く("")
					  Dim ラベル = 部品(Of ハンバーガーラベル)(f, "lblハンバーガー")
					  呼ぶ(ラベル, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
					  ' A left mouse-down on the hamburger label opens its menu.
					  Assert.True(ラベル.メニュー.Visible)
					  ラベル.メニュー.Close()
					  Dim ソルト As String = Nothing
					  開いた窓に応答する(Sub() ラベル.メニュー.Items("mnu環境設定").PerformClick(), "環境設定ダイアログ",
								   Sub(w)
									   ソルト = 部品(Of TextBox)(w, "txtシークレットソルト").Text
									   部品(Of Button)(w, "btnキャンセル").PerformClick()
								   End Sub)
					  ' The dialog shows the current salt; Cancel closes it.
					  Assert.Equal(rcryptlib.設定クラス.データ.シークレットソルト, ソルト)
					  Dim 題名 As String = Nothing
					  開いた窓に応答する(Sub() ラベル.メニュー.Items("mnuバージョン情報").PerformClick(), "バージョン情報ダイアログ",
								   Sub(w)
									   題名 = 部品(Of Label)(w, "lblタイトル").Text
									   w.Close()
								   End Sub)
					  Assert.Equal("rcryptw 1.0.0", 題名)
				  End Sub)
	End Sub

	<Fact>
	Public Sub 環境設定は短いソルトと使えない拡張子を拒みよい値を保存して適用する()
		Dim ソルト = rcryptlib.設定クラス.データ.シークレットソルト
		画面で実行する(Sub()
					  Dim f = 作業フォームを開く("")
					  Dim d As New 環境設定ダイアログ
					  d.初期化する()
					  ' Shown modeless, so the test can fill fields and click OK on the same
					  ' thread.
					  d.Show()
					  部品(Of TextBox)(d, "txtシークレットソルト").Text = "1234567"
					  Assert.Equal("注意:シークレットソルトは8文字以上を設定してください。", メッセージ(Sub() 部品(Of Button)(d, "btnOK").PerformClick()))
					  部品(Of TextBox)(d, "txtシークレットソルト").Text = "12345678"
					  部品(Of TextBox)(d, "txt拡張子").Text = "c.z"
					  ' A dot is refused in an extension; since OK was rejected both times, the
					  ' salt is still the original.
					  Assert.Equal("注意:拡張子に使えない文字が含まれています。", メッセージ(Sub() 部品(Of Button)(d, "btnOK").PerformClick()))
					  Assert.Equal(ソルト, rcryptlib.設定クラス.データ.シークレットソルト)
					  部品(Of TextBox)(d, "txt拡張子").Text = "rcz"
					  部品(Of CheckBox)(d, "chk関連付け").Checked = True
					  部品(Of ComboBox)(d, "cbo暗号化ボタンの切替区分").SelectedItem = 実行ボタン.切替区分型.常に有効
					  部品(Of Button)(d, "btnOK").PerformClick()
					  ' Valid values close the dialog; either disposed or merely hidden is
					  ' accepted.
					  Assert.True(d.IsDisposed OrElse Not d.Visible)
					  ' The work window already open shows the new salt at once.
					  Assert.Equal("12345678", 部品(Of TextBox)(f, "txtシークレットソルト").Text)
				  End Sub)
		' Ticking 関連付け registered rcz for this program in the current user's registry.
		Assert.Equal(関連付けクラス.状況型.自分が登録済み, 関連付けクラス.状況("rcz"))
		' Reloading shows the values were saved, not only set in memory.
		rcryptlib.設定クラス.ロードする()
		設定クラス.ロードする()
		Assert.Equal({"12345678", "rcz"}, {rcryptlib.設定クラス.データ.シークレットソルト, rcryptlib.設定クラス.データ.拡張子})
		Assert.Equal(実行ボタン.切替区分型.常に有効, 設定クラス.データ.暗号化ボタンの切替区分)
		関連付けクラス.解除する("rcz")
		rcryptlib.設定クラス.データ.拡張子 = "cpz"
		rcryptlib.設定クラス.セーブする()
		設定クラス.データ.暗号化ボタンの切替区分 = 実行ボタン.切替区分型.自動
		設定クラス.セーブする()
	End Sub

	<Fact>
	Public Sub WM_COPYDATAで対象の作業フォームを開くか前に出す()
		Dim 元 = Path.Combine(作業, "a.txt")
		画面で実行する(Sub()
					  Dim f = 作業フォームを開く("")
					  ' Builds a COPYDATASTRUCT in unmanaged memory and passes WndProc a pointer
					  ' to it, as a second launch's SendMessage would; both buffers are freed
					  ' afterwards.
					  Dim 送る = Sub(対象 As String)
								   Dim cds As メインクラス.COPYDATASTRUCT
								   cds.lpData = Marshal.StringToHGlobalUni(対象)
								   cds.cbData = (対象.Length + 1) * 2
								   Dim p = Marshal.AllocHGlobal(Marshal.SizeOf(cds))
								   Marshal.StructureToPtr(cds, p, False)
								   呼ぶ(f, "WndProc", Message.Create(f.Handle, メインクラス.WM_COPYDATA, IntPtr.Zero, p))
								   Marshal.FreeHGlobal(p)
								   Marshal.FreeHGlobal(cds.lpData)
							   End Sub
					  送る(元)
					  送る(元)
					  ' Sending the same target twice leaves just one window for it beside the
					  ' empty one: the second send does not open another.
					  Assert.Equal({"", 元}, Application.OpenForms.OfType(Of 作業フォーム).Select(Function(x) x.現在の対象))
				  End Sub)
	End Sub

	<Fact>
	Public Sub 関連付けは他者の拡張子を報告し上書きしない()
		' Points .other at a foreign ProgId under the current user's classes key.
		Using k = Registry.CurrentUser.CreateSubKey("Software\Classes\.other")
			k.SetValue("", "他のアプリ.file")
		End Using
		Assert.Equal(関連付けクラス.状況型.他者が登録済み, 関連付けクラス.状況("other"))
		' 登録する throws, and the next check shows the foreign association left untouched.
		Assert.Throws(Of 関連付けクラス.他者に登録されている例外)(Sub() 関連付けクラス.登録する("other"))
		Assert.Equal(関連付けクラス.状況型.他者が登録済み, 関連付けクラス.状況("other"))
	End Sub

End Class
