' Sends changed diary records to the server through the base proxy's generic list update, fetches
' diary records for sync in pages, and sets the sync flag on a single record. Local change
' tracking is reset only after the server reports success.
Imports System.Data
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

    Public Async Function UpdateDiaryModelListAsync(ByVal DiaryModels As List(Of DiaryModel)) As Task(Of ServerReplyContext)
        If DiaryModels.Count > 0 Then
            ' Only records flagged as added, modified or deleted are sent. If none are flagged, an
            ' empty list is still passed on.
            Dim lModels = DiaryModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim ReplyContext = Await UpdateModelListAsync(Of DiaryModel)("Diary", lModels).ConfigureAwait(False)
            ' Changes are accepted only on success, so after a failure the records stay flagged
            ' and a later call sends them again.
            If ReplyContext.Success Then
                For Each model As DiaryModel In lModels
                    model.AcceptAllChanges()
                Next
            End If
            Return ReplyContext
        Else
            ' An empty input list returns a new default reply without any server call.
            Return New ServerReplyContext
        End If
    End Function


    Public Async Function GetDiaryToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid,
                                                                    ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of DiaryModel))
        Return Await GetToSyncAsync(Of DiaryModel)("Diary", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateDiaryToSyncAsync(ByVal RecordInSync As Boolean, ByVal DiaryModel As DiaryModel) As Task(Of ServerReplyContext)
        ' Wraps the single record in a one-item list and reuses the list version.
        Return Await UpdateDiaryListToSyncAsync(RecordInSync, New List(Of DiaryModel) From {DiaryModel}).ConfigureAwait(False)
    End Function

End Class
