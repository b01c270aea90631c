Imports Tortenix.Xperios.Core

''' <summary>
''' Loads the list's screens start: a group's member tabs (GroupViewModel.MembersSelectedTabIndex)
''' and an applicant's audition details (AuditionApplicantViewModel.AuditionDetails_Expanded).
''' </summary>
Partial Public Class PupilActivityViewModelCollection

    ''' <summary>
    ''' Loads what an applicant's audition details show when they open: its record, then its lookup
    ''' row again with its subsidy and its siblings among this list's applicants
    ''' (AuditionApplicantViewModel.EnsurePupilActivityItemLoadedAsync).
    ''' </summary>
    Public Function LoadContentForSubsidy(Applicant As AuditionApplicantViewModel) As Task(Of ServerReplyContext)
        Return Applicant.EnsurePupilActivityItemLoadedAsync()
    End Function

    ''' <summary>
    ''' The group's current members. Current, waiting and former members come in one lookup of the
    ''' group's members (LoadMembersLookupByGroupAsync); each tab's grid shows its part.
    ''' </summary>
    Public Function LoadCurrent() As Task(Of ServerReplyContext)
        Return LoadMembersLookupByGroupAsync(ParentViewModel.GetValue(Of Guid)("GroupID"))
    End Function

    ''' <summary>
    ''' The group's former members (alumni), from the same lookup as LoadCurrent.
    ''' </summary>
    Public Function LoadAlumni() As Task(Of ServerReplyContext)
        Return LoadMembersLookupByGroupAsync(ParentViewModel.GetValue(Of Guid)("GroupID"))
    End Function

    ''' <summary>
    ''' The group's waiting list, from the same lookup as LoadCurrent.
    ''' </summary>
    Public Function LoadWaiting() As Task(Of ServerReplyContext)
        Return LoadMembersLookupByGroupAsync(ParentViewModel.GetValue(Of Guid)("GroupID"))
    End Function

    ''' <summary>
    ''' The selected member's own record and what hangs off it (EnsurePupilActivityItemLoadedAsync).
    ''' </summary>
    Public Function LoadCurrentChildren() As Task(Of ServerReplyContext)
        Return CurrentListSelectedItem.EnsurePupilActivityItemLoadedAsync()
    End Function

End Class
