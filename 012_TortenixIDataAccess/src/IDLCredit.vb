' Serves tblDLCredit reads, credit-number lookup and saves as a WCF service contract, and every
' operation takes a ConnectionContext as its first argument.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IDLCredit

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDLCredit(ConnectionKey As ConnectionContext, ByVal TransId As Guid) As Models.tblDLCredit

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDLGetNextCreditNo(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal CreditRangeFrom As Integer) As Integer

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDLCredit(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblDLCredit As Models.tblDLCredit)

    ''' <summary>
    ''' Unlike UpdateDLCredit, this takes no UpdateContext. It is still a WCF request-reply Sub, so
    ''' the caller waits for it to finish and receives any fault.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateCreditPrintCount(ConnectionKey As ConnectionContext, dtoCreditPrintCount As dtoCreditPrintCount)

End Interface
