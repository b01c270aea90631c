' Wraps service-type operations of a remote data service, each method forwarding to an inherited
' proxy helper with a "ServiceType" resource path. The list update sends only models flagged as
' added, modified or deleted, and clears their change flags once the reply reports success, so a
' later call will not resend them. The sync methods pass their paging and scope arguments through
' unchanged.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class ServiceTypeProxy
    Inherits TortenixBaseProxy

#Region "UpdateServiceTypeModelListAsync"
    Public Async Function UpdateServiceTypeModelListAsync(ByVal ServiceTypeModels As List(Of ServiceTypeModel)) As Task(Of ServerReplyContext)
        If ServiceTypeModels.Count > 0 Then
            ' Unchanged models are dropped, so a non-empty list with no pending changes is still
            ' sent, as an empty list.
            Dim models_to_update As List(Of ServiceTypeModel) = ServiceTypeModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim replyctx As ServerReplyContext = Await UpdateModelListAsync("ServiceType", models_to_update).ConfigureAwait(False)
            ' Changes are accepted only on success, so after a failure the models keep their flags
            ' and can be sent again.
            If replyctx.Success Then
                For Each mtu In models_to_update
                    mtu.AcceptAllChanges()
                Next
            End If
            Return replyctx
        End If
        ' An empty input list never reaches the server and gets a default-constructed reply.
        Return New ServerReplyContext

    End Function
#End Region

#Region "GetServiceTypeToSyncAsync"
    Public Async Function GetServiceTypeToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ServiceTypeModel))
        Return Await GetToSyncAsync(Of ServiceTypeModel)("ServiceType", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
#End Region

#Region "SelectOnLineAvailabilityAsync"
    Public Async Function SelectOnLineAvailabilityAsync() As Task(Of ServerModelListReplyContext(Of ServiceType_SelectOnLineAvailabilityModel))
        Dim params As String = String.Format("")
        Return Await GetModelListAsync(Of ServiceType_SelectOnLineAvailabilityModel)("ServiceType/SelectOnLineAvailability", params).ConfigureAwait(False)
    End Function
#End Region


#Region "UpdateServiceTypeToSyncAsync"
    ''' <summary>
    ''' 同步更新ServiceType信息
    ''' </summary>
    Public Async Function UpdateServiceTypeToSyncAsync(ByVal RecordInSync As Boolean, ByVal ServiceTypeModel As ServiceTypeModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-element list and reuses the list method.
        Return Await UpdateServiceTypeListToSyncAsync(RecordInSync, New List(Of ServiceTypeModel)({ServiceTypeModel})).ConfigureAwait(False)
    End Function
#End Region


End Class
