' Wraps event-related server calls around helpers inherited from the base proxy, passing the
' UseMaster flag through unchanged. The four text getters share one pattern: build an
' "EventID=<guid>" filter and request a single string from a fixed "Event/..." route. The update
' call marks the model's changes as accepted only after the server reports success. The sync calls
' check the local table before fetching, and route single-record sync updates through the list
' version.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class EventProxy
    Inherits TortenixBaseProxy

    Public Async Function GetEventAudienceAsync(EventID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        ' Guid.ToString with no format argument gives the hyphenated 32-digit form, so the filter
        ' is always this prefix plus one 36-character id.
        Dim Filter As String = "EventID=" & EventID.ToString
        Return Await Me.GetObjectAsync(Of String)("Event/GetEventAudienceAsync", Filter, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventMinimumRequirementsAsync(EventID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim Filter As String = "EventID=" & EventID.ToString
        Return Await Me.GetObjectAsync(Of String)("Event/GetEventMinimumRequirementsAsync", Filter, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventInstructionsAsync(EventID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim Filter As String = "EventID=" & EventID.ToString
        Return Await Me.GetObjectAsync(Of String)("Event/GetEventInstructionsAsync", Filter, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventEvidenceDscAsync(EventID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim Filter As String = "EventID=" & EventID.ToString
        Return Await Me.GetObjectAsync(Of String)("Event/GetEventEvidenceDscAsync", Filter, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateEventAsync(EventModel As EventModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerReplyContext = Await UpdateAsync("Event", EventModel, UseMaster).ConfigureAwait(False)
        ' On failure the model keeps its pending changes, so the same model can be sent again.
        If ServerReply.Success = True Then EventModel.AcceptAllChanges()
        Return ServerReply
    End Function

    Public Async Function GetEventToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncEventModel))
        ' The validation result's Boolean ReplyObject is forwarded as an argument to
        ' GetToSyncAsync.
        Dim LocalTableValid As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTableValid.Success Then
            Return Await GetToSyncAsync(Of syncEventModel)("Event", LocalTableValid.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' GetToSyncAsync is not called here; the caller gets a new reply that carries the
            ' validation error instead.
            Dim ServerReply As New ServerLKModelListReplyContext(Of syncEventModel)
            ServerReply.SetError(LocalTableValid.ErrorContext, "")
            Return ServerReply
        End If
    End Function

    Public Async Function UpdateEventToSyncAsync(RecordInSync As Boolean, syncEventModel As syncEventModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Builds a one-element list so that single and batch sync updates share one code path.
        Return Await UpdateEventListToSyncAsync(RecordInSync, New List(Of syncEventModel) From {syncEventModel}, UseMasterDatabase)
    End Function

End Class
