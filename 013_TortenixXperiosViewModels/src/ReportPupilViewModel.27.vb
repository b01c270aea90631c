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
End Class
