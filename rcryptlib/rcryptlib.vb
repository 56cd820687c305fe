Imports System.Diagnostics.CodeAnalysis
Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml

''' <summary>
''' Holds the settings read from and written to an XML file in the user's roaming application-data
''' folder, plus a separate default instance used to fill gaps during loading.
''' </summary>
Public Class 設定クラス
	''' <summary>
	''' Stays Nothing until ロードする runs, so any reader of データ (key derivation, the extension check,
	''' the work-folder choice) needs ロードする to have been called first.
	''' </summary>
	Private Shared データの控え As データクラス = Nothing
	Private Shared 既定のデータの控え As New データクラス


	<DataContract(Name:="設定", [Namespace]:="")>
	Public Class データクラス
		<DataMember(Order:=10)>
		Public 拡張子 As String = "cpz"
		<DataMember(Order:=20)>
		Public シークレットソルト As String = "YOUR_SECRET_SALT"
		<DataMember(Order:=30)>
		Public 圧縮レベル As CompressionLevel = CompressionLevel.Optimal
		<DataMember(Order:=40)>
		Public 作業フォルダーの場所 As 設定クラス.作業フォルダーの場所 = 設定クラス.作業フォルダーの場所.LocalTemp


		''' <summary>
		''' DataContractSerializer builds the object without running field initializers, so a member
		''' missing from the XML would be left Nothing or zero; copying every public field from the
		''' defaults first means only the members present in the file overwrite them.
		''' </summary>
		<OnDeserializing>
		Private Sub データクラス_OnDeserializing(sc As StreamingContext)
			For Each fi In GetType(データクラス).GetFields()
				fi.SetValue(Me, fi.GetValue(既定のデータの控え))
			Next
		End Sub
	End Class

	Public Shared ReadOnly Property データ As データクラス
		Get
			Return データの控え
		End Get
	End Property


	Public Shared ReadOnly Property 既定のデータ As データクラス
		Get
			Return 既定のデータの控え
		End Get
	End Property

	Public Enum 作業フォルダーの場所
		LocalTemp
		対象の傍ら
	End Enum

	''' <summary>
	''' Any failure, whether a missing file, malformed XML or a type mismatch, is swallowed and
	''' replaces all settings with fresh defaults, so this never throws.
	''' </summary>
	Public Shared Sub ロードする()
		Try
			Using xr = XmlReader.Create(データファイル名)
				データの控え = CType(New DataContractSerializer(GetType(データクラス)).ReadObject(xr), データクラス)
			End Using
			' XML reading turns CRLF into a lone LF; the lookbehind matches only an LF without a
			' preceding CR, so "a\nb" becomes "a\r\nb" while "a\r\nb" is left as it is.
			Dim re As New Regex("(?<!\r)\n")
			For Each fi In GetType(データクラス).GetFields()
				If fi.FieldType Is GetType(String) Then
					Dim val = CStr(fi.GetValue(データの控え))
					val = re.Replace(val, vbCrLf)
					fi.SetValue(データの控え, val)
				End If
			Next
		Catch ex As Exception
			データの控え = New データクラス
		End Try
	End Sub

	''' <summary>
	''' The folder is created first because XmlWriter.Create does not create missing directories.
	''' </summary>
	Public Shared Sub セーブする()
		If Not Directory.Exists(データフォルダー名) Then
			Directory.CreateDirectory(データフォルダー名)
		End If
		Dim xrs As New XmlWriterSettings
		xrs.Indent = True
		xrs.IndentChars = vbTab
		xrs.Encoding = New UTF8Encoding(False)
		' Errors from XmlWriter.Create itself propagate unchanged; only serializer failures are
		' rewrapped with the file path in front of the original message.
		Using xr = XmlWriter.Create(データファイル名, xrs)
			Try
				Call New DataContractSerializer(GetType(データクラス)).WriteObject(xr, データの控え)
			Catch ex As Exception
				Throw New Exception(データファイル名 & "に設定値を書き込めません。" & ex.Message)
			End Try
		End Using
	End Sub

	Private Shared ReadOnly Property データフォルダー名 As String
		Get
			Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), アセンブリ.会社名, アセンブリ.製品名)
		End Get
	End Property

	Private Shared ReadOnly Property データファイル名 As String
		Get
			Return Path.Combine(データフォルダー名, アセンブリ.タイトル & ".xml")
		End Get
	End Property
End Class

