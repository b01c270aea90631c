' Requests the service-type online-availability list by passing a fixed route, empty arguments and
' the UseMaster flag to the inherited GetListAsync.
Imports Tortenix.Core
Imports Tortenix.Models

Public Class ServiceTypeCategoryProxy
    Inherits TortenixBaseProxy

    Public Async Function SelectOnLineAvailabilityAsync(Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceType_SelectOnLineAvailabilityModel))
        Dim Args As String = String.Format("")

        ' ConfigureAwait(False) lets the method resume without the caller's synchronization
        ' context.
        Return Await GetListAsync(Of ServiceType_SelectOnLineAvailabilityModel)("ServiceTypeCategory/SelectOnLineAvailabilityAsync", Args, UseMaster).ConfigureAwait(False)
    End Function

End Class
