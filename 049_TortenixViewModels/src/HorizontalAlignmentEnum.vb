''' <summary>
''' Three horizontal alignment choices: Left, Centre and Right.
''' </summary>
Public Enum HorizontalAlignmentEnum
	Left
	Centre
	Right
End Enum
