Imports Tortenix.Xperios.Core.Extensions
Imports Tortenix.Xperios.DataProxy.BulkUpdates
Imports Tortenix.Xperios.Models

Partial Public Class ReportPupilViewModel

    ''' <summary>
    ''' Finishes only after the event delegate lookup load has been awaited.
    ''' </summary>
    Private Async Function EnsureEventDelegateLookupsLoadedAsync() As Task
        Await Me.EnsureEventDelegate_EventDelegateLKLoadedAsync()
    End Function

    ''' <summary>
    ''' Reads the lookup of the event delegate. With no event delegate nothing is read; on an
    ''' unsuccessful reply the previous lookup is kept.
    ''' </summary>
    Public Async Function EnsureEventDelegate_EventDelegateLKLoadedAsync() As Task
        If EventDelegate Is Nothing Then Exit Function
        Dim Response = Await (New EventDelegateProxy).EventDelegateLookupItemAsync(EventDelegate.Value)
        If Response.Success = True Then EventDelegate_EventDelegateLK = New LKEventDelegateViewModel With {.LKEventDelegateModel = Response.Model}
    End Function
End Class
