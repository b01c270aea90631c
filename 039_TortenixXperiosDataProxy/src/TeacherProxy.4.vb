' Sends changed teacher models to the server, fetches a page of teacher records to sync, and sets
' one teacher's sync state by wrapping it in a one-item list.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TeacherProxy
    Inherits TortenixBaseProxy

    Public Async Function UpdateTeacherModelListAsync(TeacherModels As List(Of TeacherModel)) As Task(Of ServerReplyContext)
        Dim ListToUpdate As List(Of TeacherModel)
        Dim CommitList As List(Of TeacherModel)
        Dim Reply As ServerReplyContext

        If (TeacherModels.Count > 0) Then
            ListToUpdate = TeacherModels
            ' Only added, modified or deleted models are sent; if none qualify, the server is
            ' still called with an empty list.
            CommitList = ListToUpdate.Where(Function(m As TeacherModel) (m.IsAddedOrModified() Or m.IsDeleted)).ToList()

            Reply = Await UpdateModelListAsync("Teacher", CommitList).ConfigureAwait(False)
            ' Changes are accepted only after a successful reply, so a failed send leaves the
            ' models still marked as changed.
            If (Reply.Success) Then Call CommitList.ForEach(Sub(m As TeacherModel) m.AcceptAllChanges())
            Return (Reply)
        Else
            ' An empty input skips the server call and returns a default reply.
            Return (New ServerReplyContext)
        End If
    End Function

    Public Async Function GetTeacherToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TeacherModel))
        Return (Await GetToSyncAsync(Of TeacherModel)("Teacher", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False))
    End Function

    Public Async Function UpdateTeacherToSyncAsync(RecordInSync As Boolean, TeacherModel As TeacherModel) As Task(Of ServerReplyContext)
        Return (Await UpdateTeacherListToSyncAsync(RecordInSync, New List(Of TeacherModel) From {TeacherModel}).ConfigureAwait(False))
    End Function

End Class
