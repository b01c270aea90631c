' Fetches one event delegate model, or a list filtered by Bursary1, by passing a route and
' "Name=Guid" text to the inherited generic helpers, awaiting without resuming on the caller's
' context.
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy

    Public Async Function GetEventDelegateModelAsync(EventDelegate As Guid) As Task(Of ServerModelReplyContext(Of EventDelegateModel))
        ' The Guid is interpolated in its default hyphenated form.
        Dim header = $"EventDelegate={EventDelegate}"
        Return Await GetModelAsync(Of EventDelegateModel)("EventDelegate", header).ConfigureAwait(False)
    End Function

    Public Async Function GetEventDelegateModelListByBursary1Async(Bursary1 As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        ' The list call's route names its Bursary1 lookup.
        Dim header = $"Bursary1={Bursary1}"
        Return Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelListByBursary1", header).ConfigureAwait(False)
    End Function

End Class
