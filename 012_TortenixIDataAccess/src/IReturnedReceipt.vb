' Declares the WCF service contract for returned receipts: a read by id and single and list
' updates. Each call takes a connection context, and both updates also take an update context.
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface IReturnedReceipt
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateReturnedReceipt(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal tblReturnedReceipt As DataObject.Models.tblReturnedReceipt)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetReturnedReceipt(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal ReturnedReceipt As System.Guid) As DataObject.Models.tblReturnedReceipt

    ''' <summary>
    ''' List version of UpdateReturnedReceipt; its parameter is named listReturnedReceipt rather
    ''' than the tbl prefix used by the other update operations.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateReturnedReceiptList(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal listReturnedReceipt As List(Of DataObject.Models.tblReturnedReceipt))

End Interface
