''' <summary>
''' Exposes a product module's identity, version, help and style details, and whether it supports
''' user groups.
''' </summary>
Public Interface IProduct

	ReadOnly Property ProductID As TortenixProductID

	ReadOnly Property ModuleName As String
	ReadOnly Property Key As String
	ReadOnly Property Version As Version
	ReadOnly Property WebCastList() As Dictionary(Of String, String)
	ReadOnly Property HelpName As String
	ReadOnly Property SupportUserGroups As Boolean
	ReadOnly Property DefaultStyle() As String
End Interface
