' Wraps the base proxy's calls for the "Group" entity: updating one group, and reading or flagging
' group records for synchronization. A sync read first validates the local table and hands that
' check's Boolean result on to the paged query.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class GroupProxy
    Inherits TortenixBaseProxy

#Region "Create & Read"

    Public Async Function UpdateGroupAsync(ByVal GroupModel As GroupModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim _EntryReply As ServerReplyContext

        _EntryReply = Await UpdateAsync("Group", GroupModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only after a successful reply, so a failed update leaves the
        ' model's changes pending and the update can be retried.
        If _EntryReply.Success Then
            GroupModel.AcceptAllChanges()
        End If

        Return _EntryReply
    End Function

#End Region

#Region "Sync"

    Public Async Function GetGroupToSyncAsync(ByVal LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncGroupModel))
        Dim _LocalTableReadyReply As ServerObjectReplyContext(Of Boolean)
        Dim _ServerModeListReply As ServerLKModelListReplyContext(Of syncGroupModel)

        _LocalTableReadyReply = ValidateLocalTable(UseMasterDatabase)
        If _LocalTableReadyReply.Success Then
            _ServerModeListReply = Await GetToSyncAsync(Of syncGroupModel)("Group", _LocalTableReadyReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
            Return _ServerModeListReply
        Else
            Dim _ErrorReply As New ServerLKModelListReplyContext(Of syncGroupModel)
            ' The validation error is copied into an empty list reply of the expected type, so
            ' callers check Success the same way on both paths.
            _ErrorReply.SetError(_LocalTableReadyReply.ErrorContext, "")
            Return _ErrorReply
        End If
    End Function

    Public Async Function UpdateGroupToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncGroupModel As syncGroupModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim _syncEntryList As List(Of syncGroupModel)
        Dim _Reply As ServerReplyContext

        _syncEntryList = New List(Of syncGroupModel)
        ' A one-item list lets a single record reuse the list-based sync update.
        _syncEntryList.Add(syncGroupModel)
        _Reply = Await UpdateGroupListToSyncAsync(RecordInSync, _syncEntryList, UseMasterDatabase)

        Return _Reply
    End Function

#End Region

End Class