''' <summary>
''' A per-product subfolder of the user's temp folder, used for the intermediate zip when the
''' work-folder setting is LocalTemp.
''' </summary>
Public Class LocalTemp
	Public Shared ReadOnly Property パス() As String
		Get
			Return Path.Combine(Path.GetTempPath(), アセンブリ.製品名)
		End Get
	End Property

	Public Shared Sub 作成する()
		If Not Directory.Exists(パス) Then
			Directory.CreateDirectory(パス)
		End If
	End Sub

	''' <summary>
	''' Empties the folder but keeps it: top-level files first, then each subfolder recursively;
	''' enumeration throws if the folder does not exist.
	''' </summary>
	Public Shared Sub 掃除する()
		For Each s In Directory.EnumerateFiles(パス, "*", SearchOption.TopDirectoryOnly)
			File.Delete(s)
		Next
		For Each s In Directory.EnumerateDirectories(パス, "*", SearchOption.TopDirectoryOnly)
			Directory.Delete(s, True)
		Next
	End Sub
End Class

Public Class デリゲート
	''' <summary>
	''' A do-nothing handler with the (message, percentage) shape that every report call uses, for
	''' callers that want no progress.
	''' </summary>
	Public Shared Sub 報告しない(メッセージ As String, 進捗率 As Integer?)
	End Sub
End Class

