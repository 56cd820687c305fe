''' <summary>
''' A Button subclass that adds no members of its own.
''' </summary>
Public Class CustomButton
	Inherits Button
End Class
