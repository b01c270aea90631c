' Declares a WCF service contract for tblCheque records keyed by a TransID Guid, with one fetch
' and single or list saves.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface ICheque
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCheque(ByVal ConnectionKey As ConnectionContext, ByVal TransID As Guid) As tblCheque
    ''' <summary>
    ''' Each save here needs an UpdateContext as well as the ConnectionContext, and both are passed
    ''' before the record itself.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateCheque(ByVal ConnectionKey As ConnectionContext, Byval UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCheque As tblCheque)
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateChequeList(ByVal ConnectionKey As ConnectionContext, Byval UpdateContext As Tortenix.DataObject.UpdateContext, ByVal listCheque As List(Of tblCheque))
End Interface
