' Declares a WCF service contract for tblCash records: fetch one by Guid, save one or many with an
' UpdateContext, and get a lookup set through CashLK.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface ICash
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCash(ByVal ConnectionKey As ConnectionContext, ByVal Cash As Guid) As tblCash
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateCash(ByVal ConnectionKey As ConnectionContext, Byval UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCash As tblCash)
    ''' <summary>
    ''' Returns a Manager.DataObject.DataObjectLookupBase of dtoCashLookup rather than tblCash rows.
    ''' It takes only the connection, so no argument narrows the set.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function CashLK(ByVal ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoCashLookup)
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateCashList(ByVal ConnectionKey As ConnectionContext, Byval UpdateContext As Tortenix.DataObject.UpdateContext, ByVal listCash As List(Of tblCash))
End Interface
