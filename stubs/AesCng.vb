' Stand-in for System.Security.Cryptography.AesCng (Windows CNG), which .NET on Linux and Mono
' cannot construct. It keeps the KeySize, BlockSize, Key, IV, Mode and Padding that it is given
' and hands the work to the platform's own Aes (Aes.Create()).
Imports System.Security.Cryptography

Public Class AesCng
	Inherits Aes

	Private Function 実装() As Aes
		Dim a = Aes.Create()
		a.KeySize = KeySize
		a.BlockSize = BlockSize
		a.Mode = Mode
		a.Padding = Padding
		Return a
	End Function

	Public Overrides Function CreateEncryptor(rgbKey As Byte(), rgbIV As Byte()) As ICryptoTransform
		Return 実装().CreateEncryptor(rgbKey, rgbIV)
	End Function

	Public Overrides Function CreateDecryptor(rgbKey As Byte(), rgbIV As Byte()) As ICryptoTransform
		Return 実装().CreateDecryptor(rgbKey, rgbIV)
	End Function

	Public Overrides Sub GenerateKey()
		KeyValue = 実装().Key
	End Sub

	Public Overrides Sub GenerateIV()
		IVValue = 実装().IV
	End Sub
End Class
