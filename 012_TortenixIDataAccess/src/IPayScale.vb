Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IPayScale

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetPayScale(ByVal ConnectionKey As ConnectionContext, ByVal PayScale As Guid) As tblPayScale

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdatePayScale(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblPayScale As tblPayScale)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function PayScaleLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoPayScaleLookup)

End Interface
