' Saves CardScheduleLine changes and reads or updates sync rows by passing the table name to the
' base proxy's UpdateListAsync, GetToSyncAsync and ValidateLocalTable helpers. Saves send only
' added, modified or deleted models and accept their changes only after a successful reply.
' Single-record sync updates wrap the record in a one-item list for
' UpdateCardScheduleLineListToSyncAsync.
Imports Tortenix.Models
Imports Tortenix.Core
Partial public Class CardScheduleLineProxy
    Inherits TortenixBaseProxy
    Public Async Function UpdateCardScheduleLineListAsync(ByVal CardScheduleLineModels As List(Of CardScheduleLineModel), Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        ' An empty list returns a new ServerReplyContext with no server call; a null list throws
        ' on Count.
        If CardScheduleLineModels.Count > 0 Then
            Dim UpdateList = CardScheduleLineModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim rc As ServerReplyContext = Await UpdateListAsync("CardScheduleLine", UpdateList, UseMaster).ConfigureAwait(False)
            If rc.Success Then
                ' Changes are accepted only when the server succeeds, so on failure the models
                ' keep their pending state and can be sent again.
                UpdateList.ForEach(Sub(m) m.AcceptAllChanges())
            End If
            Return rc
        End If

        Return New ServerReplyContext
    End Function

    Public Async Function GetCardScheduleLineToSyncAsync(ByVal LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncCardScheduleLineModel))

        ' The validation reply's Boolean is passed on to GetToSyncAsync as its second argument.
        Dim rcp As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If rcp.Success Then
            Return Await GetToSyncAsync(Of syncCardScheduleLineModel)("CardScheduleLine",
                                                            rcp.ReplyObject,
                                                            LastSyncDateTime,
                                                            Offset,
                                                            Take,
                                                            UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim rc As New ServerLKModelListReplyContext(Of syncCardScheduleLineModel)
            ' The validation error is copied into a reply of the return type, with an empty
            ' message.
            rc.SetError(rcp.ErrorContext, "")
            Return rc
        End If

    End Function

    Public Async Function UpdateCardScheduleLineToSyncAsync(ByVal RecordInSync As Boolean, syncCardScheduleLineModel As syncCardScheduleLineModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateCardScheduleLineListToSyncAsync(RecordInSync,
                                                           New List(Of syncCardScheduleLineModel) From {syncCardScheduleLineModel},
                                                           UseMasterDatabase)
    End Function

End Class
