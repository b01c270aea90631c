''' <summary>
''' Holds one imported resource type, its description and a resource group Guid.
''' </summary>
Public Class ImportResourceType
	Implements IImportLinkedList

	Public Property ResourceType As Guid
	Public Property ResourceTypeDsc As String
	Public Property ResourceGroup As Guid

End Class
