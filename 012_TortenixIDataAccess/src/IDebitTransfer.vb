' Carries tblDebitTransfer records over WCF through a fetch by TransID and single or list saves.
' Each operation takes a ConnectionContext first, and the saves also take an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IDebitTransfer

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDebitTransfer(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal TransID As Guid) As Models.tblDebitTransfer

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDebitTransfer(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, tblDebitTransfer As Models.tblDebitTransfer)

    ''' <summary>
    ''' Sends every record in one message, so a batch costs a single round trip.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDebitTransferList(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal listDebitTransfer As List(Of Models.tblDebitTransfer))

End Interface
