Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IActivityGroup

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetActivityGroup(ByVal ConnectionKey As ConnectionContext, ByVal ActivityGroup As Guid) As tblActivityGroup

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateActivityGroup(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblActivityGroup As tblActivityGroup)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ActivityGroupLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoActivityGroupLookup)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ActivityTypeLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoActivityTypeLookup)

End Interface
