''' <summary>
''' Holds one imported resource category as an identifier and description pair.
''' </summary>
Public Class ImportResourceCategory
	Implements IImportLinkedList

	Public Property ResourceCategory As Guid
	Public Property ResourceCategoryDsc As String

End Class
