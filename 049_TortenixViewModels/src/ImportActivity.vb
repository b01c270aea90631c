''' <summary>
''' Holds one imported activity as an identifier and description pair.
''' </summary>
Public Class ImportActivity
	Implements IImportLinkedList

	Public Property Activity As Guid
	Public Property ActivityDsc As String

End Class
