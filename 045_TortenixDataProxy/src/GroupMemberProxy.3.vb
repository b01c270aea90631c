' Forwards group member reads, updates and sync queries to server endpoints through the inherited
' list, object, update and sync helpers. Each update method clears change tracking on its models
' only after the server reports success, so a failed call leaves them marked as changed. The sync
' read first validates the local table and passes that validation's reply object on to the sync
' query.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

    Public Async Function GetGroupMemberByInvoiceTransIDAsync(ByVal InvoiceTransID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        ' The Guid goes into the query string in its default hyphenated text form.
        Dim fromQuery As String = String.Format("InvoiceTransID={0}", InvoiceTransID)
        Return Await GetListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberByInvoiceTransIDAsync", fromQuery, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetGroupMemberAdditionalInformationXMLAsync(ByVal GroupMemberID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim fromQuery As String = "GroupMemberID=" & GroupMemberID.ToString
        Return Await GetObjectAsync(Of String)("GroupMember/GetGroupMemberAdditionalInformationXMLAsync", fromQuery, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateGroupMemberAsync(ByVal GroupMemberModel As GroupMemberModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim result As ServerReplyContext
        result = Await UpdateAsync(Of GroupMemberModel)("GroupMember", GroupMemberModel, UseMaster).ConfigureAwait(False)
        ' Skipping AcceptAllChanges on failure keeps the model's pending changes for another
        ' attempt.
        If result.Success Then GroupMemberModel.AcceptAllChanges()
        Return result
    End Function
    Public Async Function UpdateGroupMemberListAsync(ByVal GroupMemberModels As List(Of GroupMemberModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty list returns a fresh reply without contacting the server.
        If GroupMemberModels.Count > 0 Then
            ' Unchanged models are filtered out; if none changed, UpdateListAsync still runs with
            ' an empty list.
            Dim changedGroupMemberModel = GroupMemberModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim result = Await UpdateListAsync(Of GroupMemberModel)("GroupMember", changedGroupMemberModel, UseMaster).ConfigureAwait(False)
            If result.Success Then
                ' Only the models that were actually sent have their changes accepted.
                For Each m In changedGroupMemberModel
                    m.AcceptAllChanges()
                Next
            End If
            Return result
        Else
            Return New ServerReplyContext
        End If
    End Function

    Public Async Function GetGroupMemberToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncGroupMemberModel))
        Dim validateResult = ValidateLocalTable(UseMasterDatabase)
        If validateResult.Success Then
            ' The validated value in ReplyObject is handed to GetToSyncAsync together with the
            ' paging values Offset and Take.
            Return Await GetToSyncAsync(Of syncGroupMemberModel)("GroupMember", validateResult.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim result As New ServerLKModelListReplyContext(Of syncGroupMemberModel)
            ' The validation error context is copied onto a new reply with an empty message.
            result.SetError(validateResult.ErrorContext, "")
            Return result
        End If
    End Function
    Public Async Function UpdateGroupMemberToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncGroupMemberModel As syncGroupMemberModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' A single model is wrapped in a one-element list and sent through the list version.
        Return Await UpdateGroupMemberListToSyncAsync(RecordInSync, New List(Of syncGroupMemberModel) From {syncGroupMemberModel}, UseMasterDatabase)
    End Function

End Class
