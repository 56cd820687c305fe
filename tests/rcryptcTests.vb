Imports System.IO
Imports rcryptc
Imports Xunit

Public Class rcryptcTests

	''' <summary>
	''' xUnit builds a new instance for each test, so every test gets its own randomly named folder
	''' under the temp path.
	''' </summary>
	Private ReadOnly 作業 As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

	''' <summary>
	''' Runs the console Main with the given switches and returns all it wrote to Console.Out. The
	''' original writer is put back in Finally, even when Main throws.
	''' </summary>
	Private Shared Function 実行する(ParamArray 引数 As String()) As String
		Dim 出力 As New StringWriter
		Dim 元 = Console.Out
		Console.SetOut(出力)
		Try
			メインクラス.Main(引数)
		Finally
			Console.SetOut(元)
		End Try
		Return 出力.ToString()
	End Function

	<Fact>
	Public Sub 暗号化と復号化でファイルとフォルダーが元に戻る()
		File.WriteAllText(Path.Combine(作業, "a.txt"), "ファイル")
		Directory.CreateDirectory(Path.Combine(作業, "d", "sub"))
		File.WriteAllText(Path.Combine(作業, "d", "sub", "y.txt"), "フォルダー")

		Assert.Contains("a.cpz を作成しました。", 実行する("-e", Path.Combine(作業, "a.txt"), "pw"))
		' A folder typed with its trailing separator, as a shell completes it.
		Assert.Contains("d.cpz を作成しました。", 実行する("-e", Path.Combine(作業, "d") & Path.DirectorySeparatorChar, "pw"))
		' a.txt is still in place, and the expected decrypted name is the numbered "a (2).txt".
		Assert.Contains("""a (2).txt"" を作成しました。", 実行する("-d", Path.Combine(作業, "a.cpz"), "pw"))
		Assert.Contains("""d (2)"" を作成しました。", 実行する("-d", Path.Combine(作業, "d.cpz"), "pw"))

		' The round trip is judged on content: both decrypted files must hold exactly what was
		' written.
		Assert.Equal("ファイル", File.ReadAllText(Path.Combine(作業, "a (2).txt")))
		Assert.Equal("フォルダー", File.ReadAllText(Path.Combine(作業, "d (2)", "sub", "y.txt")))
	End Sub

	<Fact>
	Public Sub 自動選択は対象に応じて暗号化か復号化を選ぶ()
		Directory.CreateDirectory(Path.Combine(作業, "d"))
		File.WriteAllText(Path.Combine(作業, "d", "x.txt"), "x")

		Assert.Contains("圧縮と暗号化を実行します。", 実行する("-a", Path.Combine(作業, "d"), "pw"))
		' d.cpz exists only because the -a call above encrypted the folder, so these two calls
		' must keep this order.
		Assert.Contains("復号化と展開を実行します。", 実行する("-a", Path.Combine(作業, "d.cpz"), "pw"))
		' The path does not exist, so -a prints the not-a-target message and returns; no password
		' is passed.
		Assert.Contains("は暗号化・復号化の対象ではありません。", 実行する("-a", Path.Combine(作業, "無い")))
	End Sub

	<Fact>
	Public Sub シークレットソルトを表示し設定し短いものを拒む()
		Assert.Contains("シークレットソルトを設定しました。", 実行する("-s", "salt-1234"))
		Assert.Contains("現在のシークレットソルト: salt-1234", 実行する("-s"))
		' Seven characters, one under the minimum of 8, so nothing is saved and the next check
		' still shows salt-1234.
		Assert.Contains("8文字以上", 実行する("-s", "1234567"))
		Assert.Contains("現在のシークレットソルト: salt-1234", 実行する("-s"))
	End Sub

	<Fact>
	Public Sub 圧縮レベルを表示し名前で設定し違う名前を拒む()
		Assert.Contains("圧縮レベルを設定しました。", 実行する("-c", "Fastest"))
		Assert.Contains("現在の圧縮レベル: Fastest", 実行する("-c"))
		' Enum.TryParse takes no partial names, so "Fast" fails; the level is then set back to
		' Optimal and saved.
		Assert.Contains("Fast は圧縮レベルではありません。", 実行する("-c", "Fast"))
		実行する("-c", "Optimal")
	End Sub

	<Fact>
	Public Sub 拡張子を表示する()
		' The stored extension is expected to be cpz.
		Assert.Contains("現在の拡張子: cpz", 実行する("-x"))
	End Sub

	<Fact>
	Public Sub スイッチが無ければ使い方を表示する()
		' No arguments fall to Case Else, which prints the version and usage.
		Assert.Contains("使い方:", 実行する())
	End Sub

End Class
