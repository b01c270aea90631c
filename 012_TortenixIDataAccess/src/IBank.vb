Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IBank

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetBank(ByVal ConnectionKey As ConnectionContext, ByVal Bank As Guid) As tblBank

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateBank(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblBank As tblBank)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function BankLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoBankLookup)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function CheckBank(ByVal ConnectionKey As ConnectionContext, ByVal Bank As Guid) As tblBank

End Interface
