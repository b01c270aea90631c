Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModel
    ''' <summary>
    ''' Always returns True when it completes; a failure surfaces as an exception, never as False.
    ''' </summary>
    Public Async Function EnsureLookupsLoaded() As Task(Of Boolean)

        Await LoadEnumsToList()
        ' Set only after LoadEnumsToList finishes, so an exception there leaves LookupsLoaded
        ' unchanged.
        LookupsLoaded = True
        Return True
    End Function


    ''' <summary>
    ''' Called when the contact id is changed, 
    ''' </summary>
    Protected Overrides Async Function OnContactIDChanged() As Task
        ' like the pupil id we need to ensure that we load the debtor lookup item as well. 
        Await EnsureDebtor_DebtorLKLoadedAsync()


    End Function

    Protected Overrides Async Function OnPupilIDChanged() As Task
        Await EnsurePupilID_PupilLKLoadedAsync()
    End Function


End Class
