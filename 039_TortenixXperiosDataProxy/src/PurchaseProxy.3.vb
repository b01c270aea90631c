' Wraps the "Purchase" server routes: listing purchases by VAT code, saving one or many changed
' models, and fetching or flagging records for sync. Each method builds a route and arguments,
' then awaits a base-class helper with ConfigureAwait(False). Local changes are accepted on models
' only after the server reports success, so a failed save leaves their change tracking as it was.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models


Partial Public Class PurchaseProxy
    Inherits TortenixBaseProxy

    Public Async Function GetPurchaseModelListByVATCodeAsync(VATCode As Guid) As Task(Of ServerModelListReplyContext(Of PurchaseModel))
        ' The query string is a single VATCode pair built from the Guid's default string format.
        Dim ps As String = $"VATCode={VATCode.ToString}"
        Return Await Me.GetModelListAsync(Of PurchaseModel)("Purchase/GetPurchaseModelListByVATCode", ps).ConfigureAwait(False)
    End Function

    Public Async Function UpdatePurchaseModelAsync(PurchaseModel As PurchaseModel) As Task(Of ServerReplyContext)
        Dim m = Await Me.UpdateModelAsync("Purchase", PurchaseModel).ConfigureAwait(False)
        If m.Success Then
            PurchaseModel.AcceptAllChanges()
        End If
        Return m
    End Function

    Public Async Function UpdatePurchaseModelListAsync(PurchaseModels As List(Of PurchaseModel)) As Task(Of ServerReplyContext)
        ' An empty list skips the server call and returns a new, default ServerReplyContext.
        If PurchaseModels.Any Then
            ' Only added, modified or deleted models are sent; of five models with two modified,
            ' just those two go out and have their changes accepted.
            Dim PurchaseM As List(Of PurchaseModel) = PurchaseModels.Where(
                Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim r = Await Me.UpdateModelListAsync("Purchase", PurchaseM).ConfigureAwait(False)
            If r.Success Then
                For Each m In PurchaseM
                    m.AcceptAllChanges()
                Next
            End If
            Return r
        End If
        Return New ServerReplyContext
    End Function

    Public Async Function GetPurchaseToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of PurchaseModel))
        Return Await Me.GetToSyncAsync(Of PurchaseModel)("Purchase", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdatePurchaseToSyncAsync(RecordInSync As Boolean, PurchaseModel As PurchaseModel) As Task(Of ServerReplyContext)
        ' The single model goes into a one-element list so it takes the batch path.
        Return Await Me.UpdatePurchaseListToSyncAsync(RecordInSync, New List(Of PurchaseModel)({PurchaseModel})).ConfigureAwait(False)
    End Function

End Class
