' Redraws an image, loaded from the image folder beside the executable or passed in, into a new
' bitmap of the control's size, then shows it and disposes of the previous one.
Imports System.Drawing.Drawing2D
Imports System.IO

Public Class CustomPictureBox
	''' <summary>
	''' [image]内の指定した名称の画像を表示する。
	''' </summary>
	''' <param name="画像ファイル名"></param>
	Public Sub 表示する(ByVal 画像ファイル名 As String)
		Dim 画像ファイルパス As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath), "image", 画像ファイル名)
		' A missing file leaves the current image unchanged.
		If System.IO.File.Exists(画像ファイルパス) Then
			Dim afterImage = New Bitmap(Width, Height)
			Using beforeImage = Image.FromFile(画像ファイルパス)
				Using g = Graphics.FromImage(afterImage)
					g.InterpolationMode = InterpolationMode.HighQualityBicubic
					g.DrawImage(beforeImage, 0, 0, afterImage.Width, afterImage.Height)
				End Using
			End Using
			' The old image is disposed of only after the new one is assigned, so the control
			' never shows a disposed image.
			Dim beforeShown = Image
			Image = afterImage
			beforeShown?.Dispose()
		End If
	End Sub

	''' <summary>
	''' Imageを引数で渡すオーバーロード
	''' </summary>
	''' <param name="画像"></param>
	Public Sub 表示する(ByVal 画像 As Image)
		Dim afterImage = New Bitmap(Width, Height)
		Using g = Graphics.FromImage(afterImage)
			g.InterpolationMode = InterpolationMode.HighQualityBicubic
			g.DrawImage(画像, 0, 0, afterImage.Width, afterImage.Height)
		End Using
		Dim beforeShown = Image
		Image = afterImage
		beforeShown?.Dispose()
	End Sub
End Class
