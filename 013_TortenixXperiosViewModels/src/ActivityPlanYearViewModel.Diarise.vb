' The schedule members that DiariseEntryChangedAsync and DiariseNewActivityAsync (ActivityPlanYearViewModel.14)
' call: a change made on one entry of this plan year is diarised onto the entries that follow it, and a new
' activity's sessions are made, over the schedule's diary (ActivityPlanViewModelCollection.DiaryViewModelCollection).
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

#Region "DiariseNewActivityAsync"

    ''' <summary>
    ''' The contact whose non-working time is the venue's (NonWorkingTimeModel.EntityGuid): the plan's venue.
    ''' </summary>
    Public ReadOnly Property VenueNonWorkingTimeGuid As Guid?
        Get
            Return ActivityPlanViewModel.VenueID
        End Get
    End Property

    ''' <summary>
    ''' The teacher rows of the schedule's edit panel: the teachers the plan's sessions are given.
    ''' </summary>
    Public ReadOnly Property DiaryTeacherViewModelList As List(Of DiaryTeacherViewModel)
        Get
            Return If(ActivityPlanViewModelCollection.EditDiaryInfoViewModel?.DiaryTeacherList, New List(Of DiaryTeacherViewModel))
        End Get
    End Property

    ''' <summary>
    ''' Reads the non-working time of the teachers on this plan year's entries and of its teacher
    ''' rows again from the schedule owner's list.
    ''' </summary>
    Public Sub GetTeacherNonWorkingTimeModelListByYear()
        TeacherNonWorkingTimeModelList = Nothing
        LoadTeacherNonWorkingTimeModelList(ActivityPlanYear)
        Dim Rows = DiaryTeacherViewModelList.Where(Function(x) x.Teacher_WorkerID IsNot Nothing).Select(Function(x) x.Teacher_WorkerID).ToList
        TeacherNonWorkingTimeModelList.AddRange(NonWorkingTimeViewModelCollection.ToModelList(ActivityPlanViewModelCollection.NonWorkingTimeViewModelCollection.VmList.Where(
            Function(x) x.Archive = False AndAlso Rows.Contains(x.ContactID) AndAlso Not TeacherNonWorkingTimeModelList.Any(Function(y) y.NonWorkingTime = x.NonWorkingTime))))
    End Sub

    ''' <summary>
    ''' Makes the plan year's sessions (a new activity's, DiariseNewActivityAsync): DiaryManager.Diarise
    ''' lays them out from the year's terms and their sessions, the plan's day, time and duration
    ''' (the schedule's EditDiaryInfoViewModel), its venue and its teacher rows (their pay claims, or
    ''' TeacherList where given), from FromDateTime on (a plan not linked to terms from
    ''' FirstSessionDate), passing over the public holidays of the year (DiaryManager.BankHolidayDates
    ''' and those stored) unless the plan ignores them and, with KeepOutOfNonWorkingTime, the given
    ''' blocks and the teachers'; CommitDiaryChanges then adds them to the schedule's diary, which
    ''' stores them with the card's save.
    ''' </summary>
    Public Async Function RecreateDiaryEntries(EditRecurrenceMode As Boolean, FromDateTime As Date, KeepOutOfNonWorkingTime As Boolean,
                                               ActivityNonWorkingTimeDateList As NonWorkingTimeModel(), VenueNonWorkingTimeDateList As NonWorkingTimeModel(),
                                               FirstSessionDate As Date, VenueNonWorkingTimeList As List(Of NonWorkingTimeModel), TeacherList As Dictionary(Of Guid, TeacherInfo)) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim Edit = ActivityPlanViewModelCollection.EditDiaryInfoViewModel
        ' The entries are named after the plan's venue and take its category.
        If ActivityPlanViewModel.VenueID IsNot Nothing AndAlso ActivityPlanViewModel.VenueID_ContactLK Is Nothing Then Await ActivityPlanViewModel.EnsureVenueID_ContactLKLoadedAsync()
        Dim Keep = Function(Blocks As IEnumerable(Of NonWorkingTimeModel)) If(KeepOutOfNonWorkingTime AndAlso Blocks IsNot Nothing, Blocks.ToList, New List(Of NonWorkingTimeModel))
        If TeacherList Is Nothing Then
            TeacherList = DiaryTeacherViewModelList.Where(Function(x) x.Teacher_WorkerID IsNot Nothing AndAlso x.PayClaim IsNot Nothing).ToDictionary(Function(x) x.Teacher_WorkerID.Value, Function(x) x.PayClaim)
        End If
        For Each Teacher In TeacherList
            Teacher.Value.NonWorkingTimeModelList = Keep(TeacherNonWorkingTimeModelList?.Where(Function(x) Nullable.Equals(x.ContactID, CType(Teacher.Key, Guid?))))
        Next
        Dim Terms = {LKAcademicYearTerm1ViewModel, LKAcademicYearTerm2ViewModel, LKAcademicYearTerm3ViewModel, LKAcademicYearTerm4ViewModel, LKAcademicYearTerm5ViewModel, LKAcademicYearTerm6ViewModel}.Where(Function(x) x IsNot Nothing)
        Dim Holidays = XperiosViewModel.BankHolidayModelList.ToList
        If AcademicYear_AcademicYearNo > 0 Then
            Holidays.AddRange(DiaryManager.BankHolidayDates(CType(XperiosViewModel.CurrentConfiguration.EducationSystem, ConfigurationModel.EducationSystemEnum), AcademicYear_AcademicYearNo).Select(Function(x) New BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = x}))
        End If
        Dim Info As New DiariseInfo With {
            .DiaryModels = New List(Of DiaryModel), .DayNo = Edit.DayNo, .ScheduledLocalTime = If(Edit.ScheduledTime, Date.MinValue), .Duration = Edit.Duration,
            .VenueID = ActivityPlanViewModel.VenueID, .VenueName = ActivityPlanViewModel.VenueID_ContactName, .VenueContactCategory = ActivityPlanViewModel.VenueID_ContactCategory,
            .ActivityPlanDsc = ActivityPlanViewModel.ActivityPlanDsc, .ServiceTypeCategory = CType(ActivityPlanViewModel.ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum),
            .LinkedToTerms = ActivityPlanViewModel.LinkedToTerms, .IgnoreBankHolidays = ActivityPlanViewModel.IgnoreBankHolidays,
            .StartDate = FromDateTime, .EndDate = ActivityPlanViewModel.EndDate, .ActivityPlanYear = ActivityPlanYear, .AcademicYear = AcademicYear,
            .Frequency = Frequency, .FromSessionNo = 1, .EditRecurrenceMode = EditRecurrenceMode,
            .Term1Sessions = Term1Sessions, .Term2Sessions = Term2Sessions, .Term3Sessions = Term3Sessions, .Term4Sessions = Term4Sessions, .Term5Sessions = Term5Sessions, .Term6Sessions = Term6Sessions,
            .Term1Start = Term1StartDate, .Term2Start = Term2StartDate, .Term3Start = Term3StartDate, .Term4Start = Term4StartDate, .Term5Start = Term5StartDate, .Term6Start = Term6StartDate,
            .AcademicYearDefaultFirstSession = FirstSessionDate, .AcademicYearNo = AcademicYear_AcademicYearNo, .StartAcademicYearMonth = XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth,
            .ScheduleTermInfoList = Terms.Select(Function(x) New ScheduleTermInfo With {.AcademicYearTerm = x.ID, .TermNo = x.TermNo, .DefaultFirstSession = x.DefaultFirstSession,
                                                   .FromDate = x.FromDate, .ToDate = x.ToDate, .BreakFromDate = x.BreakFromDate, .BreakToDate = x.BreakToDate}).ToList,
            .OrganisationNonWorkingTimeModelList = Keep(ActivityNonWorkingTimeDateList), .ServiceTypeNonWorkingTimeModelList = New List(Of NonWorkingTimeModel),
            .VenueNonWorkingTimeModelList = Keep(If(VenueNonWorkingTimeList, New List(Of NonWorkingTimeModel)).Concat(If(VenueNonWorkingTimeDateList, {}))),
            .BankHolidayModelList = Holidays, .TeacherList = TeacherList, .PupilList = New List(Of PupilInfo)}

        Dim ReplyContext As ServerReplyContext
        Using Manager As New DiaryManager
            ReplyContext = Manager.Diarise(Info, Nothing)
        End Using
        If ReplyContext.Success Then ReplyContext = CommitDiaryChanges(Info.DiaryModels)
        If ReplyContext.Success Then RefreshDiaryTermSummaryViewModelList()
        Return ReplyContext
    End Function

#End Region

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
