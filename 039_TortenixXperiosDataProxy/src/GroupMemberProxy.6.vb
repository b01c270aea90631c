' Client-side calls for group member records, each building a "GroupMember" route, with query
' arguments where needed, and delegating the request to the inherited TortenixBaseProxy helpers.
' The update methods mark models as saved only when the server reports success, so failed saves
' keep their pending changes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

    Public Async Function GetGroupMemberModelListByTransferedFromAsync(TransferedFrom As Guid?) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim wsArgs As String = String.Format("TransferedFrom={0}", TransferedFrom)
        Return Await GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByTransferedFrom", wsArgs).ConfigureAwait(False)
    End Function

    Public Async Function UpdateGroupMemberModelAsync(GroupMemberModel As GroupMemberModel) As Task(Of ServerReplyContext)
        Dim sr As ServerReplyContext = Await UpdateModelAsync(Of GroupMemberModel)("GroupMember", GroupMemberModel).ConfigureAwait(False)
        ' Changes are accepted only after a successful reply; on failure the model keeps its
        ' change state and can be sent again.
        If sr.Success Then GroupMemberModel.AcceptAllChanges()
        Return sr
    End Function

    ''' <summary>
    ''' An empty input list skips the server call and returns a fresh ServerReplyContext.
    ''' </summary>
    Public Async Function UpdateGroupMemberModelListAsync(GroupMemberModels As List(Of GroupMemberModel)) As Task(Of ServerReplyContext)
        If GroupMemberModels.Count > 0 Then
            ' Unchanged models are filtered out, so three models with one edited send just that
            ' one; if none changed, an empty list is still sent.
            Dim tm As List(Of GroupMemberModel) = GroupMemberModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim r As ServerReplyContext = Await UpdateModelListAsync(Of GroupMemberModel)("GroupMember", tm).ConfigureAwait(False)
            If r.Success Then
                ' Only the models actually sent are marked as accepted; the filtered-out ones were
                ' already unchanged.
                For Each m As GroupMemberModel In tm
                    m.AcceptAllChanges()
                Next
            End If
            Return r
        End If
        Return New ServerReplyContext
    End Function


    Public Async Function GetGroupMemberToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As System.Guid, Owner As System.Guid, SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of GroupMemberModel))
        ' Offset and Take page the records returned since LastSyncDateTime and are passed through
        ' unchanged.
        Return Await GetToSyncAsync(Of GroupMemberModel)("GroupMember", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function SelectPupilSummaryAsync(GroupMember As Guid) As Task(Of ServerModelListReplyContext(Of GroupMember_SelectPupilSummaryModel))
        Dim wsArgs As String = String.Format("GroupMember={0}", GroupMember)
        Return Await GetModelListAsync(Of GroupMember_SelectPupilSummaryModel)("GroupMember/SelectPupilSummary", wsArgs).ConfigureAwait(False)
    End Function

    Public Async Function UpdateGroupMemberToSyncAsync(RecordInSync As Boolean, GroupMemberModel As GroupMemberModel) As Task(Of ServerReplyContext)
        ' The single model is wrapped in a one-item list so the list sync path handles both cases.
        Return Await UpdateGroupMemberListToSyncAsync(RecordInSync, New List(Of GroupMemberModel) From {GroupMemberModel}).ConfigureAwait(False)
    End Function
End Class
