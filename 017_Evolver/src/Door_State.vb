''' <summary>
''' Door positions, numbered from one: Open is 1, Closed is 2.
''' </summary>
Public Enum Door_State
	Open = 1
	Closed = 2
End Enum
