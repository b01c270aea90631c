' Builds the diary-session lists that views bind to for the selected activity plan year, along
' with bindable flags, totals, column label text and a server lookup that loads sessions for a
' term. The venue and teacher lists filter VmFilteredList or VmList by plan year and by owning
' venue or teacher contact category, and they add the selected term when the plan is linked to
' terms. Both lists are ordered by SessionNo and then MakeUp. Setting CurrentAcademicTerm notifies
' both lists and moves CurrentVenueListViewModel to the first venue session. The teacher and pupil
' child lists are then read from that session.
Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.BaseVLEEnums
Imports Tortenix.Xperios.Models.XperiosEnums
Imports Tortenix.Xperios.VLEProxy

Partial Public Class DiaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of DiaryViewModel)

    ''' <summary>
    ''' Returns Nothing rather than an empty sequence when no plan year, term summary or venue is
    ''' chosen, so callers must test for Nothing. The query is only built here, and its filters read
    ''' the selected plan year each time it is enumerated.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYearVenueDiaryList() As IEnumerable(Of DiaryViewModel)
        Get
            ' A selected term summary is required even when the plan is not linked to terms and
            ' the term is never used in the filter.
            If SelectedActivityPlanYearViewModel Is Nothing OrElse SelectedActivityPlanYearViewModel.SelectedDiaryTermSummaryViewModel Is Nothing Then Return Nothing

            If SelectedActivityPlanYearViewModel.SelectedDiaryTermSummaryViewModel Is Nothing Then Return Nothing
            ' Sessions are matched on Owner against the plan's venue, so the list needs a venue.
            If Not SelectedActivityPlanYearViewModel.ActivityPlanViewModel.VenueID.HasValue Then Return Nothing

            'Ensure only sessions owned by the plan venue are shown in this view
            'Also ensure that sessions owned by the venue are not shown in another plan as there could be same venue linked to multiple plans

            If SelectedActivityPlanYearViewModel.ActivityPlanViewModel.LinkedToTerms = False Then
                ' When the plan is not linked to terms, every session in the plan year that the
                ' venue owns is returned, whatever its term.
                Return From x In VmFilteredList
                       Where x.ActivityPlanYear = SelectedActivityPlanYearViewModel.ActivityPlanYear _
                              AndAlso x.Owner = SelectedActivityPlanYearViewModel.ActivityPlanViewModel.VenueID
                       Order By x.SessionNo, x.MakeUp
            Else
                ' When the plan is linked to terms, only sessions in the selected term summary's
                ' AcademicYearTerm are kept. Sessions sharing a SessionNo are then ordered by
                ' MakeUp.
                Return From x In VmFilteredList
                        Where x.ActivityPlanYear = SelectedActivityPlanYearViewModel.ActivityPlanYear _
                               AndAlso x.Owner = SelectedActivityPlanYearViewModel.ActivityPlanViewModel.VenueID _
                               AndAlso (SelectedActivityPlanYearViewModel.SelectedDiaryTermSummaryViewModel IsNot Nothing _
                               AndAlso x.AcademicYearTerm = SelectedActivityPlanYearViewModel.SelectedDiaryTermSummaryViewModel?.AcademicYearTerm)
                        Order By x.SessionNo, x.MakeUp
            End If

        End Get
    End Property
    ''' <summary>
    ''' Teacher sessions for the plan year, identified by ContactCategory Teacher rather than by
    ''' owner venue. Like the venue list, it returns Nothing until a plan year and term summary are
    ''' selected.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYearTeacherDiaryList() As IEnumerable(Of DiaryViewModel)
        Get
            If SelectedActivityPlanYearViewModel Is Nothing Then Return Nothing
            If SelectedActivityPlanYearViewModel.SelectedDiaryTermSummaryViewModel Is Nothing Then Return Nothing

            ' The linked-to-terms case reads VmList and not VmFilteredList, so whatever filtering
            ' VmFilteredList applies does not affect it. It then narrows the result to the
            ' selected term.
            If SelectedActivityPlanYearViewModel.ActivityPlanViewModel.LinkedToTerms = True Then
                Return From x In VmList
                   Where x.ActivityPlanYear = SelectedActivityPlanYearViewModel.ActivityPlanYear _
                          AndAlso x.ContactCategory = XperiosEnums.ContactCategoryEnum.Teacher _
                          AndAlso x.AcademicYearTerm = SelectedActivityPlanYearViewModel.SelectedDiaryTermSummaryViewModel.AcademicYearTerm
                   Order By x.SessionNo, x.MakeUp
            Else
                ' The unlinked case returns teacher sessions from every term in the plan year.
                Return From x In VmFilteredList
                      Where x.ActivityPlanYear = SelectedActivityPlanYearViewModel.ActivityPlanYear _
                             AndAlso x.ContactCategory = XperiosEnums.ContactCategoryEnum.Teacher
                      Order By x.SessionNo, x.MakeUp
            End If

        End Get
    End Property
    ''' <summary>
    ''' Gives the teacher children of the current venue session that the CurrentAcademicTerm setter
    ''' picked. It is Nothing when no session is current.
    ''' </summary>
    Public ReadOnly Property CurrentVenueDiary_TeacherDiaryList() As IEnumerable(Of DiaryViewModel)
        Get
            If SelectedActivityPlanYearViewModel Is Nothing OrElse CurrentVenueListViewModel Is Nothing Then Return Nothing
            Return CurrentVenueListViewModel.AvailableChildTeacherDiaryViewModelList
        End Get
    End Property
    ''' <summary>
    ''' Same as the teacher child list, but returns the current venue session's pupil children.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYearPupilDiaryList() As IEnumerable(Of DiaryViewModel)
        Get
            If SelectedActivityPlanYearViewModel Is Nothing OrElse CurrentVenueListViewModel Is Nothing Then Return Nothing
            Return CurrentVenueListViewModel.AvailableChildPupilDiaryViewModelList
        End Get
    End Property
    Public ReadOnly Property PupilFilteredDiaryList() As IEnumerable(Of DiaryViewModel)
        Get
            ' Ignores the plan-year selection and returns every pupil session by start time.
            ' Entries with no ItemModel are kept, and those whose model is DeletedInStore are
            ' dropped.
            Return From x In VmList
                   Where x.DiaryType = DiaryViewModel.DiaryTypeEnum.Pupil _
                          AndAlso If(x.ItemModel Is Nothing, True, x.ItemModel.ObjectState <> DataEnums.ObjectStateEnum.DeletedInStore)
                   Order By x.StartDateTime
        End Get
    End Property

    Public Property DiaryItemsLoaded() As Boolean
        Get
            Return m_DiaryItemsLoaded
        End Get
        Set(value As Boolean)
            ' ChangePropertyValue returns True only when the stored value changed, so
            ' PropertyChanged fires only on a real change.
            If ChangePropertyValue(m_DiaryItemsLoaded, value) Then RaisePropertyChanged("DiaryItemsLoaded")
        End Set
    End Property

    Public Property DisplayDiaryView() As Boolean
        Get
            Return m_DisplayDiaryView
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DisplayDiaryView, value) Then RaisePropertyChanged("DisplayDiaryView")
        End Set
    End Property

    ''' <summary>
    ''' The selected term used to refresh the plan-year lists and to move the current venue session.
    ''' </summary>
    Public Property CurrentAcademicTerm As System.Nullable(Of Guid)
        Get
            Return m_CurrentAcademicTerm
        End Get
        Set(value As System.Nullable(Of Guid))
            If ChangePropertyValue(m_CurrentAcademicTerm, value) Then
                RaisePropertyChanged("CurrentAcademicTerm")
                ' The lists are computed properties, so bound views re-read them only when
                ' notified.
                RaisePropertyChanged("ActivityPlanYearVenueDiaryList")
                RaisePropertyChanged("ActivityPlanYearTeacherDiaryList")
            End If

            ' This runs on every set, even when the value is unchanged, so the current session
            ' is always reset to the first venue session in the list. If the list is
            ' Nothing or empty, the current session becomes Nothing.
            Me.CurrentVenueListViewModel = ActivityPlanYearVenueDiaryList?.FirstOrDefault

        End Set
    End Property

    Public Property EditDiaryInfoViewModel() As EditDiaryInfoViewModel
        Get
            Return m_EditDiaryInfoViewModel
        End Get
        Set(value As EditDiaryInfoViewModel)
            If ChangePropertyValue(m_EditDiaryInfoViewModel, value) Then RaisePropertyChanged("EditDiaryInfoViewModel")
        End Set
    End Property

    Public Property TotalRequired() As Integer
        Get
            Return m_TotalRequired
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_TotalRequired, value) Then RaisePropertyChanged("TotalRequired")
        End Set
    End Property

    Public Property TotalEquiv() As Integer
        Get
            Return m_TotalEquiv
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_TotalEquiv, value) Then RaisePropertyChanged("TotalEquiv")
        End Set
    End Property

    ''' <summary>
    ''' Read straight from the current configuration each time, and no change notification is raised
    ''' for it here.
    ''' </summary>
    Public ReadOnly Property TravelAllowance_Visible As Boolean
        Get
            Return XperiosViewModel.CurrentConfiguration.UseTeacherTravelAllowance
        End Get
    End Property
    Public ReadOnly Property BreakAllowance_Visible As Boolean
        Get
            Return XperiosViewModel.CurrentConfiguration.UseTeacherBreakAllowance
        End Get
    End Property

    ''' <summary>
    ''' The column label properties return their backing fields unchanged and raise no
    ''' notifications.
    ''' </summary>
    Public ReadOnly Property ParentSessionNo_ColLabel As String
        Get
            Return _ParentSessionNo_ColLabel
        End Get
    End Property
    Public ReadOnly Property DayOfWeek_ColLabel As String
        Get
            Return _DayOfWeek_ColLabel
        End Get
    End Property
    Public ReadOnly Property PupilDuration_ColLabel As String
        Get
            Return _PupilDuration_ColLabel
        End Get
    End Property
    Public ReadOnly Property PupilTime_ColLabel As String
        Get
            Return _PupilTime_ColLabel
        End Get
    End Property
    Public ReadOnly Property StartTime_ColLabel As String
        Get
            Return _StartTime_ColLabel
        End Get
    End Property
    Public ReadOnly Property EndTime_ColLabel As String
        Get
            Return _EndTime_ColLabel
        End Get
    End Property
    Public ReadOnly Property TeacherNames_ColLabel As String
        Get
            Return _TeacherNames_ColLabel
        End Get
    End Property
    Public ReadOnly Property Pupil_ColLabel As String
        Get
            Return _Pupil_ColLabel
        End Get
    End Property
    Public ReadOnly Property SubjectDsc_ColLabel As String
        Get
            Return _SubjectDsc_ColLabel
        End Get
    End Property

    Public ReadOnly Property Teacher_ColLabel As String
        Get
            Return _Teacher_ColLabel
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_ColLabel As String
        Get
            Return _ActivityPlanType_ColLabel
        End Get
    End Property
    Public ReadOnly Property ContactTimeEquiv_ColLabel As String
        Get
            Return _ContactTimeEquiv_ColLabel
        End Get
    End Property

    Public Async Function GetLookupByAcademicYearTermAsync(AcademicYearTerm As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the server call, so a failed reply leaves it empty. Passing
        ' False keeps the existing items and merges new sessions into them.
        If ClearList Then VmList.Clear()

        ' Using disposes the proxy on every return path, including the early failure return.
        Using _proxy As New DiaryProxy(UseMaster, False)
            Dim _reply = Await _proxy.DiaryLookupByAcademicYearTermAsync(AcademicYearTerm)
            ' On failure the server reply is converted and returned, and no view models are built.
            If Not _reply.Success Then Return _reply.ToServerReplyContext()

            For Each _diaryModel In _reply.ModelList
                ' In merge mode, a model whose ID already appears in VmList is skipped. For
                ' example, if VmList holds session A and the reply has A and B, only B is loaded.
                If Not ClearList AndAlso VmList.Any(Function(x) x.ID = _diaryModel.ID) Then Continue For
                ' Each returned model is wrapped in an LKDiaryViewModel, and its DiaryViewModel is
                ' initialised one at a time, each awaited before the next.
                Await New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel() With {.LKDiaryModel = _diaryModel}, False).InitialiseDataloadAsync()
            Next
        End Using

        ' A freshly created reply context is returned only after every model has been processed.
        Return New ServerReplyContext()
    End Function

End Class
