' Handles tblDebtorBillingAdjustment records over WCF. All adjustments for a debtor Guid come back
' as one list, and saves are single-record or list operations that take a ConnectionContext and an
' UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IDebtorBillingAdjustment

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDebtorBillingAdjustments(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal Debtor As Guid) As List(Of Models.tblDebtorBillingAdjustment)

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDebtorBillingAdjustment(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, tblDebtorBillingAdjustment As Models.tblDebtorBillingAdjustment)

    ''' <summary>
    ''' Differs from UpdateDebtorBillingAdjustment only by the trailing s and the List parameter, so
    ''' the two are easily confused at call sites.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDebtorBillingAdjustments(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, tblDebtorBillingAdjustmentList As List(Of Models.tblDebtorBillingAdjustment))

End Interface
