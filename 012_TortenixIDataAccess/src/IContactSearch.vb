' Declares a one-operation WCF contract that searches contacts by an Integer category, an Integer
' search type and free text, returning dtoContactLookup items.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IContactSearch

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function EmailContactLK(ByVal ConnectionKey As ConnectionContext, ByVal ContactCategory As Integer, ByVal SearchType As Integer, ByVal SearchText As String) As List(Of dtoContactLookup)
End Interface
