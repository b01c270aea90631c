' Fills the teacher screen's lookup lists, one after another, from seven sources: activities,
' areas, assessments, faculties, job roles, teachers and teaching contracts. Each reply is wrapped
' item by item in its own lookup view model, stored on the instance, and followed by change
' notices for the matching Available list and, for some lists, the selected item. A shared
' LookupsLoaded flag keeps the fetches to a single run per instance. LoadLookupsCompletedAsync is
' awaited after the guard on every call that does not throw, so it runs whether or not this call
' did the fetching.
Imports System.Runtime.CompilerServices
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports VelneNor.SDK
Imports VelneNor.SDKCore.Definitions

Partial Public Class TeacherViewModel
    Implements IContactTypeViewModel, IActivityClientViewModel

#Region "Lookups"

    ''' <summary>
    ''' Returns True on every path that does not throw; a failed reply only leaves that list empty,
    ''' so callers cannot tell from the result whether any list loaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Me.LookupsLoaded = False Then
            ' The flag is set before the first await, so a call that arrives while loading is
            ' underway skips the fetches. A failed reply is not retried, because the flag
            ' stays set; if a fetch throws, the flag is cleared so a later call loads again.
            Me.LookupsLoaded = True
            Try

            'load the teacher specific lookups first
            Dim lkAct = Await (New ActivityProxy(UseMaster, False)).ActivityLookupAsync("").ConfigureAwait(False)
            Dim bmpAct As New List(Of LKActivityViewModel)
            ' A reply is used only when Success is True; for example, a failed activity reply sets
            ' ActivityLK to a list with zero items, and the area and later fetches still run.
            If lkAct.Success = True Then
                For Each lk In lkAct.ModelList
                    bmpAct.Add(New LKActivityViewModel With {.LKActivityModel = lk})
                Next
                Me.ActivityLK = bmpAct
            Else
                Me.ActivityLK = New List(Of LKActivityViewModel)
            End If
            ' The notice names AvailableActivityLK, not ActivityLK, so a binding to ActivityLK
            ' itself gets no notice from this method.
            Me.RaisePropertyChanged(NameOf(AvailableActivityLK))

            Dim lkArea = Await (New AreaProxy(UseMaster, False)).AreaLookupAsync("").ConfigureAwait(False)
            Dim bmpArea As New List(Of LKAreaViewModel)
            If lkArea.Success = True Then
                For Each lk In lkArea.ModelList
                    bmpArea.Add(New LKAreaViewModel With {.LKAreaModel = lk})
                Next
                Me.AreaLK = bmpArea
            Else
                Me.AreaLK = New List(Of LKAreaViewModel)
            End If
            Me.RaisePropertyChanged(NameOf(AvailableAreaLK))
            ' The chosen area is raised together with its list, so the screen reads the
            ' choice again once the list is set.
            Me.RaisePropertyChanged(NameOf(Area_AreaLK))

            Dim lkAssess = Await (New AssessmentProxy(UseMaster, False)).AssessmentLookupAsync("").ConfigureAwait(False)
            Dim bmpAssess As New List(Of LKAssessmentViewModel)
            If lkAssess.Success = True Then
                For Each lk In lkAssess.ModelList
                    bmpAssess.Add(New LKAssessmentViewModel With {.LKAssessmentModel = lk})
                Next
                Me.AssessmentLK = bmpAssess
            Else
                Me.AssessmentLK = New List(Of LKAssessmentViewModel)
            End If
            Me.RaisePropertyChanged(NameOf(AvailableAssessmentLK))

            Dim lkFaculty = Await (New FacultyProxy(UseMaster, False)).FacultyLookupAsync("").ConfigureAwait(False)
            Dim bmpFaculty As New List(Of LKFacultyViewModel)
            If lkFaculty.Success = True Then
                For Each lk In lkFaculty.ModelList
                    bmpFaculty.Add(New LKFacultyViewModel With {.LKFacultyModel = lk})
                Next
                Me.FacultyLK = bmpFaculty
            Else
                Me.FacultyLK = New List(Of LKFacultyViewModel)
            End If
            Me.RaisePropertyChanged(NameOf(AvailableFacultyLK))
            ' Faculty, job role and line manager also raise their selected item, as area does;
            ' activity, assessment and teaching contract raise only their list.
            Me.RaisePropertyChanged(NameOf(Faculty_FacultyLK))

            Dim lkJobRole = Await (New JobRoleProxy(UseMaster, False)).JobRoleLookupAsync("").ConfigureAwait(False)
            Dim bmpJobRole As New List(Of LKJobRoleViewModel)
            If lkJobRole.Success = True Then
                For Each lk In lkJobRole.ModelList
                    bmpJobRole.Add(New LKJobRoleViewModel With {.LKJobRoleModel = lk})
                Next
                Me.JobRoleLK = bmpJobRole
            Else
                Me.JobRoleLK = New List(Of LKJobRoleViewModel)
            End If
            Me.RaisePropertyChanged(NameOf(AvailableJobRoleLK))
            Me.RaisePropertyChanged(NameOf(JobRole_JobRoleLK))

            ' The teacher lookup is stored in TeacherLK and also serves the line manager choice,
            ' whose selected item is raised after the list.
            Dim lkLineManager = Await (New TeacherProxy(UseMaster, False)).TeacherLookupAsync("").ConfigureAwait(False)
            Dim bmpLineManager As New List(Of LKTeacherViewModel)
            If lkLineManager.Success = True Then
                For Each lk In lkLineManager.ModelList
                    bmpLineManager.Add(New LKTeacherViewModel With {.LKTeacherModel = lk})
                Next
                Me.TeacherLK = bmpLineManager
            Else
                Me.TeacherLK = New List(Of LKTeacherViewModel)
            End If
            Me.RaisePropertyChanged(NameOf(AvailableTeacherLK))
            Me.RaisePropertyChanged(NameOf(LineManager_TeacherLK))

            Dim lkTeachingContract = Await (New TeachingContractProxy(UseMaster, False)).TeachingContractLookupAsync("").ConfigureAwait(False)
            Dim bmpTeachingContract As New List(Of LKTeachingContractViewModel)
            If lkTeachingContract.Success = True Then
                For Each lk In lkTeachingContract.ModelList
                    bmpTeachingContract.Add(New LKTeachingContractViewModel With {.LKTeachingContractModel = lk})
                Next
                Me.TeachingContractLK = bmpTeachingContract
            Else
                Me.TeachingContractLK = New List(Of LKTeachingContractViewModel)
            End If
            Me.RaisePropertyChanged(NameOf(AvailableTeachingContractLK))
            Catch
                Me.LookupsLoaded = False
                Throw
            End Try
        End If

        'await native here
        Await Me.LoadLookupsCompletedAsync()

        ' A call that found the flag already set still reaches the completion hook and returns
        ' True, even if an earlier call is still filling the lists.
        Return True

    End Function

#End Region

End Class
