Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

' The schedule members that DiariseEntryChangedAsync (ActivityPlanYearViewModel.14) calls: a change
' made on one entry of this plan year is diarised onto the entries that follow it, over the
' schedule's diary (ActivityPlanViewModelCollection.DiaryViewModelCollection).
Partial Public Class ActivityPlanYearViewModel

    Private ReadOnly m_ProjectedDiaryCache As New Dictionary(Of Guid, Date)

    ''' <summary>
    ''' Set where the venue's own timetable fixes this plan year's session times, so the venue
    ''' template is not rebuilt for it.
    ''' </summary>
    Public Property DefaultVenueControlsSchedule As Boolean

    ''' <summary>
    ''' The models of the venue sessions the following sessions are diarised from
    ''' (GetVenueScheduleTemplateViewModels fills it when Nothing).
    ''' </summary>
    Public Property ScheduleTemplateModelList As List(Of DiaryModel)

    ''' <summary>
    ''' The plan year's schedule.
    ''' </summary>
    Public ReadOnly Property Schedule As New ScheduleViewModel

    ''' <summary>
    ''' The teachers' non-working time of this plan year's entries (LoadTeacherNonWorkingTimeModelList).
    ''' </summary>
    Public Property TeacherNonWorkingTimeModelList As List(Of NonWorkingTimeModel)

    ''' <summary>
    ''' The pupil of the entry picked on the schedule; Nothing for a venue's or teacher's entry.
    ''' </summary>
    Public ReadOnly Property Pupil As SchedulePupil
        Get
            Return ActivityPlanViewModelCollection.SelectedActivity?.Pupil
        End Get
    End Property

    ''' <summary>
    ''' This plan year's entries in the schedule's diary.
    ''' </summary>
    Private Function YearDiaryViewModels() As List(Of DiaryViewModel)
        Return ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList.Where(Function(x) Nullable.Equals(x.ActivityPlanYear, CType(ActivityPlanYear, Guid?))).ToList
    End Function

    ''' <summary>
    ''' The activity's own sessions of this plan year as the diary holds them now: its venue's
    ''' entries, or the organisation's where the plan has no venue.
    ''' </summary>
    Public ReadOnly Property ActivityDiaryViewModel As ActivityDiaryViewModel
        Get
            Return GetActivityDiaries()
        End Get
    End Property

    Public Function GetActivityDiaries() As ActivityDiaryViewModel
        Dim VenueID = ActivityPlanViewModel.VenueID
        Return New ActivityDiaryViewModel(Me, YearDiaryViewModels.Where(Function(x) If(VenueID Is Nothing, Nullable.Equals(x.ContactCategory, 32), Nullable.Equals(CType(x.Owner, Guid?), VenueID))).ToList)
    End Function

    ''' <summary>
    ''' A pupil's entries of this plan year (their tuition place's); the activity's own sessions
    ''' for no pupil.
    ''' </summary>
    Public ReadOnly Property PupilDiaryViewModelDictionary(Pupil As SchedulePupil) As ActivityDiaryViewModel
        Get
            If Pupil Is Nothing Then Return ActivityDiaryViewModel
            Return New ActivityDiaryViewModel(Me, YearDiaryViewModels.Where(Function(x) Nullable.Equals(x.TuitionApplicant, CType(Pupil.EntityGuid, Guid?))).ToList)
        End Get
    End Property

    ''' <summary>
    ''' The venue's sessions of this plan year in session order; fills ScheduleTemplateModelList
    ''' from them when it is Nothing.
    ''' </summary>
    Public Function GetVenueScheduleTemplateViewModels() As List(Of DiaryViewModel)
        If ScheduleTemplateModelList Is Nothing Then ScheduleTemplateModelList = ActivityDiaryViewModel.DiaryModelList
        Return ActivityDiaryViewModel.DiaryViewModelList
    End Function

    ''' <summary>
    ''' Reads the non-working time of the teachers on this plan year's entries from the schedule
    ''' owner's list, once (while TeacherNonWorkingTimeModelList is Nothing).
    ''' </summary>
    Public Sub LoadTeacherNonWorkingTimeModelList(ActivityPlanYear As Guid)
        If TeacherNonWorkingTimeModelList IsNot Nothing Then Return
        Dim Teachers = ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList.Where(Function(x) Nullable.Equals(x.ActivityPlanYear, CType(ActivityPlanYear, Guid?)) AndAlso x.TeacherID IsNot Nothing).Select(Function(x) x.TeacherID.Value).Distinct.ToList
        TeacherNonWorkingTimeModelList = NonWorkingTimeViewModelCollection.ToModelList(ActivityPlanViewModelCollection.NonWorkingTimeViewModelCollection.VmList.Where(Function(x) x.Archive = False AndAlso x.ContactID IsNot Nothing AndAlso Teachers.Contains(x.ContactID.Value)))
    End Sub

    ''' <summary>
    ''' Reads the plan year's diary, then removes (marks deleted, to go with the next save) its
    ''' entries that start after the plan's end date.
    ''' </summary>
    Public Async Function PurgeDiaryItemsAsync() As Threading.Tasks.Task(Of ServerReplyContext)
        Dim ReplyContext = Await LoadDiaryAsync()
        If ReplyContext.Success = False Then Return ReplyContext
        Dim EndDate = ActivityPlanViewModel.EndDate
        If EndDate IsNot Nothing Then
            For Each Entry In YearDiaryViewModels.Where(Function(x) x.StartDateTime IsNot Nothing AndAlso x.StartDateTime.Value.Date > EndDate.Value.Date AndAlso x.ItemModel IsNot Nothing)
                Entry.ItemModel.MarkAsDeleted()
            Next
        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Empties the projected starts taken by SetProjectedDiaryCache.
    ''' </summary>
    Public Sub ResetScheduleCache()
        m_ProjectedDiaryCache.Clear()
    End Sub

    ''' <summary>
    ''' Takes the projected start of each of the pupil's entries (the activity's own sessions for
    ''' no pupil), which RecreateDiaryEntries moves them on from.
    ''' </summary>
    Public Sub SetProjectedDiaryCache(Pupil As SchedulePupil)
        For Each Entry In PupilDiaryViewModelDictionary(Pupil).DiaryViewModelList
            m_ProjectedDiaryCache(Entry.DiaryID) = Entry.ProjStart
        Next
    End Sub

    ''' <summary>
    ''' Reads the plan year's diary and takes the projected starts of the pupil's entries from the
    ''' year's first term on. This program keeps one timetable a plan year, so PreferAlternateTimeTable
    ''' picks no other.
    ''' </summary>
    Public Async Function GetPupilScheduleAppliesAfterYearStartAsync(Pupil As SchedulePupil, PreferAlternateTimeTable As Boolean) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim ReplyContext = Await LoadDiaryAsync()
        If ReplyContext.Success = False Then Return ReplyContext
        Dim YearStart = If(LKAcademicYearTerm1ViewModel?.FromDate, Date.MinValue)
        For Each Entry In PupilDiaryViewModelDictionary(Pupil).DiaryViewModelList.Where(Function(x) x.ProjStart >= YearStart)
            m_ProjectedDiaryCache(Entry.DiaryID) = Entry.ProjStart
        Next
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Diarises the schedule stored for this plan year and pupil (ActivityInstanceScheduleLookupList)
    ''' onto the plan year's entries that follow it (all of them in EditRecurrenceMode; only where
    ''' ApplyChangeToAllFollowing is set otherwise), make-ups aside, from FromDateTime's day up to
    ''' EndBoundDateTime: each moves from its projected start by the amount the stored entry was
    ''' moved, and takes its duration and room. With KeepOutOfNonWorkingTime an entry whose new
    ''' start falls in any of the given non-working times, or its teachers', keeps its start.
    ''' </summary>
    Public Async Function RecreateDiaryEntries(EditRecurrenceMode As Boolean, Optional FromDateTime As Date? = Nothing, Optional KeepOutOfNonWorkingTime As Boolean = True,
                                               Optional ActivityNonWorkingTimeDateList As NonWorkingTimeModel() = Nothing, Optional VenueNonWorkingTimeDateList As NonWorkingTimeModel() = Nothing,
                                               Optional EndBoundDateTime As Date? = Nothing, Optional VenueSubNonWorkingTimeDateList As NonWorkingTimeModel() = Nothing) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim ReplyContext = Await LoadDiaryAsync()
        If ReplyContext.Success = False Then Return ReplyContext

        Dim Template = ActivityPlanViewModelCollection.ActivityInstanceScheduleLookupList.GetActivityInstanceSchedule(Pupil?.EntityGuid, ActivityPlanYear)
        If Template Is Nothing OrElse (EditRecurrenceMode = False AndAlso ActivityPlanViewModelCollection.ApplyChangeToAllFollowing = False) Then Return New ServerReplyContext

        Dim Shift As TimeSpan = TimeSpan.Zero
        If Template.StartDateTime IsNot Nothing AndAlso Template.OrgStartDateTime IsNot Nothing Then Shift = Template.StartDateTime.Value - Template.OrgStartDateTime.Value
        Dim NonWorkingTime = {ActivityNonWorkingTimeDateList, VenueNonWorkingTimeDateList, VenueSubNonWorkingTimeDateList, TeacherNonWorkingTimeModelList?.ToArray}.
            Where(Function(x) x IsNot Nothing).SelectMany(Function(x) x).ToList

        For Each FollowingDiaryViewModel In YearDiaryViewModels.Where(Function(x) x.MakeUp = False AndAlso x.DiaryID <> Template.DiaryID AndAlso (EditRecurrenceMode OrElse x.SessionNo >= Template.SessionNo)).ToList
            Await FollowingDiaryViewModel.EnsureItemLoadedAsync()
            If FollowingDiaryViewModel.StartDateTime IsNot Nothing Then
                Dim Projected As Date = FollowingDiaryViewModel.StartDateTime.Value
                m_ProjectedDiaryCache.TryGetValue(FollowingDiaryViewModel.DiaryID, Projected)
                If FromDateTime IsNot Nothing AndAlso Projected.Date < FromDateTime.Value.Date AndAlso EditRecurrenceMode = False Then Continue For
                If EndBoundDateTime IsNot Nothing AndAlso Projected.Date > EndBoundDateTime.Value.Date Then Continue For
                Dim NewStart = Projected + Shift
                If Not (KeepOutOfNonWorkingTime AndAlso NonWorkingTime.Any(Function(x) NewStart >= x.FromDate AndAlso (NewStart <= x.ToDate OrElse (x.ToDate.TimeOfDay = TimeSpan.Zero AndAlso NewStart.Date = x.ToDate.Date)))) Then
                    FollowingDiaryViewModel.StartDateTime = NewStart
                End If
            End If
            FollowingDiaryViewModel.Duration = Template.Duration
            FollowingDiaryViewModel.VenueRoom = Template.VenueRoom
        Next

        RefreshDiaryTermSummaryViewModelList()
        Return New ServerReplyContext
    End Function

