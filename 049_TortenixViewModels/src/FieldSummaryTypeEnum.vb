''' <summary>
''' Five summary operations for a field: Sum, Ave, Max, Min and Count.
''' </summary>
Public Enum FieldSummaryTypeEnum
	Sum
	Ave
	Max
	Min
	Count
End Enum
