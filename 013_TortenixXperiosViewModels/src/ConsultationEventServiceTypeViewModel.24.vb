' Fills the eight lookup lists used by the consultation event service type view model: audition,
' centre, event, exam session, group, service type, study and teacher. Each list is fetched from
' its own data proxy, one after another, and each server model is wrapped in a matching lookup
' view model. After each list is assigned, change notifications are raised for the two bound
' properties that depend on it. The LookupsLoaded flag is shared state that limits the fetching to
' the first call. Every call, first or later, ends by awaiting LoadLookupsCompletedAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ConsultationEventServiceTypeViewModel

    ''' <summary>
    ''' Always returns True, even when some or all lookups fail, so callers cannot use the result to
    ''' detect a failed load. If a proxy call throws, the lookups after it are not fetched and the
    ''' exception reaches the caller.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If LookupsLoaded = False Then
            ' The flag is set before the first Await, so a later call never fetches again, even if
            ' this pass fails part way or throws. Such a call goes straight to
            ' LoadLookupsCompletedAsync, possibly before these lists are assigned.
            Me.LookupsLoaded = True

            ' Each proxy is built with UseMaster and False and asked with an empty string. Because
            ' of ConfigureAwait(False), the code after each Await may run on a thread-pool thread,
            ' and that includes the property setters and change notifications.
            Dim auditionListReply As ServerLKModelListReplyContext(Of LKAuditionModel) = Await (New AuditionProxy(Me.UseMaster, False)).AuditionLookupAsync("").ConfigureAwait(False)
            Dim auditionModelList As List(Of LKAuditionViewModel) = New List(Of LKAuditionViewModel)
            ' On success, every server model becomes one wrapper in server order; for example, a
            ' reply holding 3 models gives a list of 3. On failure, the property gets an empty
            ' list rather than Nothing, so bound code always sees a list.
            If auditionListReply.Success = True Then
                For Each model In auditionListReply.ModelList
                    auditionModelList.Add(New LKAuditionViewModel With {.LKAuditionModel = model})
                Next
                Me.AuditionLK = auditionModelList
            Else
                Me.AuditionLK = New List(Of LKAuditionViewModel)
            End If
            ' The names are passed as strings, so renaming a property without updating them
            ' silently stops these notifications.
            RaisePropertyChanged("AvailableAuditionLK")
            RaisePropertyChanged("Audition_DisplayName")

            'Centre
            Dim centreListReply As ServerLKModelListReplyContext(Of LKCentreModel) = Await (New CentreProxy(Me.UseMaster, False)).CentreLookupAsync("").ConfigureAwait(False)
            Dim centreModelList As List(Of LKCentreViewModel) = New List(Of LKCentreViewModel)
            If centreListReply.Success = True Then
                For Each model In centreListReply.ModelList
                    centreModelList.Add(New LKCentreViewModel With {.LKCentreModel = model})
                Next
                Me.CentreLK = centreModelList
            Else
                Me.CentreLK = New List(Of LKCentreViewModel)
            End If
            RaisePropertyChanged("AvailableCentreLK")
            RaisePropertyChanged("CentreID_DisplayName")

            'Event
            Dim eventListReply As ServerLKModelListReplyContext(Of LKEventModel) = Await (New EventProxy(Me.UseMaster, False)).EventLookupAsync("").ConfigureAwait(False)
            Dim eventModelList As List(Of LKEventViewModel) = New List(Of LKEventViewModel)
            If eventListReply.Success = True Then
                For Each model In eventListReply.ModelList
                    eventModelList.Add(New LKEventViewModel With {.LKEventModel = model})
                Next
                Me.EventLK = eventModelList
            Else
                Me.EventLK = New List(Of LKEventViewModel)
            End If
            RaisePropertyChanged("AvailableEventLK")
            RaisePropertyChanged("EventID_DisplayName")

            'ExamSession
            Dim examSessionListReply As ServerLKModelListReplyContext(Of LKExamSessionModel) = Await (New ExamSessionProxy(Me.UseMaster, False)).ExamSessionLookupAsync("").ConfigureAwait(False)
            Dim examSessionModelList As List(Of LKExamSessionViewModel) = New List(Of LKExamSessionViewModel)
            If examSessionListReply.Success = True Then
                For Each model In examSessionListReply.ModelList
                    examSessionModelList.Add(New LKExamSessionViewModel With {.LKExamSessionModel = model})
                Next
                Me.ExamSessionLK = examSessionModelList
            Else
                Me.ExamSessionLK = New List(Of LKExamSessionViewModel)
            End If
            RaisePropertyChanged("AvailableExamSessionLK")
            RaisePropertyChanged("ExamSession_DisplayName")

            'Group
            Dim groupListReply As ServerLKModelListReplyContext(Of LKGroupModel) = Await (New GroupProxy(Me.UseMaster, False)).GroupLookupAsync("").ConfigureAwait(False)
            Dim groupModelList As List(Of LKGroupViewModel) = New List(Of LKGroupViewModel)
            If groupListReply.Success = True Then
                For Each model In groupListReply.ModelList
                    groupModelList.Add(New LKGroupViewModel With {.LKGroupModel = model})
                Next
                Me.GroupLK = groupModelList
            Else
                Me.GroupLK = New List(Of LKGroupViewModel)
            End If
            RaisePropertyChanged("AvailableGroupLK")
            RaisePropertyChanged("GroupID_DisplayName")

            'ServiceType
            Dim serviceTypeListReply As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await (New ServiceTypeProxy(Me.UseMaster, False)).ServiceTypeLookupAsync("").ConfigureAwait(False)
            Dim serviceTypeModelList As List(Of LKServiceTypeViewModel) = New List(Of LKServiceTypeViewModel)
            If serviceTypeListReply.Success = True Then
                For Each model In serviceTypeListReply.ModelList
                    serviceTypeModelList.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = model})
                Next
                Me.ServiceTypeLK = serviceTypeModelList
            Else
                Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
            End If
            RaisePropertyChanged("AvailableServiceTypeLK")
            RaisePropertyChanged("ServiceType_DisplayName")

            'Study
            Dim studyListReply As ServerLKModelListReplyContext(Of LKStudyModel) = Await (New StudyProxy(Me.UseMaster, False)).StudyLookupAsync("").ConfigureAwait(False)
            Dim studyModelList As List(Of LKStudyViewModel) = New List(Of LKStudyViewModel)
            If studyListReply.Success = True Then
                For Each model In studyListReply.ModelList
                    studyModelList.Add(New LKStudyViewModel With {.LKStudyModel = model})
                Next
                Me.StudyLK = studyModelList
            Else
                Me.StudyLK = New List(Of LKStudyViewModel)
            End If
            RaisePropertyChanged("AvailableStudyLK")
            RaisePropertyChanged("Study_DisplayName")

            'Teacher
            Dim teacherListReply As ServerLKModelListReplyContext(Of LKTeacherModel) = Await (New TeacherProxy(Me.UseMaster, False)).TeacherLookupAsync("").ConfigureAwait(False)
            Dim teacherModelList As List(Of LKTeacherViewModel) = New List(Of LKTeacherViewModel)
            If teacherListReply.Success = True Then
                For Each model In teacherListReply.ModelList
                    teacherModelList.Add(New LKTeacherViewModel With {.LKTeacherModel = model})
                Next
                Me.TeacherLK = teacherModelList
            Else
                Me.TeacherLK = New List(Of LKTeacherViewModel)
            End If
            RaisePropertyChanged("AvailableTeacherLK")
            RaisePropertyChanged("TeacherID_DisplayName")
        End If

        ' Runs on every call, including repeat calls where nothing was fetched.
        Await Me.LoadLookupsCompletedAsync()
        Return True
    End Function

End Class
