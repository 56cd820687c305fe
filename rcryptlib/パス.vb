' Builds file and folder paths that do not collide with existing ones. One function adds a
' numbered suffix to a taken path, and two functions generate random names under a parent folder,
' retrying until the name is unused.
Imports System.IO

Public Class パス

	''' <summary>
	''' 対象と同じパスがある場合、フォルダーおよびファイルの末尾に連番を付ける
	''' </summary>
	''' <param name="ターゲット">存在するフォルダーまたはファイルのフルパス</param>
	Public Shared Function 重複修正する(ターゲット As String) As String

		Select Case True
			Case IO.File.Exists(ターゲット)
				' The counter is incremented before its first use, so numbering starts at 2, e.g.
				' existing C:\a\report.txt yields C:\a\report (2).txt, then report (3).txt if that
				' exists too.
				Dim 連番 = 1
				Dim 候補 As String
				Do
					連番 += 1
					候補 = IO.Path.Combine(IO.Path.GetDirectoryName(ターゲット), $"{IO.Path.GetFileNameWithoutExtension(ターゲット)} ({連番}){IO.Path.GetExtension(ターゲット)}")
				Loop While IO.File.Exists(候補)

				Return 候補

			Case IO.Directory.Exists(ターゲット)
				Dim 連番 = 1
				Dim 候補 As String
				Do
					連番 += 1
					候補 = $"{ターゲット.TrimEnd(Path.DirectorySeparatorChar)} ({連番}){Path.DirectorySeparatorChar}"
				Loop While IO.Directory.Exists(候補)

				Return 候補

			Case Else
				' A path that exists as neither a file nor a folder is returned unchanged.
				Return ターゲット
		End Select

	End Function

	''' <summary>
	''' 一時保存用のファイルパスを作る
	''' </summary>
	Public Shared Function ランダムなファイル名を作る(親フォルダー As String, 拡張子 As String) As String
		'試行して、同じファイル名が存在しない場合採用する
		Dim 候補 As String
		Do
			候補 = IO.Path.Combine(親フォルダー, IO.Path.ChangeExtension(IO.Path.GetRandomFileName(), 拡張子))
		Loop While IO.File.Exists(候補)
		Return 候補
	End Function

	''' <summary>
	''' 一時保存用のフォルダーパスを作る
	''' </summary>
	Public Shared Function ランダムなフォルダー名を作る(親フォルダー As String) As String
		'試行して、同じフォルダー名が存在しない場合採用する
		Dim 候補 As String
		Do
			候補 = IO.Path.Combine(親フォルダー, IO.Path.GetFileNameWithoutExtension(IO.Path.GetRandomFileName()))
		Loop While IO.Directory.Exists(候補)
		Return 候補
	End Function


End Class
