''' <summary>
''' Holds one imported remission as an identifier and description pair.
''' </summary>
Public Class ImportRemission
	Implements IImportLinkedList

	Public Property Remission As Guid
	Public Property RemissionDsc As String

End Class
