''' <summary>
''' A value is a literal True or False, or a formula; brackets allow keyword names.
''' </summary>
Public Enum FormulaValueTypeEnum
	[True]
	[False]
	Formula
End Enum
