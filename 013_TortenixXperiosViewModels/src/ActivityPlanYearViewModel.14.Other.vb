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
    ''' <summary>
    ''' Rebuilds every diary entry for an activity that already has diaries. Caches are flushed
    ''' and the activity diaries are rebuilt twice, once before and once after the pupil
    ''' schedule and non-working time are reloaded, so the final rebuild starts from a clean
    ''' cache.
    ''' </summary>
    Public Async Function DiariseExistingActivityAsync(EditRecurrenceMode As Boolean) As Threading.Tasks.Task(Of ServerReplyContext)

        'clear out the stored schedule project times
        FlushActivityInstanceScheduleLookupList()

        ' Cleared here so the non-working time requested further down is read again rather
        ' than taken from earlier results.
        ClearNonWorkingTimeCache()


        'this activity may be a term based activity
        'in this instance we are going to grab them as a whole (i.e. the entire diary)
        'so first we should flush that cache
        ClearActivityInstanceDiaries(DiaryInstanceOfList:=Nothing, DeleteStandardSingleDiaries:=True)

        'Then recreate the activity diaries base object
        'This should have all the default info in it
        'i.e. the activity level info
        GetActivityDiaries()

        'in this instance we need to rebuild the activity..
        'we have a number of venue schedules amongst other things
        If Not ActivityPlan.VenueActivityPlanScheduleGuid Is Nothing AndAlso Not ActivityPlanYear.DefaultVenueControlsSchedule = True Then

            'rebuild the schedules template list
            ScheduleTemplateModelList = Nothing

            ' Runs only when the plan has a venue schedule and the year's default schedule is
            ' not venue controlled. The template list is set to Nothing first so this call
            ' builds it again.
            GetVenueScheduleTemplateViewModels()

        End If


        'see if we need to adopt a group based schedule
        'pass in the object & the default schedule zerod event argument list
        Dim PupilDiaryTransitionConstraints As List(Of TransitionConstraint) = ActivityPlanViewModelCollection.GroupedDiaryViewModelCollection.GetConstraintsForPupilInGroupsAssociatedToActivityGroups(Pupil?.PupilInfo.EntityGuid, ActivityPlanViewModel.ActivityPlanGuid, ActivityPlanYear.EntityGuid, False)


        'we need to clear out the schedule cache before we go and reload/recache it
        ResetScheduleCache()


        'load the schedule into the cache....
        'this will also default all the parts up we can generate the new diaries
        Await GetPupilScheduleAppliesAfterYearStartAsync(Pupil, If(ActivityPlanYear?.Schedule.PreferAlternateTimeTable, False))


        'update our cache history straight away
        SetProjectedDiaryCache(Pupil)

        'VERY IMPORTANT... make sure you update all aspects of the diary & get the pupil ready.. Note: Pupil remains open through the session
        'make sure we use that object to blend / merge the existing time table
        'the tod hours update will notify the window, which will segway into update the proj times on recurrence.. hence we need the 'CACHE object to resync every time we loop.
        'so first things first... flush the cache object again
        'and repopuldate
        ResetScheduleCache()

        'After the table has built and the TOD notified we can set our projected cache with our START SCHEDULE to establish a new baseline for the change
        SetProjectedDiaryCache(Pupil)


        'Set all dates clocked sofar
        'Set and complex bindiungs
        If Not Pupil Is Nothing Then

            ' Bindings are calculated before dates clocked, and both run only when a pupil is
            ' set.
            Pupil.CalculateComplexBindings()

            ' Dates clocked are measured against the pupil's school bound non-working time
            ' only, matching the school bound load below.
            Pupil.CalculateDatesClocked(Pupil.StartSchoolBoundNonWorkingTimeList)

        End If


        'we also need to load in the non working time associated with the pupil
        'get school bound
        'we don't need to do any of these except school bound
        'school bound inevitably covers everything else, even if it's a blanket time off covering the whole holidays
        'so should cover everything beyond it (when generating this new set of NWT) so there's no point in returning anything more than school bound
        'The only time you you can imagine the other levels having an affect would be in the event of some non working blocks booked in the last minute,
        'within the active time frame and that do NOT exist in the school bound group, and hence are picked up in the non school bound group
        'But for obvious reasons you cant make, for example, a pupil based block off an hour ago - the automatic default blocks often do (in the diary) but you can't we we have done it for you
        'block an hour ago. It would have no effect - because you would have already marked yourself as absent.
        'this just seems to have the potential to introduce the potential to duplicate NWT, maybe more than once with the exact same details - if for example we were to create a new diary today (real time)
        'yet the non working blocks mirror the instance of additional 'PROVISION' - which won't be included within school bound (why would they be?)
        'they will be marked as 'NON SCHOOL BOUND'... so they were accidentally getting duplicate (perhaps a few times over)
        'this now guarantees the same level of NWT, at the same time, with the same details
        GetNonWorkingTimeModelAppliesByYear(ActivityPlanYear, True, False)


        'before we run this temp... make sure we flush any cache out first
        'this will flush and none duplications we have before running (via a standard refresh as it getting things used to)
        ClearActivityInstanceDiaries(DiaryInstanceOfList:=Nothing, DeleteStandardSingleDiaries:=True)


        'We should also protect against the potential for duplications.. by now flushing any diary entries we have in the cache RESTART
        ActivityPlanViewModelCollection.GroupedDiaryViewModelCollection.PupilDiaryViewModelDictionary(Pupil.PupilInfo.EntityGuid).ClearActivityInstanceDiaries(DiaryInstanceOfList:=Nothing, DeleteStandardSingleDiaries:=True)


        'Then recreate the activity diaries base object
        'This should have all the default info in it
        'i.e. the activity level info
        GetActivityDiaries()


        'we also need to load in the teacher NWT
        'may need to be refactored to try and fit into the activity level scope
        GetTeacherNonWorkingTimeModelListByYear()


        '2nd attempt, seems to create replacement diaries with no concern for a duplicate/clash resolution.. but at a nested learning level still maintains clash resoloution
        'its really the root object that has no clash resolution...
        Return Await RecreateDiaryEntries(EditRecurrenceMode)


    End Function


End Class
