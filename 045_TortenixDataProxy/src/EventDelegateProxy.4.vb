' Wraps server calls for event delegate records. Each lookup builds a "Name=value" criteria string
' from a Guid and passes it, with a route and the UseMaster flag, to the inherited GetListAsync or
' GetObjectAsync, then returns that reply unchanged. Updates send models through UpdateAsync or
' UpdateListAsync and call AcceptAllChanges on the sent models only when the reply reports
' Success.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy


    Public Async Function GetEventDelegateByLeaveReasonAsync(ByVal LeaveReason As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))

        ' String.Format renders the Guid in its default hyphenated form, so the criteria looks
        ' like "LeaveReason=" followed by the 36-character Guid text.
        Dim criteria As String = String.Format("LeaveReason={0}", LeaveReason)
        Return Await GetListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateByLeaveReasonAsync", criteria, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventDelegateAdditionalInformationXMLAsync(ByVal EventDelegate As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))

        ' The three String lookups build the same criteria and differ only in route.
        Dim criteria As String = "EventDelegate=" & EventDelegate.ToString
        Dim reply As ServerObjectReplyContext(Of String) = Await GetObjectAsync(Of String)("EventDelegate/GetEventDelegateAdditionalInformationXMLAsync", criteria, UseMaster).ConfigureAwait(False)

        Return reply
    End Function

    Public Async Function GetEventDelegateExperienceAsync(ByVal EventDelegate As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))

        Dim criteria As String = "EventDelegate=" & EventDelegate.ToString
        Dim reply As ServerObjectReplyContext(Of String) = Await GetObjectAsync(Of String)("EventDelegate/GetEventDelegateExperienceAsync", criteria, UseMaster).ConfigureAwait(False)

        Return reply
    End Function

    Public Async Function GetEventDelegateReasonAsync(ByVal EventDelegate As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))

        Dim criteria As String = "EventDelegate=" & EventDelegate.ToString
        Dim reply As ServerObjectReplyContext(Of String) = Await GetObjectAsync(Of String)("EventDelegate/GetEventDelegateReasonAsync", criteria, UseMaster).ConfigureAwait(False)

        Return reply
    End Function

    Public Async Function UpdateEventDelegateAsync(ByVal EventDelegateModel As EventDelegateModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim reply As ServerReplyContext = Await UpdateAsync("EventDelegate", EventDelegateModel, UseMaster).ConfigureAwait(False)

        ' On a failed reply AcceptAllChanges is skipped, so the model keeps its change state.
        If reply.Success Then
            EventDelegateModel.AcceptAllChanges()
        End If

        Return reply
    End Function

    Public Async Function UpdateEventDelegateListAsync(ByVal EventDelegateModels As List(Of EventDelegateModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        ' An empty list returns a new ServerReplyContext without any server call. A Nothing list
        ' would throw on Count.
        If Not EventDelegateModels.Count > 0 Then
            Return New ServerReplyContext
        End If
        ' Only added, modified or deleted models are sent; of five models with two edited, two go
        ' out. If none changed, UpdateListAsync still receives an empty list.
        Dim changedModels As List(Of EventDelegateModel) = EventDelegateModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
        Dim reply As ServerReplyContext = Await UpdateListAsync("EventDelegate", changedModels, UseMaster).ConfigureAwait(False)

        If reply.Success Then
            ' Changes are accepted only on the subset that was sent; unchanged models are not
            ' touched.
            For Each model As EventDelegateModel In changedModels
                model.AcceptAllChanges()
            Next
        End If

        Return reply
    End Function

End Class