Public Class 圧縮展開クラス


	Public Class zipファイルが仕様外の例外
		Inherits Exception

		Public Sub New(メッセージ As String)
			MyBase.New(メッセージ)
		End Sub
	End Class


	''' <summary>
	''' Entry names are made relative to the parent of 対象, so every entry starts with the target's
	''' own name: for C:\a\docs, the file C:\a\docs\x\y.txt becomes "docs/x/y.txt". 対象 must not end
	''' in a separator, or the parent would be the folder itself and that top-level name would be
	''' lost.
	''' </summary>
	Public Shared Sub 圧縮する(対象 As String, 出力ファイル名 As String, 報告する As 報告するデリゲート)
		Dim フォルダー名 As String
		Dim ワイルドカード As String
		Select Case True
			Case Directory.Exists(対象)
				フォルダー名 = 対象
				ワイルドカード = "*"
			' A single file is found by searching only its parent folder's top level with its own
			' name as the pattern.
			Case File.Exists(対象)
				フォルダー名 = Path.GetDirectoryName(対象)
				ワイルドカード = Path.GetFileName(対象)
			Case Else
				Throw New Exception($"{対象.Quoted} が存在しません。")
		End Select
		Dim 処理の基点 = Path.GetDirectoryName(対象)
		Dim 検索範囲 = If(Directory.Exists(対象), SearchOption.AllDirectories, SearchOption.TopDirectoryOnly)
		Using zf = ZipFile.Open(出力ファイル名, ZipArchiveMode.Create)
			' 空のフォルダーもリスト
			For Each 現在のフォルダー名 In Directory.EnumerateDirectories(フォルダー名, ワイルドカード, 検索範囲)
				' Folders get their own entries ending in "/" so empty folders survive; zip names
				' use "/" whatever the platform separator is.
				Dim 現在のzipエントリー名 = Path.GetRelativePath(処理の基点, 現在のフォルダー名).Replace(Path.DirectorySeparatorChar, "/"c) & "/"
				zf.CreateEntry(現在のzipエントリー名).LastWriteTime = File.GetLastWriteTime(現在のフォルダー名)
			Next

			' A first pass sums the file sizes so the second pass can turn bytes written into a
			' percentage.
			Dim 全体のバイト数 As Long = 0
			For Each 現在のファイル名 In Directory.EnumerateFiles(フォルダー名, ワイルドカード, 検索範囲)
				Dim fi As New FileInfo(現在のファイル名)
				全体のバイト数 += fi.Length
			Next
			Dim 現在のバイト数 As Long = 0
			Dim 現在の進捗率 As Integer = 0
			For Each 現在のファイル名 In Directory.EnumerateFiles(フォルダー名, ワイルドカード, 検索範囲)
				Dim 現在のzipエントリー名 = Path.GetRelativePath(処理の基点, 現在のファイル名).Replace(Path.DirectorySeparatorChar, "/"c)
				Dim ze = zf.CreateEntry(現在のzipエントリー名, 設定クラス.データ.圧縮レベル)
				ze.LastWriteTime = File.GetLastWriteTime(現在のファイル名)
				Using zes = ze.Open()
					Using fs = File.Open(現在のファイル名, FileMode.Open, FileAccess.Read)
						Dim buff(4095) As Byte
						Do
							Dim 読み込んだバイト数 = fs.Read(buff, 0, buff.Length)
							If 読み込んだバイト数 = 0 Then Exit Do
							zes.Write(buff, 0, 読み込んだバイト数)
							現在のバイト数 += 読み込んだバイト数
							' Each 10% threshold the byte count passes is reported once. With
							' 10000 bytes in all, the first 4096-byte chunk reports 0, 10, 20, 30
							' and 40 and leaves 50 pending. After the last byte the value has
							' reached 100, and the closing call reports it; with zero bytes it
							' reports 0.
							Do While 現在のバイト数 > 全体のバイト数 * 現在の進捗率 \ 100
								報告する(Nothing, 現在の進捗率)
								現在の進捗率 += 10
							Loop
						Loop
					End Using
				End Using
			Next
			報告する(Nothing, 現在の進捗率)
		End Using
	End Sub

	''' <summary>
	''' The archive is opened once to sum the uncompressed sizes for progress, then again to
	''' extract. Every entry must share the first entry's top-level name, which is extracted under a
	''' name run through パス.重複修正する so existing folders are not overwritten. That name is returned.
	''' </summary>
	Public Shared Function 展開する(zipファイル名 As String, 出力フォルダー名 As String, 報告する As 報告するデリゲート) As String
		Dim 全体のバイト数 As Long
		Using zf = ZipFile.Open(zipファイル名, ZipArchiveMode.Read)
			全体のバイト数 = 0
			For Each ze In zf.Entries
				全体のバイト数 += ze.Length
			Next
		End Using
		Dim 現在のバイト数 As Long = 0
		Dim 現在の進捗率 As Integer = 0
		Using zf = ZipFile.Open(zipファイル名, ZipArchiveMode.Read)
			If zf.Entries.Count = 0 Then
				Throw New zipファイルが仕様外の例外("zipファイルにエントリーが存在しません。")
			End If
			Dim 最上位名 = zf.Entries(0).上位名を取得する
			Dim フォルダー名 = Path.GetFileName(パス.重複修正する(Path.Combine(出力フォルダー名, 最上位名)).TrimEnd(Path.DirectorySeparatorChar))
			' The checks run entry by entry, so an encrypted or second top-level entry stops
			' extraction after earlier entries have already been written.
			For Each ze In zf.Entries
				If ze.IsEncrypted Then
					Throw New zipファイルが仕様外の例外("zipファイルにパスワードが設定されています。")
				ElseIf ze.上位名を取得する <> 最上位名 Then
					Throw New zipファイルが仕様外の例外("zipファイル内に最上位項目が複数があります。")
				Else
					Dim 下位名 = ze.下位名を取得する
					Dim 現在のパス = Path.Combine(出力フォルダー名, フォルダー名, 下位名)
					' Both sides get a trailing separator so that C:\out\docs2 does not count as
					' inside C:\out\docs, while the folder itself still passes. An entry resolving
					' to C:\out\docs\..\..\x becomes C:\x and is rejected.
					If Not (Path.GetFullPath(現在のパス) & Path.DirectorySeparatorChar).StartsWith(Path.GetFullPath(Path.Combine(出力フォルダー名, フォルダー名)) & Path.DirectorySeparatorChar) Then
						Throw New zipファイルが仕様外の例外("zipファイル内に展開先の外を指す項目があります。")
					End If
					If 現在のパス.EndsWith(Path.DirectorySeparatorChar) Then
						Directory.CreateDirectory(現在のパス)
						Directory.SetLastWriteTime(現在のパス, ze.LastWriteTime.DateTime)
					Else
						Directory.CreateDirectory(Path.GetDirectoryName(現在のパス))
						Using fs = File.Open(現在のパス, FileMode.Create, FileAccess.Write)
							Using zes = ze.Open()
								Dim buff(4095) As Byte
								Do
									Dim 読み込んだバイト数 = zes.Read(buff, 0, buff.Length)
									If 読み込んだバイト数 = 0 Then Exit Do
									fs.Write(buff, 0, 読み込んだバイト数)
									現在のバイト数 += 読み込んだバイト数
									Do While 現在のバイト数 > 全体のバイト数 * 現在の進捗率 \ 100
										報告する(Nothing, 現在の進捗率)
										現在の進捗率 += 10
									Loop
								Loop
							End Using
						End Using
						' Set after the streams are closed so the write does not replace the
						' archived timestamp.
						File.SetLastWriteTime(現在のパス, ze.LastWriteTime.DateTime)
					End If
				End If
			Next
			報告する(Nothing, 現在の進捗率)
			Return フォルダー名
		End Using
	End Function
End Class

Public Class 実行クラス
	Public Enum 区分型
		暗号化
		復号化
		無効
	End Enum

	''' <summary>
	''' 対象を判定して「暗号化」か「復号化」、あるいは「無効」を返す
	''' </summary>
	''' <param name="対象">対象のファイルまたはフォルダー</param>
	''' <returns>判定済み区分</returns>
	Public Shared Function 判定する(対象 As String) As 区分型
		' Any existing folder is encrypted. A file whose extension matches the setting, ignoring
		' case and the dot, is decrypted: "a.CPZ" with "cpz" gives 復号化. Other files are encrypted,
		' and a path that exists as neither gives 無効.
		If Directory.Exists(対象) Then Return 区分型.暗号化
		If File.Exists(対象) Then
			If Path.GetExtension(対象).TrimStart("."c).ToLower() = 設定クラス.データ.拡張子.ToLower() Then
				Return 区分型.復号化
			Else
				Return 区分型.暗号化
			End If
		End If
		Return 区分型.無効
	End Function

	''' <summary>
	''' 暗号化を実行する
	''' </summary>
	''' <param name="対象">フォルダーまたはファイル</param>
	''' <param name="パスワード">認証に使用するパスワード</param>
	''' <param name="報告する">進行状況の報告に用いるデリゲート</param>
	''' <returns>処理が終了したらmessageを返す</returns>
	Public Shared Async Function 圧縮して暗号化する(対象 As String, パスワード As String, 報告する As 報告するデリゲート) As Task(Of String)
		対象 = 対象.TrimEnd(Path.DirectorySeparatorChar)
		Dim 現在のファイル名 As String = Nothing

		' If the setting holds neither value, 現在のファイル名 stays Nothing.
		Select Case 設定クラス.データ.作業フォルダーの場所
			Case 設定クラス.作業フォルダーの場所.LocalTemp
				現在のファイル名 = パス.ランダムなファイル名を作る(LocalTemp.パス, "zip")
			Case 設定クラス.作業フォルダーの場所.対象の傍ら
				現在のファイル名 = パス.ランダムなファイル名を作る(Path.GetDirectoryName(対象), "zip")
		End Select

		Dim 出力ファイル名 As String
		' A file has its extension replaced ("report.docx" → "report.cpz"), while a folder has it
		' appended ("docs" → "docs.cpz").
		Select Case True
			Case File.Exists(対象)
				出力ファイル名 = パス.重複修正する(Path.ChangeExtension(対象, 設定クラス.データ.拡張子))
			Case Directory.Exists(対象)
				出力ファイル名 = パス.重複修正する(対象.TrimEnd(Path.DirectorySeparatorChar) & "." & 設定クラス.データ.拡張子)
			Case Else
				Throw New Exception($"{対象.Quoted} は暗号化の対象ではありません。")
		End Select
		' Finally removes the intermediate unencrypted zip whether or not either step fails.
		' Task.Run keeps the blocking file work off the caller's thread, so 報告する is invoked from a
		' worker thread.
		Try
			報告する("zip圧縮しています...", Nothing)
			Await Task.Run(Sub() 圧縮展開クラス.圧縮する(対象, 現在のファイル名, 報告する))
			報告する("zipファイルを暗号化しています...", Nothing)
			Await Task.Run(Sub() 暗号復号クラス.暗号化する(現在のファイル名, 出力ファイル名, パスワード, 報告する))
		Finally
			File.Delete(現在のファイル名)
		End Try
		報告する("圧縮と暗号化を完了しました。", Nothing)
		Return $"{Path.GetFileName(対象).Quoted} を圧縮・暗号化して {Path.GetFileName(出力ファイル名).Quoted} を作成しました。"
	End Function

	''' <summary>
	''' 復号化を実行する
	''' </summary>
	''' <param name="対象">復号化するファイル名</param>
	''' <param name="パスワード">復号化に用いるパスワード</param>
	''' <param name="報告する">進行状況の報告に用いるデリゲート</param>
	Public Shared Async Function 復号化して展開する(対象 As String, パスワード As String, 報告する As 報告するデリゲート) As Task(Of String)
		If Not File.Exists(対象) Then
			Throw New Exception($"{対象.Quoted} は復号化の対象ではありません。")
		End If
		Dim 入力ファイル名 As String = 対象
		Dim 出力フォルダー名 = Path.GetDirectoryName(対象)

		Dim 現在のファイル名 As String = Nothing

		Select Case 設定クラス.データ.作業フォルダーの場所
			Case 設定クラス.作業フォルダーの場所.LocalTemp
				現在のファイル名 = パス.ランダムなファイル名を作る(LocalTemp.パス, "zip")
			Case 設定クラス.作業フォルダーの場所.対象の傍ら
				現在のファイル名 = パス.ランダムなファイル名を作る(Path.GetDirectoryName(対象), "zip")
		End Select
		Dim フォルダー名 As String
		Try
			報告する("ファイルを復号化しています...", Nothing)
			' The decrypted zip goes to the work folder and is extracted next to the encrypted
			' file.
			Await Task.Run(Sub() 暗号復号クラス.復号化する(入力ファイル名, 現在のファイル名, パスワード, 報告する))
			報告する("zipファイルを展開しています...", Nothing)
			フォルダー名 = Await Task.Run(Function() 圧縮展開クラス.展開する(現在のファイル名, 出力フォルダー名, 報告する))
		Finally
			File.Delete(現在のファイル名)
		End Try
		報告する("復号化と展開を完了しました。", Nothing)
		Return $"{Path.GetFileName(入力ファイル名).Quoted} を復号化・展開して {Path.GetFileName(フォルダー名).Quoted} を作成しました。"
	End Function
End Class

Public Class 暗号復号クラス
	Public Class キーが違う例外
		Inherits Exception

		Public Sub New(メッセージ As String)
			MyBase.New(メッセージ)
		End Sub
	End Class

	Public Class ファイルが破損している例外
		Inherits Exception

		Public Sub New(メッセージ As String)
			MyBase.New(メッセージ)
		End Sub
	End Class

	''' <summary>
	''' パスワードに従ってファイルを暗号化する
	''' </summary>
	''' <param name="入力ファイル名">暗号化するファイル名</param>
	''' <param name="出力ファイル名">暗号化後のファイル名</param>
	''' <param name="パスワード">暗号化に使用するパスワード</param>
	''' <param name="報告する">進行状況の報告に使用するデリゲート</param>
	Public Shared Sub 暗号化する(入力ファイル名 As String, 出力ファイル名 As String, パスワード As String, 報告する As 報告するデリゲート)
		' Only zip files are encrypted, because 復号化する treats a mismatch in the first decrypted
		' bytes with the zip signature as a wrong key.
		If Not ZipFormat.シグネチャは正しいか(入力ファイル名) Then
			Throw New Exception($"{Path.GetFileName(入力ファイル名).Quoted} は正しいzipファイルではありません。{vbCrLf}シグネチャが不正です。")
		End If
		' Key and IV come only from the password and the configured salt, so 復号化する can rebuild
		' both from the password alone.
		Dim key = New 鍵クラス(パスワード)
		Using aes = New AesCng()
			aes.KeySize = 鍵クラス.キー長
			aes.BlockSize = 鍵クラス.ブロック長
			aes.Key = key.共有キー
			aes.IV = key.初期化ベクトル
			aes.Mode = CipherMode.CBC
			aes.Padding = PaddingMode.PKCS7
			Using fs_in = New FileStream(入力ファイル名, FileMode.Open, FileAccess.Read)
				Using fs_out = New FileStream(出力ファイル名, FileMode.Create, FileAccess.Write)
					Using encrypt = aes.CreateEncryptor()
						' Disposing the CryptoStream before fs_out writes the final padded block;
						' progress is measured against the plaintext input length.
						Using cs = New CryptoStream(fs_out, encrypt, CryptoStreamMode.Write)
							Dim buffer(1023) As Byte
							Dim 読み込んだバイト数 As Integer
							Dim 処理バイト数 As Long = 0
							Dim 進捗率 As Integer = 0
							Do
								読み込んだバイト数 = fs_in.Read(buffer, 0, buffer.Length)
								If 読み込んだバイト数 = 0 Then Exit Do
								cs.Write(buffer, 0, 読み込んだバイト数)
								処理バイト数 += 読み込んだバイト数
								Do While 処理バイト数 > fs_in.Length * 進捗率 \ 100
									報告する(Nothing, 進捗率)
									進捗率 += 10
								Loop
							Loop
							報告する(Nothing, 進捗率)
						End Using
					End Using
				End Using
			End Using
		End Using
	End Sub

	Public Shared Sub 復号化する(入力ファイル名 As String, 出力ファイル名 As String, パスワード As String, 報告する As 報告するデリゲート)
		Dim key = New 鍵クラス(パスワード)
		Using aes = New AesCng()
			aes.KeySize = 鍵クラス.キー長
			aes.BlockSize = 鍵クラス.ブロック長
			aes.Key = key.共有キー
			aes.IV = key.初期化ベクトル
			aes.Mode = CipherMode.CBC
			aes.Padding = PaddingMode.PKCS7
			Using fs_in = New FileStream(入力ファイル名, FileMode.Open, FileAccess.Read)
				Using fs_out = New FileStream(出力ファイル名, FileMode.Create, FileAccess.Write)
					Using decrypt = aes.CreateDecryptor()
						' Not disposed: under Mono, disposing a read stream that stopped early decrypts the held-back
						' block and throws, which would hide the exceptions below. fs_in and decrypt have their Using.
						Dim cs = New CryptoStream(fs_in, decrypt, CryptoStreamMode.Read)
							Try
								Dim buffer(1023) As Byte
								Dim 読み込んだバイト数 As Integer
								Dim 処理バイト数 As Long = 0
								Dim 進捗率 As Integer = 0
								Dim シグネチャオフセット = 0
								Do
									' The first read asks for the signature alone: Mono's CryptoStream reads a small file to
									' its end, padding included, in one call, which would show a wrong key as damage.
									読み込んだバイト数 = cs.Read(buffer, 0, If(シグネチャオフセット < ZipFormat.シグネチャ長, ZipFormat.シグネチャ長, buffer.Length))
									If 読み込んだバイト数 = 0 Then Exit Do
									' The offset carries across reads, so a signature split over
									' several short reads is still checked byte by byte before
									' anything is written. A wrong key or salt shows up here as
									' キーが違う例外, which is not a CryptographicException and so passes
									' the Catch untouched.
									If シグネチャオフセット < ZipFormat.シグネチャ長 Then
										Dim バイト数 = Math.Min(読み込んだバイト数, ZipFormat.シグネチャ長 - シグネチャオフセット)
										For i = 0 To バイト数 - 1
											If buffer(i) <> ZipFormat.シグネチャ(シグネチャオフセット) Then
												Throw New キーが違う例外("パスワードまたはシークレットソルトが違います。")
											End If
											シグネチャオフセット += 1
										Next
									End If
									fs_out.Write(buffer, 0, 読み込んだバイト数)
									処理バイト数 += 読み込んだバイト数
									Do While 処理バイト数 > fs_in.Length * 進捗率 \ 100
										報告する(Nothing, 進捗率)
										進捗率 += 10
									Loop
								Loop
								報告する(Nothing, 進捗率)
							Catch ex As CryptographicException
								' Padding or block errors surface as CryptographicException and
								' are reported as damage rather than a wrong key.
								Throw New ファイルが破損している例外($"ファイル {Path.GetFileName(入力ファイル名).Quoted} が破損しています。{vbCrLf}{ex.Message}")
							End Try
					End Using
				End Using
			End Using
		End Using
	End Sub
