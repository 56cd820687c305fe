Imports System.IO
Imports System.IO.Compression
Imports rcryptlib
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class rcryptlibTests

	''' <summary>
	''' A fresh random folder for each test instance.
	''' </summary>
	Private ReadOnly 作業 As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

	''' <summary>
	''' Runs before each test so 設定クラス.データ, including the extension 暗号化したファイル uses, is loaded.
	''' </summary>
	Public Sub New()
		設定クラス.ロードする()
	End Sub

	''' <summary>
	''' Writes a.txt, encrypts it with password pw and waits on the task; returns the expected
	''' output, "a." plus the configured extension.
	''' </summary>
	Private Function 暗号化したファイル() As String
		Dim 対象 = Path.Combine(作業, "a.txt")
		File.WriteAllText(対象, "内容")
		' The temp area is created before encrypting, as the console program does.
		LocalTemp.作成する()
		実行クラス.圧縮して暗号化する(対象, "pw", AddressOf デリゲート.報告しない).Wait()
		Return Path.Combine(作業, "a." & 設定クラス.データ.拡張子)
	End Function

	<Fact>
	Public Sub 違うパスワードはキーが違う例外になる()
		Dim 対象 = 暗号化したファイル()
		' Same file, wrong password: 復号化する throws キーが違う例外 carrying the wrong-password-or-salt
		' message.
		Dim ex = Assert.Throws(Of 暗号復号クラス.キーが違う例外)(Sub() 暗号復号クラス.復号化する(対象, Path.Combine(作業, "out.zip"), "違う", AddressOf デリゲート.報告しない))
		Assert.Equal("パスワードまたはシークレットソルトが違います。", ex.Message)
	End Sub

	<Fact>
	Public Sub 壊れたファイルはファイルが破損している例外になる()
		Dim 対象 = 暗号化したファイル()
		' Flipping the top bit of the second last block's last byte makes the padding length over 16.
		Dim 中身 = File.ReadAllBytes(対象)
		中身(中身.Length - 17) = 中身(中身.Length - 17) Xor CByte(&H80)
		File.WriteAllBytes(対象, 中身)
		' The damaged file must raise ファイルが破損している例外 rather than the wrong-key exception.
		Assert.Throws(Of 暗号復号クラス.ファイルが破損している例外)(Sub() 暗号復号クラス.復号化する(対象, Path.Combine(作業, "out.zip"), "pw", AddressOf デリゲート.報告しない))
	End Sub

	<Fact>
	Public Sub zipでないファイルは暗号化しない()
		Dim 対象 = Path.Combine(作業, "a.txt")
		File.WriteAllText(対象, "zipではない")
		' Encrypting a plain text file directly is refused; only the message is pinned, not the
		' exception type.
		Dim ex = Assert.ThrowsAny(Of Exception)(Sub() 暗号復号クラス.暗号化する(対象, Path.Combine(作業, "a.cpz"), "pw", AddressOf デリゲート.報告しない))
		Assert.Contains("正しいzipファイルではありません", ex.Message)
	End Sub

	<Fact>
	Public Sub ファイルの圧縮は下位フォルダーの同名ファイルを含めない()
		File.WriteAllText(Path.Combine(作業, "a.txt"), "上")
		Directory.CreateDirectory(Path.Combine(作業, "sub"))
		File.WriteAllText(Path.Combine(作業, "sub", "a.txt"), "下")
		Dim zip = Path.Combine(作業, "a.zip")
		圧縮展開クラス.圧縮する(Path.Combine(作業, "a.txt"), zip, AddressOf デリゲート.報告しない)
		Using zf = ZipFile.OpenRead(zip)
			' Compressing one file gives exactly one entry, a.txt; sub's file of the same name is
			' left out.
			Assert.Equal({"a.txt"}, zf.Entries.Select(Function(e) e.FullName))
		End Using
	End Sub

	<Fact>
	Public Sub ShiftJISは日本語をShiftJISで符号化する()
		' The two expected bytes are compared directly with what ShiftJIS.GetBytes returns for one
		' hiragana character.
		Assert.Equal(New Byte() {&H82, &HA0}, 文字コード.ShiftJIS.GetBytes("あ"))
	End Sub

	<Fact>
	Public Sub 一時フォルダーを作成し空にする()
		一時フォルダー.作成する()
		File.WriteAllText(一時フォルダー.一時ファイル名, "x")
		Directory.CreateDirectory(一時フォルダー.一時サブフォルダー名)
		一時フォルダー.掃除する()
		' EnumerateFileSystemEntries throws on a missing folder, so this checks that the product's
		' temp folder still exists and is empty after 掃除する.
		Assert.Empty(Directory.EnumerateFileSystemEntries(Path.Combine(Path.GetTempPath(), アセンブリ.製品名)))
	End Sub

End Class
