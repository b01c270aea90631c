' Fills the eight lookup lists that a collection of ConsultationEventServiceType view models binds
' to: audition, centre, event, exam session, group, service type, study and teacher. Each list
' comes from its own data proxy, and the calls run one after another. Every returned model is
' wrapped in its matching LK view model. The shared LookupsLoaded flag makes any later call return
' at once, and a dependency view model sets that flag without loading anything. When the current
' item changes, the toolbar is asked to refresh before the change is passed on to the base class.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client

Partial Public Class ConsultationEventServiceTypeViewModelCollection


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Once the flag is set, the proxies are never called again for this instance, so lists
        ' reloaded on the server are not picked up unless LookupsLoaded is cleared elsewhere.
        If Me.LookupsLoaded = True Then Return True
        ' A dependency view model gets marked as loaded with its LK lists left untouched.
        If Me.IsDependancyViewModel = True Then
            Me.LookupsLoaded = True
            Return True
        End If
        ' Every proxy in this method is built with this collection's UseMaster setting, so all
        ' eight lookups read from the same source.
        Dim audition_proxy As New DataProxy.AuditionProxy(Me.UseMaster, False)
        ' Each lookup is awaited before the next one starts. If any call throws, the exception
        ' leaves the method before the flag is set at the end, and the next call starts again from
        ' this first lookup.
        Dim auditionResult As ServerLKModelListReplyContext(Of LKAuditionModel) = Await audition_proxy.AuditionLookupAsync("")
        Dim auditionModels As List(Of LKAuditionViewModel) = New List(Of LKAuditionViewModel)
        Dim auditionModel As LKAuditionModel
        ' A failed reply does not stop the method. That lookup gets an empty list and the other
        ' lookups still load. For example, three models on success give AuditionLK three view
        ' models, while Success = False gives AuditionLK zero entries.
        If auditionResult.Success = True Then
            For Each auditionModel In auditionResult.ModelList
                ' Each server model becomes the LKAuditionModel of a new view model, and the
                ' reply's order is kept.
                auditionModels.Add(New LKAuditionViewModel() With {.LKAuditionModel = auditionModel})
            Next
            Me.AuditionLK = auditionModels
        Else
            ' Assigning an empty list rather than leaving the old value means bound controls see
            ' an empty list and not a missing or stale one.
            Me.AuditionLK = New List(Of LKAuditionViewModel)
        End If
        ' These two notifications go out only after the new list is assigned, so handlers read the
        ' new list. The names are string literals and must match the property names exactly, or
        ' bound views will not refresh.
        Me.RaisePropertyChanged("AvailableAuditionLK")
        Me.RaisePropertyChanged("Audition_DisplayName")
        'Populate the LookupCollection
        Dim centre_proxy As New DataProxy.CentreProxy(Me.UseMaster, False)
        ' The centre, event, exam session, group, service type, study and teacher blocks below
        ' repeat the audition pattern: query, wrap on success, empty list on failure, then two
        ' notifications.
        Dim centreResult As ServerLKModelListReplyContext(Of LKCentreModel) = Await centre_proxy.CentreLookupAsync("")
        Dim centreModels As List(Of LKCentreViewModel) = New List(Of LKCentreViewModel)
        Dim centreModel As LKCentreModel
        If centreResult.Success = True Then
            For Each centreModel In centreResult.ModelList
                centreModels.Add(New LKCentreViewModel() With {.LKCentreModel = centreModel})
            Next
            Me.CentreLK = centreModels
        Else
            Me.CentreLK = New List(Of LKCentreViewModel)
        End If
        Me.RaisePropertyChanged("AvailableCentreLK")
        Me.RaisePropertyChanged("CentreID_DisplayName")
        'Populate the LookupCollection
        Dim event_proxy As New DataProxy.EventProxy(Me.UseMaster, False)
        Dim eventResult As ServerLKModelListReplyContext(Of LKEventModel) = Await event_proxy.EventLookupAsync("")
        Dim eventModels As List(Of LKEventViewModel) = New List(Of LKEventViewModel)
        Dim eventModel As LKEventModel
        If eventResult.Success = True Then
            For Each eventModel In eventResult.ModelList
                eventModels.Add(New LKEventViewModel() With {.LKEventModel = eventModel})
            Next
            Me.EventLK = eventModels
        Else
            Me.EventLK = New List(Of LKEventViewModel)
        End If
        Me.RaisePropertyChanged("AvailableEventLK")
        Me.RaisePropertyChanged("EventID_DisplayName")
        'Populate the LookupCollection
        Dim examsession_proxy As New DataProxy.ExamSessionProxy(Me.UseMaster, False)
        ' Exam session uses the ExamSession_DisplayName notification without an ID suffix, like
        ' audition, study and service type, while centre, event, group and teacher use the ID
        ' form.
        Dim examsessionResult As ServerLKModelListReplyContext(Of LKExamSessionModel) = Await examsession_proxy.ExamSessionLookupAsync("")
        Dim examsessionModels As List(Of LKExamSessionViewModel) = New List(Of LKExamSessionViewModel)
        Dim examsessionModel As LKExamSessionModel
        If examsessionResult.Success = True Then
            For Each examsessionModel In examsessionResult.ModelList
                examsessionModels.Add(New LKExamSessionViewModel() With {.LKExamSessionModel = examsessionModel})
            Next
            Me.ExamSessionLK = examsessionModels
        Else
            Me.ExamSessionLK = New List(Of LKExamSessionViewModel)
        End If
        Me.RaisePropertyChanged("AvailableExamSessionLK")
        Me.RaisePropertyChanged("ExamSession_DisplayName")
        'Populate the LookupCollection
        Dim group_proxy As New DataProxy.GroupProxy(Me.UseMaster, False)
        Dim groupResult As ServerLKModelListReplyContext(Of LKGroupModel) = Await group_proxy.GroupLookupAsync("")
        Dim groupModels As List(Of LKGroupViewModel) = New List(Of LKGroupViewModel)
        Dim groupModel As LKGroupModel
        If groupResult.Success = True Then
            For Each groupModel In groupResult.ModelList
                groupModels.Add(New LKGroupViewModel() With {.LKGroupModel = groupModel})
            Next
            Me.GroupLK = groupModels
        Else
            Me.GroupLK = New List(Of LKGroupViewModel)
        End If
        Me.RaisePropertyChanged("AvailableGroupLK")
        Me.RaisePropertyChanged("GroupID_DisplayName")
        'Populate the LookupCollection
        Dim servicetype_proxy As New DataProxy.ServiceTypeProxy(Me.UseMaster, False)
        Dim servicetypeResult As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await servicetype_proxy.ServiceTypeLookupAsync("")
        Dim servicetypeModels As List(Of LKServiceTypeViewModel) = New List(Of LKServiceTypeViewModel)
        Dim servicetypeModel As LKServiceTypeModel
        If servicetypeResult.Success = True Then
            For Each servicetypeModel In servicetypeResult.ModelList
                servicetypeModels.Add(New LKServiceTypeViewModel() With {.LKServiceTypeModel = servicetypeModel})
            Next
            Me.ServiceTypeLK = servicetypeModels
        Else
            Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
        End If
        Me.RaisePropertyChanged("AvailableServiceTypeLK")
        Me.RaisePropertyChanged("ServiceType_DisplayName")
        'Populate the LookupCollection
        Dim study_proxy As New DataProxy.StudyProxy(Me.UseMaster, False)
        Dim studyResult As ServerLKModelListReplyContext(Of LKStudyModel) = Await study_proxy.StudyLookupAsync("")
        Dim studyModels As List(Of LKStudyViewModel) = New List(Of LKStudyViewModel)
        Dim studyModel As LKStudyModel
        If studyResult.Success = True Then
            For Each studyModel In studyResult.ModelList
                studyModels.Add(New LKStudyViewModel() With {.LKStudyModel = studyModel})
            Next
            Me.StudyLK = studyModels
        Else
            Me.StudyLK = New List(Of LKStudyViewModel)
        End If
        Me.RaisePropertyChanged("AvailableStudyLK")
        Me.RaisePropertyChanged("Study_DisplayName")
        'Populate the LookupCollection
        Dim teacher_proxy As New DataProxy.TeacherProxy(Me.UseMaster, False)
        Dim teacherResult As ServerLKModelListReplyContext(Of LKTeacherModel) = Await teacher_proxy.TeacherLookupAsync("")
        Dim teacherModels As List(Of LKTeacherViewModel) = New List(Of LKTeacherViewModel)
        Dim teacherModel As LKTeacherModel
        If teacherResult.Success = True Then
            For Each teacherModel In teacherResult.ModelList
                teacherModels.Add(New LKTeacherViewModel() With {.LKTeacherModel = teacherModel})
            Next
            Me.TeacherLK = teacherModels
        Else
            Me.TeacherLK = New List(Of LKTeacherViewModel)
        End If
        Me.RaisePropertyChanged("AvailableTeacherLK")
        Me.RaisePropertyChanged("TeacherID_DisplayName")
        ' The flag is set only after all eight lists are assigned, so a call that is still running
        ' or that threw leaves lookups marked as not loaded.
        Me.LookupsLoaded = True
        ' Every path through this method returns True, so callers cannot learn from the result
        ' whether any lookup failed. A failure shows only as an empty list.
        Return True
    End Function

    ''' <summary>
    ''' The value has currently chnaged
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As ConsultationEventServiceTypeViewModel) As Task(Of Boolean)
        'Make sure the side toolbars buttons are turned on
        Me.ToolbarCoordinator.RefreshToolbarOnce()
        ' The toolbar refresh is requested before the change is handed on, and the result of
        ' the base CurrentListViewModelChangedAsync is returned as it is.
        Return Await MyBase.CurrentListViewModelChangedAsync(Value)
    End Function

End Class
