' Declares the WCF contract for credit reasons: read one by Guid, save one or a list under an
' UpdateContext, and read all of them as a lookup wrapper.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface ICreditReason

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetCreditReason(ByVal ConnectionKey As ConnectionContext, ByVal CreditReason As Guid) As tblCreditReason

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateCreditReason(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblCreditReason As tblCreditReason)

    ''' <summary>
    ''' Takes no filter and returns a DataObjectLookupBase of dtoCreditReasonLookup items.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function CreditReasonLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoCreditReasonLookup)

    ''' <summary>
    ''' The whole list is sent in one message, so its size is bounded by the binding's maximum
    ''' received message size.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateCreditReasonList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listCreditReason As List(Of tblCreditReason))

End Interface
