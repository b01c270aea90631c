''' <summary>
''' Kinds of item listed in the field explorer, from database fields to images.
''' </summary>
Public Enum FieldExplorerItemTypeEnum
	DatabaseField
	LocalField
	FormulaField
	Shape
	Image
	SpecialField
End Enum
