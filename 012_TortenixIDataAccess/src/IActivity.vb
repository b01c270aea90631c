Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IActivity

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetActivity(ByVal ConnectionKey As ConnectionContext, ByVal Activity As Guid) As tblActivity

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetActivityByDescription(ByVal ConnectionKey As ConnectionContext, ByVal ActivityDescription As String, ByVal ActivityGroupDsc As String) As tblActivity

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateActivity(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblActivity As tblActivity)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub TransferActivity(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal ActivityFrom As Guid, ByVal ActivityTo As Guid)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ActivityLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoActivityLookup)

End Interface
