Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IArea

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetArea(ByVal ConnectionKey As ConnectionContext, ByVal Area As Guid) As tblArea

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateArea(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblArea As tblArea)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function AreaLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoAreaLookup)

End Interface
