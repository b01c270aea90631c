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

End Class
