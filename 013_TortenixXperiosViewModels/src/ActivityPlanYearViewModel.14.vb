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
        Dim ReplyContext = Await ActivityPlanViewModelCollection.DiaryViewModelCollection.GetDiaryByActivityPlanYearLookupAsync(ActivityPlanYear)


        ' On failure the lookup's own reply is passed back and none of the loaded flags below
        ' is set.
        If ReplyContext.Success = False Then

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
        'if the diary is being viewed it already calcs on load at least once so we dont need to re-run #2620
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
    ''' Applies an amended entry to the entries of this plan year that follow it, when
    ''' ApplyChangeToAllFollowing is set: they move by the same shift from OrgStartDateTime
    ''' (only when EditDayAndTime) and take its duration and room. Make-up entries keep their own
    ''' dates. The changes are saved with the plan.
    ''' </summary>
    Public Async Function DiariseEntryChangedAsync(AmendedDiaryViewModel As DiaryViewModel, EditDayAndTime As Boolean, Optional TeacherList As Dictionary(Of Guid, TeacherInfo) = Nothing) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim ReplyContext = Await LoadDiaryAsync()
        If ReplyContext.Success = False OrElse ActivityPlanViewModelCollection.ApplyChangeToAllFollowing = False Then Return ReplyContext

        Dim Shift As TimeSpan = TimeSpan.Zero
        If EditDayAndTime AndAlso AmendedDiaryViewModel.StartDateTime IsNot Nothing AndAlso AmendedDiaryViewModel.OrgStartDateTime IsNot Nothing Then
            Shift = AmendedDiaryViewModel.StartDateTime.Value - AmendedDiaryViewModel.OrgStartDateTime.Value
        End If

        For Each FollowingDiaryViewModel In (From x In ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList
                                             Where x.ActivityPlanYear = Me.ActivityPlanYear AndAlso x.MakeUp = False AndAlso x IsNot AmendedDiaryViewModel AndAlso
                                                   x.SessionNo >= AmendedDiaryViewModel.SessionNo).ToList
            Await FollowingDiaryViewModel.EnsureItemLoadedAsync()
            If FollowingDiaryViewModel.StartDateTime IsNot Nothing Then FollowingDiaryViewModel.StartDateTime = FollowingDiaryViewModel.StartDateTime.Value + Shift
            FollowingDiaryViewModel.Duration = AmendedDiaryViewModel.Duration
            FollowingDiaryViewModel.VenueRoom = AmendedDiaryViewModel.VenueRoom
        Next

        RefreshDiaryTermSummaryViewModelList()
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Sets each term's cost to the sum of the costs of this plan year's sessions within that
    ''' term's dates, counting the same entries as the term summary (the venue's, or the
    ''' organisation's when the plan has no venue; make-up entries left out).
    ''' </summary>
    Public Async Function RecalculateCostAsync() As Threading.Tasks.Task(Of ServerReplyContext)
        Dim ReplyContext = Await LoadDiaryAsync()
        If ReplyContext.Success = False Then Return ReplyContext

        Dim SessionList = (From x In ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList
                           Where x.ActivityPlanYear = Me.ActivityPlanYear AndAlso x.MakeUp = False AndAlso x.StartDateTime IsNot Nothing AndAlso
                                 If(ActivityPlanViewModel.VenueID Is Nothing, x.ContactCategory = 32, x.Owner = ActivityPlanViewModel.VenueID)).ToList
        Dim TermCost = Function(Term As LKAcademicYearTermViewModel) If(Term Is Nothing, 0D,
                           SessionList.Where(Function(x) x.StartDateTime.Value.Date >= Term.FromDate.Date AndAlso x.StartDateTime.Value.Date <= Term.ToDate.Date).Sum(Function(x) x.Cost))

        Term1Cost = TermCost(LKAcademicYearTerm1ViewModel)
        Term2Cost = TermCost(LKAcademicYearTerm2ViewModel)
        Term3Cost = TermCost(LKAcademicYearTerm3ViewModel)
        Term4Cost = TermCost(LKAcademicYearTerm4ViewModel)
        Term5Cost = TermCost(LKAcademicYearTerm5ViewModel)
        Term6Cost = TermCost(LKAcademicYearTerm6ViewModel)
        RaisePropertyChanged("TotalCost")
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
