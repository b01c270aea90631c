''' <summary>
''' Holds one imported activity rate as an identifier and description pair.
''' </summary>
Public Class ImportActivityRate
	Implements IImportLinkedList

	Public Property ActivityRate As Guid
	Public Property ActivityRateDsc As String

End Class
