''' <summary>
''' Border line styles: none, a single line or a double line.
''' </summary>
Public Enum BorderTypeEnum
	None
	SingleLine
	DoubleLine
End Enum
