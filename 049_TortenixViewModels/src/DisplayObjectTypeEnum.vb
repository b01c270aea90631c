''' <summary>
''' Kinds of display object, from data and text fields to shapes, images and sub-reports.
''' </summary>
Public Enum DisplayObjectTypeEnum
	None
	DataField
	TextField
	Shape
	SummaryField
	SubReport
	Image
	LocalField
	FormulaField
	SpecialField
End Enum
