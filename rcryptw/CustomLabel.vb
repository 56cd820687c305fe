''' <summary>
''' A Label subclass that adds no members of its own.
''' </summary>
Public Class CustomLabel
	Inherits Label
End Class