End Class

''' <summary>
''' Derives the AES key and IV with PBKDF2 over SHA-256 from the password, using the settings'
''' secret salt.
''' </summary>
Public Class 鍵クラス
	Public Const キー長 As Integer = 256
	Public Const ブロック長 As Integer = 128
	Private Const ストレッチングの回数 = 100000

	Private _共有キー As Byte()
	Private _初期化ベクトル As Byte()

	Public ReadOnly Property 共有キー As Byte()
		Get
			Return _共有キー
		End Get
	End Property

	Public ReadOnly Property 初期化ベクトル As Byte()
		Get
			Return _初期化ベクトル
		End Get
	End Property

	Public Sub New(パスワード As String)
		' Needs 設定クラス.データ to be loaded. Files encrypted under one salt cannot be decrypted after
		' the salt setting changes.
		Dim utf8_secret_salt = Encoding.UTF8.GetBytes(設定クラス.データ.シークレットソルト)
		Dim key = New Rfc2898DeriveBytes(パスワード, utf8_secret_salt, ストレッチングの回数, HashAlgorithmName.SHA256)
		' Consecutive GetBytes calls continue one output stream: the first 32 bytes form the key
		' and the next 16 the IV, so swapping these calls would change both values for every
		' existing file.
		_共有キー = key.GetBytes(キー長 \ 8)
		_初期化ベクトル = key.GetBytes(ブロック長 \ 8)
	End Sub
End Class
