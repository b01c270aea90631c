' Wraps the base proxy's generic server calls for teacher pay claim records, addressed by the
' "TeacherPayClaim" route. Reads return reply contexts holding model lists. Writes send models
' and, on success, call AcceptAllChanges, so change tracking is cleared only after the server
' accepts them. Sync reads page by offset and take from a last-sync time.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayClaimProxy
    Inherits TortenixBaseProxy

    Async Function SelectPayClaimDatesAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TeacherPayClaim_SelectPayClaimDatesModel))

        ' The Guid goes into a single name=value parameter string in its default string format.
        Dim Params As String = String.Format("TeacherID={0}", TeacherID)

        Return Await GetModelListAsync(Of TeacherPayClaim_SelectPayClaimDatesModel)("TeacherPayClaim/SelectPayClaimDates", Params).ConfigureAwait(False)

    End Function

    Public Async Function UpdateTeacherPayClaimModelAsync(TeacherPayClaimModel As TeacherPayClaimModel) As Task(Of ServerReplyContext)

        Dim reply As ServerReplyContext = Await UpdateModelAsync("TeacherPayClaim", TeacherPayClaimModel).ConfigureAwait(False)

        ' Accepting changes only on success leaves a failed model marked as changed, so a later
        ' update sends it again.
        If reply.Success = True Then TeacherPayClaimModel.AcceptAllChanges()
        Return reply

    End Function

    Public Async Function UpdateTeacherPayClaimModelListAsync(TeacherPayClaimModels As List(Of TeacherPayClaimModel)) As Task(Of ServerReplyContext)

        ' An empty input list gets a new ServerReplyContext back without any server call.
        If TeacherPayClaimModels.Count = 0 Then
            Return New ServerReplyContext
        End If

        ' Only added, modified or deleted models are sent, and only these have their changes
        ' accepted afterwards.
        Dim list = TeacherPayClaimModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
        Dim reply As ServerReplyContext = Await UpdateModelListAsync("TeacherPayClaim", list).ConfigureAwait(False)
        If reply.Success = True Then
            For Each item In list
                item.AcceptAllChanges()
            Next
        End If
        Return reply

    End Function


    Public Async Function GetTeacherPayClaimToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer,
                                               CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TeacherPayClaimModel))

        Return Await GetToSyncAsync(Of TeacherPayClaimModel)("TeacherPayClaim", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

    Public Async Function UpdateTeacherPayClaimToSyncAsync(RecordInSync As Boolean, TeacherPayClaimModel As TeacherPayClaimModel) As Task(Of ServerReplyContext)

        ' The single model goes through the list sync path as a one-element list.
        Return Await UpdateTeacherPayClaimListToSyncAsync(RecordInSync, New List(Of TeacherPayClaimModel) From {TeacherPayClaimModel}).ConfigureAwait(False)

    End Function
End Class
