' Fetches nine lookup lists from their server proxies, one after another, and wraps each returned
' model in its matching lookup view model. Each block follows the same pattern: await the proxy's
' lookup call, check Success, build a fresh list, assign it to the LK property, then raise a
' change notification for the matching Available property. A failed reply replaces the list with
' an empty one rather than keeping earlier contents. The LookupsLoaded flag lets the fetching
' happen once per instance, while LoadLookupsCompletedAsync runs on every call.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventViewModel

    ''' <summary>
    ''' Returns True on every path that completes; an exception from any proxy call propagates to
    ''' the caller and skips the remaining lookups and LoadLookupsCompletedAsync.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not Me.LookupsLoaded Then
        ' The flag is set before the first Await, so a second call made while fetches are still
        ' pending skips them and goes straight to LoadLookupsCompletedAsync. The flag stays True
        ' even if a later fetch throws, so later calls do not retry.
        Me.LookupsLoaded = True

#Region "Retrieve Academic Years"
        ' Because of ConfigureAwait(False), the code after this Await, including the
        ' RaisePropertyChanged calls, may run off the caller's synchronization context.
        Dim rslt_lk As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await New AcademicYearProxy(Me.UseMaster, False).AcademicYearLookupAsync("").ConfigureAwait(False)

        ' A new list is built and then assigned as a whole, so bound consumers see a new reference
        ' instead of an in-place change to the old list.
        Dim ciList As New List(Of LKAcademicYearViewModel)
        If rslt_lk.Success = True Then
            For Each item As LKAcademicYearModel In rslt_lk.ModelList
                ciList.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = item})
            Next
            Me.AcademicYearLK = ciList
        Else
            ' An empty list rather than Nothing keeps AcademicYearLK enumerable when the reply
            ' reports failure.
            Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
        End If
        ' The notification goes to the Available property, not to AcademicYearLK itself, so
        ' bindings built on that property re-read it.
        Me.RaisePropertyChanged(NameOf(AvailableAcademicYearLK))
        ' Academic year is the only block that also notifies a display-name property, which is
        ' named here by string instead of NameOf.
        Me.RaisePropertyChanged("AcademicYear_DisplayName")
#End Region

#Region "Retrieve Auditions"
        ' From here down, each block repeats the academic-year pattern for another lookup type,
        ' with the same UseMaster flag and the same empty-string argument.
        Dim rslt_audition As ServerLKModelListReplyContext(Of LKAuditionModel) = Await New AuditionProxy(Me.UseMaster, False).AuditionLookupAsync("").ConfigureAwait(False)

        Dim auditionList As New List(Of LKAuditionViewModel)
        If rslt_audition.Success = True Then
            For Each lk As LKAuditionModel In rslt_audition.ModelList
                auditionList.Add(New LKAuditionViewModel With {.LKAuditionModel = lk})
            Next
            Me.AuditionLK = auditionList
        Else
            Me.AuditionLK = New List(Of LKAuditionViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(AvailableAuditionLK))
#End Region

#Region "Retrieve Centres"
        Dim rslt_centre As ServerLKModelListReplyContext(Of LKCentreModel) = Await New CentreProxy(Me.UseMaster, False).CentreLookupAsync("").ConfigureAwait(False)

        Dim centreList As New List(Of LKCentreViewModel)
        If rslt_centre.Success = True Then
            For Each lk As LKCentreModel In rslt_centre.ModelList
                centreList.Add(New LKCentreViewModel With {.LKCentreModel = lk})
            Next
            Me.CentreLK = centreList
        Else
            Me.CentreLK = New List(Of LKCentreViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(AvailableCentreLK))
#End Region

#Region "Retrieve Events"
        ' Failure of one lookup does not stop the others; each block checks only its own reply's
        ' Success.
        Dim rslt_event As ServerLKModelListReplyContext(Of LKEventModel) = Await New EventProxy(Me.UseMaster, False).EventLookupAsync("").ConfigureAwait(False)

        Dim eventList As New List(Of LKEventViewModel)
        If rslt_event.Success = True Then
            For Each lk As LKEventModel In rslt_event.ModelList
                eventList.Add(New LKEventViewModel With {.LKEventModel = lk})
            Next
            Me.EventLK = eventList
        Else
            Me.EventLK = New List(Of LKEventViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(AvailableEventLK))
#End Region

#Region "Retrieve Exam Sessions"
        Dim rslt_exam_session As ServerLKModelListReplyContext(Of LKExamSessionModel) = Await New ExamSessionProxy(Me.UseMaster, False).ExamSessionLookupAsync("").ConfigureAwait(False)

        Dim sessionList As New List(Of LKExamSessionViewModel)
        If rslt_exam_session.Success = True Then
            For Each lk As LKExamSessionModel In rslt_exam_session.ModelList
                sessionList.Add(New LKExamSessionViewModel With {.LKExamSessionModel = lk})
            Next
            Me.ExamSessionLK = sessionList
        Else
            Me.ExamSessionLK = New List(Of LKExamSessionViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(AvailableExamSessionLK))
#End Region

#Region "Retrieve Groups"
        Dim rslt_group As ServerLKModelListReplyContext(Of LKGroupModel) = Await New GroupProxy(Me.UseMaster, False).GroupLookupAsync("").ConfigureAwait(False)

        Dim groupList As New List(Of LKGroupViewModel)
        If rslt_group.Success = True Then
            For Each lk As LKGroupModel In rslt_group.ModelList
                groupList.Add(New LKGroupViewModel With {.LKGroupModel = lk})
            Next
            Me.GroupLK = groupList
        Else
            Me.GroupLK = New List(Of LKGroupViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(AvailableGroupLK))
#End Region

#Region "Retrieve Service Types"
        Dim rslt_service_type As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await New ServiceTypeProxy(Me.UseMaster, False).ServiceTypeLookupAsync("").ConfigureAwait(False)

        Dim serviceList As New List(Of LKServiceTypeViewModel)
        If rslt_service_type.Success = True Then
            For Each lk As LKServiceTypeModel In rslt_service_type.ModelList
                serviceList.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = lk})
            Next
            Me.ServiceTypeLK = serviceList
        Else
            Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(AvailableServiceTypeLK))
#End Region

#Region "Retrieve Studies"
        Dim rslt_study As ServerLKModelListReplyContext(Of LKStudyModel) = Await New StudyProxy(Me.UseMaster, False).StudyLookupAsync("").ConfigureAwait(False)

        Dim studyList As New List(Of LKStudyViewModel)
        If rslt_study.Success = True Then
            For Each lk As LKStudyModel In rslt_study.ModelList
                studyList.Add(New LKStudyViewModel With {.LKStudyModel = lk})
            Next
            Me.StudyLK = studyList
        Else
            Me.StudyLK = New List(Of LKStudyViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(AvailableStudyLK))
#End Region

#Region "Retrieve Teachers"
        Dim rslt_teacher As ServerLKModelListReplyContext(Of LKTeacherModel) = Await New TeacherProxy(Me.UseMaster, False).TeacherLookupAsync("").ConfigureAwait(False)

        Dim teacherList As New List(Of LKTeacherViewModel)
        If rslt_teacher.Success = True Then
            For Each lk As LKTeacherModel In rslt_teacher.ModelList
                teacherList.Add(New LKTeacherViewModel With {.LKTeacherModel = lk})
            Next
            Me.TeacherLK = teacherList
        Else
            Me.TeacherLK = New List(Of LKTeacherViewModel)
        End If
        ' Teachers is the last lookup loaded; after this notification, control leaves the
        ' once-only block.
        Me.RaisePropertyChanged(NameOf(AvailableTeacherLK))
#End Region
        End If

        ' Runs even when the lookups were already loaded, so it must tolerate repeated calls on
        ' the same instance.
        Await LoadLookupsCompletedAsync()

        Return True

    End Function

End Class
