' Lines of another version moved out of TuitionApplicantViewModel.52.2.vb (out of the build, see the vbproj)
Imports HtmlAgilityPack
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class TuitionApplicantViewModel

    Private Async Function LoadSchoolDetailsAsync() As Task
        If Not IsSchoolDirectTuitionServiceType Then Return
        ' For a sibling added in the office at the same school, the school details are not
        ' reloaded.
        If DisplayMode = IPupilActivityViewModel.DisplayModeEnum.OfficeSiblingAdd AndAlso
            SchoolID IsNot Nothing AndAlso
            SchoolID = PrimaryVenueContact_VenueContactID_VenueContactLK.SchoolID Then
            'check that we are not adding a pupil and room. The room is already associated to the activity.
            Return
        End If

        ' With no school yet, dates come from the school's covenant. The null-conditional access
        ' leaves them Nothing when there is no covenant. With a school already set, both dates are
        ' cleared.
        If SchoolID Is Nothing Then
            Await PrimaryVenueContact_VenueContactID_VenueContactLK.LoadAssociatedLookupAsync("School")
            TuitionApplicantModel.StartDate = Activity_Covenant_SchoolLK?.CovenantDate
            TuitionApplicantModel.EndDate = Activity_Covenant_SchoolLK?.CovenantEndDate
        Else
            TuitionApplicantModel.StartDate = Nothing
            TuitionApplicantModel.EndDate = Nothing
        End If
        ' SchoolID is overwritten only after the date branch above has tested its previous value.
        SchoolID = VenueContact_PrimaryVenueFK_VenueContactLK.SchoolID
        RaisePropertyChanged(NameOf(PrimaryVenueContact))
        SchoolIDStartDateChanged = False
    End Function


    Public Async Function RescheduleUpdatedPupilStartDate1to1DiaryAsync() As Task(Of ServerReplyContext)
        ' With at most one pupil, the 1-to-1 handling is skipped and the plain diary reschedule is
        ' used instead.
        If TuitionApplicantModel.Activity_Tuition_Pupils_1to1_ActualCount <= 1 Then
            Return Await ReschedulePupilDiaryAsync()
        End If

        Dim httpRestClientParameters = New HttpRestClientParameters("SaveTuitionApplicantService")

        'passing the request to the remote server, avoid the client side timeout of 100 seconds
        'populate the request
        'request the rescheduling of the events after the start date has chnaged - send the request async, don't wait for the reply
        Dim PupilDiaryReschedulingRequest As New TuitionApplicantSaveRequest(TuitionApplicantModel) With
               {
               .AsyncDB = False,
               .SetModified = False,
               .DiaryRescheduleUpdatedPupilStartDate1to1Diary_Request = New DiaryRescheduleUpdatedPupilStartDate1to1DiaryRequest() With {
               .PupilActivity_ApplicationID = TuitionApplicantModel.ApplicationID,
                .PupilActivity_Start = TuitionApplicantModel.StartDate
                   }
               }

        'run the update without waiting for the reply as this get handled asynchronously
        Dim ServerPupilDiaryRescheduleASyncReply As ServerSyncReplyModel = Nothing
        Await Task.Factory.StartNew(
            Sub()
                ServerPupilDiaryRescheduleASyncReply = httpRestClientParameters.TryPostCallToWCF(PupilDiaryReschedulingRequest)
            End Sub, TaskCreationOptions.LongRunning)

        Return Nothing

    End Function

    Public Async Function ReScheduleRestoredPupil1to1DiaryAsync() As Task(Of ServerReplyContext)
        If TuitionApplicantModel.Activity_Tuition_Pupils_1to1_ActualCount <= 1 Then
            Return Await ReschedulePupilDiaryAsync()
        End If

        Dim httpRestClientParameters = New HttpRestClientParameters("SaveTuitionApplicantService")

        'passing the request to the remote server, avoid the client side timeout of 100 seconds
        'populate the request
        'request the rescheduling of the events after the start date has chnaged - send the request async, don't wait for the reply
        Dim PupilDiaryReschedulingRequest As New TuitionApplicantSaveRequest(TuitionApplicantModel) With
               {
               .AsyncDB = False,
               .SetModified = False,
               .DiaryReschedulePupilDiary_Request = New DiaryReschedulePupilDiaryRequest With {
               .PupilActivity_ApplicationID = TuitionApplicantModel.OriginalApplicationFK,
                .PupilActivity_Start = TuitionApplicantModel.StartDate,
                .RestoringWithdrawal = True,
                .RescheduleAfterChangeStart = False
                   }
               }

        'run the update without waiting for the reply as this get handled asynchronously
        Dim ServerPupilDiaryRescheduleASyncReply As ServerSyncReplyModel = Nothing
        Await Task.Factory.StartNew(
            Sub()
                ServerPupilDiaryRescheduleASyncReply = httpRestClientParameters.TryPostCallToWCF(PupilDiaryReschedulingRequest)
            End Sub, TaskCreationOptions.LongRunning)

        Return Nothing

    End Function

    Public Async Function Withdrawal1to1ScheduleAsync() As Task(Of ServerReplyContext)
        'try the sequence of actions
        Dim ServerPupilDiaryCancellationASyncReply As ServerSyncReplyModel = Nothing
        ' Withdrawn sessions are cancelled only when more than one pupil shares the 1-to-1
        ' activity. The diary is rescheduled afterwards in every case.
        If TuitionApplicantModel.Activity_Tuition_Pupils_1to1_ActualCount > 1 Then
            'update the pupil responses

            Dim httpRestClientParameters = New HttpRestClientParameters("SaveTuitionApplicantService")

            'passing the request to the remote server, avoid the client side timeout of 100 seconds
            'populate the request
            'request the rescheduling of the events after the start date has chnaged - send the request async, don't wait for the reply
            Dim PupilDiaryCancellationRequest As New TuitionApplicantSaveRequest(TuitionApplicantModel) With
               {
               .AsyncDB = False,
               .SetModified = False,
               .DiaryCancelWithdrawnPupilSchedule_Request = New DiaryCancelWithdrawnPupilScheduleRequest With {
               .PupilActivity_ApplicationID = TuitionApplicantModel.ApplicationID,
                .PupilActivity_End = TuitionApplicantModel.EndDate,
                .PupilActivity_Start = TuitionApplicantModel.StartDate
                   }
               }

            'run the update without waiting for the reply as this get handled asynchronously
            ServerPupilDiaryCancellationASyncReply = Nothing
            Await Task.Factory.StartNew(
            Sub()
                ServerPupilDiaryCancellationASyncReply = httpRestClientParameters.TryPostCallToWCF(PupilDiaryCancellationRequest)
            End Sub, TaskCreationOptions.LongRunning)
        End If

        'update the diary
        Return Await ReschedulePupilDiaryAsync()
    End Function


    Public Async Function LoadDiaryAsync(ActivityPlanYear As Guid) As Task(Of ServerReplyContext)
        'loads the events for the diary
        DisplayProgressIcon = True
        Await TuitionApplicantModel.Diary_DiaryEvent_DiaryViewed_LoadDiaryEventsInDiaryAsync(ActivityPlanYear)

        'load the diary details
        Dim LoadResponse = Await LKDiariesViewModel.LoadLKDiariesAsync(New LoadLKViewModelRequest(Of LKDiariesModel) With
                                                          {.FilterFunc = Function(x) x.ActivityPlanYear = ActivityPlanYear,
                                             .SetIsSelected = True})
        If LoadResponse.ServerResponse.ServerReplyMessage <> ServerReplyMessage.Class_ActionSuccessful Then Return LoadResponse.ServerResponse


        'need to fix the diary event dates and sessions, if a task has changed.
        DisplayProgressIcon = True

        'load the draw calendar by eliminating non-teaching days from the work days. Filtering the work days by teacher to clear teaching, preparation and pmt days
        TuitionApplicantModel.Diary_ActivityPlanN_Calendar_List.Clear()

        'build the draw calendar
        Dim CalEventModels = New CalendarModel.CalendarTypeEnum() {CalendarModel.CalendarTypeEnum.Teaching}
        Dim Calday = ActivityPlan_ActivityPlanYear_WorkdaySessionLK.WorkDayDate
        Dim LastCalday = ActivityPlan_ActivityPlanYear_WorkdaySessionLK.LastDayOfAYTermWorkingDays(CalEventModels)
        ' Walks one day at a time from the first work day to the last teaching working day, both
        ' inclusive.
        Do While Calday <= LastCalday
            ' A Saturday takes the weekend working session when any weekend session exists.
            ' Otherwise it is tested like every other day on the ElseIf branch.
            If Calday.DayOfWeek = DayOfWeek.Saturday AndAlso Diary_SessionList.Any(Function(x) x.Weekend) Then
                TuitionApplicantModel.Diary_ActivityPlanN_Calendar_List.Add(Diary_SessionList.FirstOrDefault(Function(x) x.Weekend AndAlso x.CalendarModelType = CalendarModel.CalendarTypeEnum.Working))
            ElseIf ActivityPlan_ActivityPlanYear_WorkdaySessionLK.WorkDayList.Any(Function(x) x = Calday) AndAlso Diary_SessionList.Any(Function(x) Not x.Weekend) AndAlso LKDiariesViewModelList.Any(Function(x) x.CalendarTypeFlag AndAlso x.EventDay = Calday) Then
                TuitionApplicantModel.Diary_ActivityPlanN_Calendar_List.Add(Diary_SessionList.FirstOrDefault(Function(x) Not x.Weekend AndAlso x.CalendarModelType = CalendarModel.CalendarTypeEnum.Working))
            End If
            Calday = Calday.AddDays(1)
        Loop

        DisplayProgressIcon = False

        Return New ServerReplyContext(ServerReplyMessage.Class_ActionSuccessful)
    End Function

End Class
