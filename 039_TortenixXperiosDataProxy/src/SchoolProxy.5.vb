' Wraps the base proxy's generic calls for "School" records: changed school models are pushed to
' the server, sync pages are fetched, and sync flags are updated.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class SchoolProxy
    Inherits TortenixBaseProxy



#Region "新数据库API"

    Public Async Function UpdateSchoolModelListAsync(SchoolModels As List(Of SchoolModel)) As Task(Of ServerReplyContext)
        If SchoolModels.Count > 0 Then
            ' Only added, modified or deleted models are sent, so a non-empty input with no
            ' pending changes still calls the server with an empty list.
            Dim TargetList As List(Of SchoolModel) = SchoolModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim result = Await UpdateModelListAsync("School", TargetList).ConfigureAwait(False)
            If result.Success Then
                ' Changes are accepted only after the server succeeds, so a failed call keeps the
                ' models flagged for a retry.
                For Each model In TargetList
                    model.AcceptAllChanges()
                Next
            End If
            Return result
        Else
            ' An empty input makes no server call and returns a default reply.
            Return New ServerReplyContext()
        End If
    End Function

    ''' <summary>
    ''' 获取学校列表
    ''' </summary>
    Public Async Function GetSchoolToSyncAsync(LastSyncDateTime As System.DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of SchoolModel))
        Return Await GetToSyncAsync(Of SchoolModel)("School", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 更新学校同步项
    ''' </summary>
    Public Async Function UpdateSchoolToSyncAsync(RecordInSync As Boolean, SchoolModel As SchoolModel) As Task(Of ServerReplyContext)
        ' A single model is wrapped in a one-item list to reuse the list-based update.
        Return Await UpdateSchoolListToSyncAsync(RecordInSync, New List(Of SchoolModel) From {SchoolModel}).ConfigureAwait(False)
    End Function

#End Region

End Class
