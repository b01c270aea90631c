' Provides tblDLCreditSubmission records over WCF through a fetch by TransID, an unfiltered list
' fetch, a next-number lookup from a range start, and single and list saves. Every operation takes
' a ConnectionContext first. Both saves also take an UpdateContext, so a write needs both
' contexts.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject


<ServiceContract()>
Public Interface IDLCreditSubmission

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDLCreditSubmission(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal TransID As Guid) As Models.tblDLCreditSubmission

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDLCreditSubmissionList(ByVal ConnectionKey As DataObject.ConnectionContext) As List(Of Models.tblDLCreditSubmission)

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDLGetNextCreditSubmissionNo(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal CreditRangeFrom As Integer) As Integer

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDLCreditSubmission(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, tblDLCreditSubmission As Models.tblDLCreditSubmission)

    ''' <summary>
    ''' The whole List goes in one call, so it travels as a single message rather than as one round
    ''' trip per record.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDLCreditSubmissionList(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal listDLCreditSubmission As List(Of Models.tblDLCreditSubmission))

End Interface
