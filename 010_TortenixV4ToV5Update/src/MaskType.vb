''' <summary>
''' Enumerates mask kinds; Any comes first, so it has value 0 and is the enum's default.
''' </summary>
Public Enum MaskType
	Any
	[Integer]
	[Decimal]
	Currency
	Time
	Chraracter
	PercentInteger
	PercentDecimal
End Enum
