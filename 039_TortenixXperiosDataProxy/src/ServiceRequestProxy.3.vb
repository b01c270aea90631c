' Wraps generic base-proxy calls for "ServiceRequest" records: bulk-saving changed or deleted
' models, fetching records to sync page by page, and setting one record's sync flag through the
' list version.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ServiceRequestProxy
    Inherits TortenixBaseProxy

    Public Async Function UpdateServiceRequestModelListAsync(ServiceRequestModels As List(Of Models.ServiceRequestModel)) As Task(Of ServerReplyContext)
        If ServiceRequestModels.Count > 0 Then
            ' Unchanged models are dropped, so this list can be empty even when the input is not,
            ' and it is still sent.
            Dim UpdateOnlyModels = ServiceRequestModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim Reply = Await UpdateModelListAsync("ServiceRequest", UpdateOnlyModels).ConfigureAwait(False)
            ' Changes are accepted only after the server reports success, so a failed update
            ' leaves every model's change flags set.
            If Reply.Success Then
                For Each Item In UpdateOnlyModels
                    Item.AcceptAllChanges()
                Next
            End If
            Return Reply
        Else
            ' Empty input makes no server call and returns a default reply.
            Return New ServerReplyContext
        End If
    End Function

    Public Async Function GetServiceRequestToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of Models.ServiceRequestModel))
        Return Await GetToSyncAsync(Of Models.ServiceRequestModel)("ServiceRequest", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateServiceRequestToSyncAsync(RecordInSync As Boolean, ServiceRequestModel As Models.ServiceRequestModel) As Task(Of ServerReplyContext)
        ' The single model is wrapped in a one-item list so the list method does the work.
        Return Await UpdateServiceRequestListToSyncAsync(RecordInSync, New List(Of Models.ServiceRequestModel) From {ServiceRequestModel}).ConfigureAwait(False)
    End Function

End Class
