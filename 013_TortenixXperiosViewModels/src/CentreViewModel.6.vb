' Loads three lookup lists for the centre (areas, prospectuses and teachers), calling each proxy's
' lookup in turn with an empty argument and wrapping every returned model in its lookup view
' model. Each list is assigned and announced before the next call starts. A failed reply gives an
' empty list instead of keeping the previous one. The completion hook runs on every call, whether
' or not the lookups were fetched.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class CentreViewModel
    Implements IContactTypeViewModel, IActivityClientViewModel

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If (Not LookupsLoaded) Then

            ' The flag is set before the first await, so a call made while loading is in progress
            ' skips the fetch. It is never reset here, so a failed lookup is not retried.
            LookupsLoaded = True

            'Area
            Dim areaReply = Await New AreaProxy(UseMaster, False).AreaLookupAsync("") _
                .ConfigureAwait(False)
            Dim areaVMS As New List(Of LKAreaViewModel)
            If (areaReply.Success) Then
                For Each lk In areaReply.ModelList
                    areaVMS.Add(New LKAreaViewModel() With {.LKAreaModel = lk})
                Next
                AreaLK = areaVMS
            Else
                AreaLK = New List(Of LKAreaViewModel)
            End If
            ' Because the awaits use ConfigureAwait(False), these notifications may be raised on a
            ' thread other than the caller's.
            RaisePropertyChanged(NameOf(AvailableAreaLK))
            RaisePropertyChanged("Area_DisplayName")

            'Prospectus
            Dim prospectusReply = Await New ProspectusProxy(UseMaster, False).ProspectusLookupAsync("") _
                .ConfigureAwait(False)
            Dim prospectusVMS As New List(Of LKProspectusViewModel)
            If (prospectusReply.Success) Then
                For Each lk In prospectusReply.ModelList
                    prospectusVMS.Add(New LKProspectusViewModel() With {.LKProspectusModel = lk})
                Next
                ProspectusLK = prospectusVMS
            Else
                ProspectusLK = New List(Of LKProspectusViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableProspectusLK))
            RaisePropertyChanged("Prospectus_DisplayName")

            'Manager
            Dim teacherReply = Await New TeacherProxy(UseMaster, False).TeacherLookupAsync("") _
                .ConfigureAwait(False)
            Dim teacherVMS As New List(Of LKTeacherViewModel)
            If (teacherReply.Success) Then
                For Each lk In teacherReply.ModelList
                    teacherVMS.Add(New LKTeacherViewModel() With {.LKTeacherModel = lk})
                Next
                TeacherLK = teacherVMS
            Else
                TeacherLK = New List(Of LKTeacherViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableTeacherLK))
            ' The manager's display name comes from the teacher list, so it is refreshed with that
            ' list.
            RaisePropertyChanged("Manager_DisplayName")
        End If

        ' True is returned even when every lookup failed or the lookups had already been loaded.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

End Class
