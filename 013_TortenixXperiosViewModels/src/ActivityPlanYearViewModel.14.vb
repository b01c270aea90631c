Imports System.Text.RegularExpressions
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.IO
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Dialogs.ViewModels
Imports Tortenix.Xperios.Interfaces
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.Schedule

Partial Public Class ActivityPlanYearViewModel


    Public Async Function LoadDiaryAsync() As Threading.Tasks.Task(Of ServerReplyContext)


        ' Returns an empty success reply without fetching when a load is already running or
        ' has finished, so repeated calls cost nothing and never fetch the diary twice.
        If DiaryItemsLoading = True OrElse _
            DiaryItemsLoaded = True Then Return New ServerReplyContext


        ' Set before the first await, so a second call made while the lookup is still in
        ' flight stops at the guard above instead of starting another lookup.
        DiaryItemsLoading = True


        'start with the diaries associated with this activity plan year
        Dim ReplyContext = Await ActivityPlanViewModelCollection.DiaryViewModelCollection.GetDiaryByActivityPlanYearLookupAsync(ActivityPlan, ActivityPlanYear, ActivityPlanViewModel.VenueID)


        ' On failure the lookup's own reply is passed back and none of the loaded flags below
        ' is set; the loading flag is cleared so that a later call reads the diary again.
        If ReplyContext.Success = False Then
            DiaryItemsLoading = False

            Return ReplyContext

        End If

        ' A single lookup by activity plan, year and venue sets the venue, teacher and pupil
        ' diary flags together.
        VenueDiaryLoaded = True

        TeacherDiaryLoaded = True

        PupilDiaryLoaded = True


        'mark everything as loaded
        DiaryItemsLoaded = True

        ' Loaded is set before this is cleared, so the guard at the top keeps turning away
        ' later calls.
        DiaryItemsLoading = False


        'notify the change on our activity plan year diary
        RaisePropertyChanged("VenueDiaryViewModels")

        'Notify max sessions as this is now dynamically derived no longer saved on activity plan year
        RaisePropertyChanged("MaxSessions")

        'Notify venue register as this is now dynamically derived no longer saved on activity plan year
        RaisePropertyChanged("VenueRegister")

        'recalculate the stats....
        'if the diary is being viewed it already calcs on load at least once so we dont need to re-run
        If CalculationRequired = True AndAlso
            ActivityPlanViewModelCollection.DiaryViewModelCollection.DisplayDiaryView = False Then
            CalculateStats()
        End If

        ' Week start and the term summary are refreshed whether or not the stats were
        ' recalculated above.
        LoadWeekStart()

        RefreshDiaryTermSummaryViewModelList()
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Creates the first diaries for a new activity. When an academic year is given, the first
    ''' term's start is used as the start date passed to the rebuild.
    ''' </summary>
    Public Async Function DiariseNewActivityAsync(LKAcademicYearViewModel As LKAcademicYearViewModel) As Threading.Tasks.Task(Of ServerReplyContext)

        'in this instance we need to attach schedules to the activity, because they don't exist
        Dim ScheduleViewModel As ScheduleViewModel = Nothing

        'see if we need to adopt a venue schedule
        'for the activity plan (venue based schedule)
        If Not ActivityPlanViewModel.VenueActivityPlanScheduleGuid Is Nothing _
            AndAlso Not Schedule Is Nothing Then

            'create an instance of the schedule
            'associated with this model 
            ScheduleViewModel = New ScheduleViewModel
            ' The new schedule starts unpublished and tied to this plan and year. It is marked
            ' as not venue controlled because it belongs to the activity.
            ScheduleViewModel.IsPublished = False
            ScheduleViewModel.ActivityPlanGuid = ActivityPlan
            ScheduleViewModel.ActivityPlanYearGuid = ActivityPlanYear
            ScheduleViewModel.VenueControlsSchedule = False

            ' The schedule model is taken from the year's schedule through Clone rather than
            ' by assigning the same reference.
            ScheduleViewModel.ScheduleModel = Schedule.Clone(Nothing)


        End If

        'get first terms start time
        Dim StartDate As Date = Me.StartDate

        ' Without an academic year the start date stays at the activity plan year's start.
        If Not LKAcademicYearViewModel Is Nothing Then

            StartDate = LKAcademicYearViewModel.LKAcademicYearTermViewModelList.FirstOrDefault?.LKAcademicYearTermModel.FromDate


        End If


        'see if we need to load a list of non working blocks in this instance
        Dim ReplyContext As ServerObjectListReplyContext(Of NonWorkingTimeModel) = _
            Await ActivityPlanViewModelCollection.NonWorkingTimeViewModelCollection.GetNonWorkingTimeItemsByYearAsync(Me, False)


        ' On failure nothing below runs, so teacher non-working time is not loaded and pay
        ' claims are not defaulted.
        If ReplyContext.Success = False Then

            Return ReplyContext

        End If


        'we also need to load in the teacher NWT
        'may need to be refactored to try and fit into the activity level scope
        GetTeacherNonWorkingTimeModelListByYear()


        'to set the payclaim rates / teacher columns etc
        'Loop thru all the diary teachers and run them through the diary claim factory
        'we only want to do this once the teacher has a diary populated otherwise we generate
        'additional levels of diary and recursive errors
        For Each DiaryTeacherViewModel As DiaryTeacherViewModel In DiaryTeacherViewModelList



            ' The True argument is applied to every diary teacher before the schedule cache is
            ' reset and the diaries are recreated.
            DiaryTeacherViewModel.DefaultPayClaimArrayFromDetails(True)

        Next


        'Flush the history cache as this isnt needed for new activities,
        'doing this also ensures the start times etc are marked as good
        'then we know its safe to ignore the start cache
        ResetScheduleCache()

        'make sure we populate the venue level context
        Dim VenueNonWorkingTimeList As List(Of NonWorkingTimeModel) = _
            (From NonWorkingTime As NonWorkingTimeModel In ReplyContext.ObjectList _
            Where NonWorkingTime.EntityGuid = VenueNonWorkingTimeGuid).ToList


        'an ActivityPlanYear will ALWAYS have a venue
        'therefore lets render the new session
        Dim ActivityPlanYearTuple As Tuple(Of ActivityPlanYearViewModel, ScheduleViewModel) = _
            New Tuple(Of ActivityPlanYearViewModel, ScheduleViewModel)(Me, ScheduleViewModel)

        'create a brand new diary based on this schedule
        'from the new start date specified on the form 
        'with a duration based on the activity plan year as we don't yet know the end date
        'we get this though by updating the start date
        'so for the time being pass in the activity plan end date as that too will be the recurrence end date, as we have no end date specified.
        Return Await RecreateDiaryEntries(False, Me.StartDate, True, New NonWorkingTimeModel() {}, Nothing, StartDate, VenueNonWorkingTimeList, Nothing)


    End Function

    ''' <summary>
    ''' Rebuilds diaries from the amended entry's projected start up to the year's end date.
    ''' Activity, venue and venue sub non-working time are gathered first, then persisted
    ''' diaries are purged before any new ones are made.
    ''' </summary>
    Public Async Function DiariseEntryChangedAsync(AmendedDiaryViewModel As DiaryViewModel, EditDayAndTime As Boolean, Optional TeacherList As Dictionary(Of Guid, TeacherInfo) = Nothing) As Threading.Tasks.Task(Of ServerReplyContext)

        'we have the diary view model
        'discover what property got changed and then redraw the diaries
        'from this point onward
        'THIS IMPORTANT
        With AmendedDiaryViewModel

            'in this instance we need to rebuild the activity..
            'we have a number of venue schedules amongst other things
            If Not ActivityPlanViewModel.VenueActivityPlanScheduleGuid Is Nothing AndAlso Not Me.DefaultVenueControlsSchedule = True Then

                'rebuild the schedules template list
                ScheduleTemplateModelList = Nothing

                ' Same condition as the venue rebuild for existing activities: only when the
                ' plan has a venue schedule and the venue does not control the default.
                GetVenueScheduleTemplateViewModels()


            End If

            'see if we need to adopt a group based schedule
            'pass in the object & the default schedule zerod event argument list
            Dim PupilDiaryTransitionConstraints As List(Of TransitionConstraint) = ActivityPlanViewModelCollection.GroupedDiaryViewModelCollection.GetConstraintsForPupilInGroupsAssociatedToActivityGroups(AmendedDiaryViewModel.Pupil?.PupilInfo.PupilActivityID, ActivityPlanViewModel.ActivityPlan, ActivityPlanYear, False)

            'there are none so delcare as empty
            If PupilDiaryTransitionConstraints Is Nothing Then PupilDiaryTransitionConstraints = New List(Of TransitionConstraint)


            'UPDATED VENUE TIMES ARE HYPOTHETICAL ONLY FOR THE CRITERIA THAT DRIVES WHICH NWT IS USED
            'FOR ANY SUBSEQUENT DIARY'S IN FUTURE WEEKS
            'THEY ARE NOT APPLIED TO NWT IN THE PAST
            Dim ActivityNonWorkingTimeList As List(Of NonWorkingTimeModel) = ActivityPlanViewModelCollection.NonWorkingTimeViewModelCollection.GetYearNonWorkingTimeList(Me, ActivityDiaryViewModel.ProjStart)

            ' Venue non-working time is selected by the weekday of the amended entry's
            ' projected start, not by its date.
            Dim VenueNonWorkingTimeList As List(Of NonWorkingTimeModel)

            'bounds need to be defined for this
            VenueNonWorkingTimeList = _
                ActivityPlanViewModelCollection.NonWorkingTimeViewModelCollection.GetVenueNonWorkingTimeListForDay(ActivityPlanViewModel.VenueID, AmendedDiaryViewModel.ProjStart.DayOfWeek)


            'the venue also cans have sub entries e.g. fixtures
            Dim VenueSubNonWorkingTimeList As List(Of NonWorkingTimeModel)

            'bounds need to be defined for this
            VenueSubNonWorkingTimeList = _
                ActivityPlanViewModelCollection.NonWorkingTimeViewModelCollection.GetVenueSubNonWorkingTimeListForDay(ActivityPlanViewModel.VenueID, AmendedDiaryViewModel.ProjStart.DayOfWeek)


            'We also need to load in the teacher NWT
            'may need to be refactored to try and fit into the activity level scope
            LoadTeacherNonWorkingTimeModelList(ActivityPlanYear) ' Conditional Call to check list is populated and call in need of update is made internally


            'before we update create new diaries
            'make sure to get rid of the old ones
            'First up we need to clear out currently persisted diaries based on the diary end datetime
            'this stops duplication the follows here..
            Dim ReplyContext As ServerReplyContext = Await PurgeDiaryItemsAsync()

            ' If the purge fails, nothing after it runs, so no new diaries are created on top
            ' of entries that were not removed.
            If ReplyContext.Success = False Then

                Return ReplyContext

            End If


            'we need to clear out the schedule cache before we go and reload/recache it
            ResetScheduleCache()


            'stops the projected times getting carried over when you create a 2nd diary on creation of a new activity
            SetProjectedDiaryCache(Pupil)

            'load the schedule into the cache....
            'this will also default all the parts up we can generate the new diaries
            Await GetPupilScheduleAppliesAfterYearStartAsync(Pupil, If(Schedule?.PreferAlternateTimeTable, False))

            'VERY IMPORTANT... make sure you update all aspects of the diary & get the pupil ready.. Note: Pupil remains open through the session
            'make sure we use that object to blend / merge the existing time table
            'the tod hours update will notify the window, which will segway into update the proj times on recurrence.. hence we need the 'CACHE object to resync every time we loop.
            'so first things first... flush the cache object
            'and repopuldate
            ResetScheduleCache()

            'UPDATE THE ACTIVITY SCHEDULE CACHE WITH THE CURRENT DIARY OBJECTS SCHEDULE... 
            'WITHOUT THIS THERE CAN BE PROBLEMS LOADING RAW STATE
            'IN CERTAIN IRRECONCILABLE CIRCUMSTANCES... TD CREATION AFTER CHANGING THE START TIME ON A STARTDATE WITH XLUDSTART APPLIED(DAY BEFORE TERM START)
            ActivityPlanViewModelCollection.ActivityInstanceScheduleLookupList.StoreActivityInstanceSchedule(AmendedDiaryViewModel.Pupil?.EntityGuid, AmendedDiaryViewModel.DiaryModel.ActivityPlanYearDiaryInstanceOfID, AmendedDiaryViewModel.DiaryModel.EntityGuid, AmendedDiaryViewModel.ScheduleViewModel?.ScheduleDisplayPropertiesWrapper)

            'get the activity diaries base object
            GetActivityDiaries()

            'now recreate each one of the entries from the changeover date
            Return Await RecreateDiaryEntries(False, AmendedDiaryViewModel.ProjStart, True, ActivityNonWorkingTimeList.ToArray, VenueNonWorkingTimeList.ToArray, EndBoundDateTime:=ActivityPlanViewModel.EndDate, VenueSubNonWorkingTimeDateList:=VenueSubNonWorkingTimeList.ToArray)

        End With


    End Function

    ''' <summary>
    ''' Recalculates rate charges for the pupil's diary instance through the proxy. All charge
    ''' types are switched on and every duration total starts at zero before the call.
    ''' </summary>
    Public Async Function RecalculateCostAsync() As Threading.Tasks.Task(Of ServerReplyContext)


        ' The proxy is disposed on every exit from this block, including the early return on
        ' failure.
        Using ACProxy As New ActivityRateChargeProxy

            'only recalculate if we have a venue

            Dim CalcOverheadCharge As Boolean = True

            Dim CalcExtraCharge As Boolean = True

            Dim CalcFreeTimeCharge As Boolean = True

            Dim CalcSLACharge As Boolean = True

            Dim CalcInsetAndTravel As Boolean = True


            ' These totals start at zero and go to the proxy together with the flags above.
            Dim PupilSlaTotal As Decimal = 0

            Dim TotalMinutesClocked As Decimal = 0

            Dim FreeTimeDuration As Decimal = 0


            Dim LearningHours As Decimal = 0

            Dim SelfDirectedHours As Decimal = 0

            Dim TotalPupilHours As Decimal = 0

            Dim TotalSessionHours As Decimal = 0

            Dim InsetDuration As Decimal = 0

            Dim TravelDuration As Decimal = 0


            'get activity sessions which have zero for pupil time rate charge -if so these can be marked as JIF sessions
            For Each DiaryViewModel As DiaryViewModel In PupilDiaryViewModelDictionary(DiaryInfo.Pupil)?.DiaryViewModelList

                ' Entries without a view model or diary model are skipped rather than given a
                ' rate charge.
                If DiaryViewModel?.DiaryModel Is Nothing Then Continue For

                ' A diary with no rate charge takes the default standard charge and is flagged
                ' so the change is sent at its next sync.
                If DiaryViewModel.DiaryModel.ActivityRateChargeGuid Is Nothing Then

                    'if we update all the guids to assume a standard template we dont need to worry about this if JIF charging is 0
                    DiaryViewModel.DiaryModel.ActivityRateChargeGuid = ActivityRateChargeViewModelCollection.DefaultStandardActivityRateChargeViewModel.EntityGuid

                    'Flag it as required an update....
                    'Next time it syncs it will push itself up to date
                    DiaryViewModel.DiaryModel.ModelUpdateRequired = True


                End If

            Next

            'we need to default the pupil charge rate
            'we should reset the JIF SLA to 0
            ActivityRateChargeSetModel.PaySLARateCharge = 0

            'Now reset the activity rate charges on the model for this diary instance for the pupil and calculate VAT
            Dim ReplyContext As ServerLKModelListReplyContext(Of LKActivityRateChargeModel) = _
                Await ACProxy.UpdateDiaryInstanceActivityRateChargeModelListAsync(CalcExtraCharge, CalcOverheadCharge, CalcFreeTimeCharge, CalcSLACharge, CalcInsetAndTravel, PupilSlaTotal, TotalMinutesClocked, FreeTimeDuration, PupilDiaryViewModelDictionary(DiaryInfo.Pupil).DiaryModelList(), VatCalculatedAtRate, VatRateCharge, CurrencySymbol, ActivityPlanYear, ActivityRateChargeSetModel, LearningHours, SelfDirectedHours, TotalPupilHours, TotalSessionHours, InsetDuration, TravelDuration)


            ' On failure the proxy's reply is returned unchanged. The default rate charge
            ' guids and the zeroed SLA rate set above stay in place, but no rate charge
            ' properties or stats are refreshed.
            If ReplyContext.Success = False Then

                Return ReplyContext

            Else

                'if we have a success then we need to accept the values returned in the context
                'ensure the time array is populated
                'we have the created diary entries DateModelList
                'we now need to convert those entries from diary entries into dates
                PopulateActivityRateChargeProperties(BuildDateModelListFromDiaryEntries(ActivityDiaryViewModel.DiaryModelList.FirstOrDefault))


                'and flush out the teacher changes to the new costs
                For Each DiaryTeacherViewModel As DiaryTeacherViewModel In ActivityPlanViewModelCollection.DiaryViewModelCollection.GetDiaryTeacherViewModelListForActivity(ActivityPlan)


                    ' Each teacher's stats are recalculated against the new costs before the
                    ' activity diary's own stats.
                    DiaryTeacherViewModel.CalculateStats()


                Next


                ActivityDiaryViewModel.CalculateStats()


            End If

        End Using

        'went okay
        Return New ServerReplyContext


    End Function









    ''' <summary>
    ''' Loads the record only when ItemModel is Nothing; otherwise it returns an empty success
    ''' reply without calling the server.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Threading.Tasks.Task(Of ServerReplyContext)

        'only load the item if we don't have it yet
        If ItemModel Is Nothing Then

            ' A mask of 0 asks for the record without any dependants.
            Return Await GetItemAsync(0)

        End If

        Return New ServerReplyContext

    End Function


    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Threading.Tasks.Task(Of ServerReplyContext)

        ' Always loads by this view model's activity plan year, passing the dependants mask
        ' through unchanged.
        Return Await GetItemAsync(ActivityPlanYear, IncludeDependantsMask)

    End Function

End Class
