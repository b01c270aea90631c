' Declares a WCF service contract for tblCashReceived records keyed by a TransID Guid. It has the
' same fetch, single-save and list-save shape as ICashPaid.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface ICashReceived
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCashReceived(ByVal ConnectionKey As ConnectionContext, ByVal TransID As Guid) As tblCashReceived
    ''' <summary>
    ''' Both save operations are Subs marked OperationContract without IsOneWay. WCF therefore still
    ''' waits for a reply and passes faults back to the caller.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateCashReceived(ByVal ConnectionKey As ConnectionContext, Byval UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCashReceived As tblCashReceived)
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateCashReceivedList(ByVal ConnectionKey As ConnectionContext, Byval UpdateContext As Tortenix.DataObject.UpdateContext, ByVal listCashReceived As List(Of tblCashReceived))
End Interface