#Region "RecalculateCostAsync"

    ''' <summary>
    ''' What the plan year's diary is being worked on for: the pupil of the entry picked on the
    ''' schedule (Nothing for the activity's own sessions).
    ''' </summary>
    Public ReadOnly Property DiaryInfo As DiaryInfo
        Get
            Return New DiaryInfo With {.Pupil = Pupil}
        End Get
    End Property

    Public ReadOnly Property ActivityRateChargeSetModel As New ActivityRateChargeSetModel

    ''' <summary>
    ''' Whether VAT is charged (the plan has a VAT code), its rate and the currency shown.
    ''' </summary>
    Public ReadOnly Property VatCalculatedAtRate As Boolean
        Get
            Return ActivityPlanViewModel.VATCode_VATCodeLK IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property VatRateCharge As Decimal
        Get
            Return ActivityPlanViewModel.VATCode_VATRate
        End Get
    End Property

    Public ReadOnly Property CurrencySymbol As String
        Get
            Return Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol
        End Get
    End Property

    ''' <summary>
    ''' The activity's sessions from FirstEntry's session on (none for no entry), in session order.
    ''' </summary>
    Public Function BuildDateModelListFromDiaryEntries(FirstEntry As DiaryModel) As List(Of DiaryModel)
        If FirstEntry Is Nothing Then Return New List(Of DiaryModel)
        Return ActivityDiaryViewModel.DiaryModelList.Where(Function(x) x.SessionNo >= FirstEntry.SessionNo).ToList
    End Function

    ''' <summary>
    ''' Sets each term's cost to the sum of the costs of the sessions within that term's dates;
    ''' only once the plan year's diary is read, so no cost is set from an unread diary.
    ''' </summary>
    Public Sub PopulateActivityRateChargeProperties(DateModelList As List(Of DiaryModel))
        If Not DiaryItemsLoaded Then Return
        Dim TermCost = Function(Term As LKAcademicYearTermViewModel) If(Term Is Nothing, 0D,
                           DateModelList.Where(Function(x) x.StartDateTime IsNot Nothing AndAlso x.StartDateTime.Value.Date >= Term.FromDate.Date AndAlso x.StartDateTime.Value.Date <= Term.ToDate.Date).Sum(Function(x) x.Cost))
        Term1Cost = TermCost(LKAcademicYearTerm1ViewModel)
        Term2Cost = TermCost(LKAcademicYearTerm2ViewModel)
        Term3Cost = TermCost(LKAcademicYearTerm3ViewModel)
        Term4Cost = TermCost(LKAcademicYearTerm4ViewModel)
        Term5Cost = TermCost(LKAcademicYearTerm5ViewModel)
        Term6Cost = TermCost(LKAcademicYearTerm6ViewModel)
        RaisePropertyChanged("TotalCost")
    End Sub

#End Region

End Class
