''' <summary>
''' A CheckBox subclass that adds no members of its own.
''' </summary>
Public Class CustomCheckBox
	Inherits CheckBox
End Class
