' Declares a WCF service contract for tblCashPaid records keyed by a TransID Guid, with one fetch
' and two save operations.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface ICashPaid
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCashPaid(ByVal ConnectionKey As ConnectionContext, ByVal TransID As Guid) As tblCashPaid
    ''' <summary>
    ''' UpdateCashPaid and UpdateCashPaidList take the same ConnectionContext and UpdateContext.
    ''' They differ only in carrying one tblCashPaid or a List of them.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateCashPaid(ByVal ConnectionKey As ConnectionContext, Byval UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCashPaid As tblCashPaid)
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateCashPaidList(ByVal ConnectionKey As ConnectionContext, Byval UpdateContext As Tortenix.DataObject.UpdateContext, ByVal listCashPaid As List(Of tblCashPaid))
End Interface
