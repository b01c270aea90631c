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

    ''' <summary>
    ''' Filter the lookup list so that only rates appropriate for the activity or plan are available.
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Function FilterLookup(Of T)(LKName As String, LKList As List(Of T)) As List(Of T)
        Select Case LKName
            Case NameOf(m_TuitionApplicantViewModel.ActivityRate)
                ' A rate passes when it is in the same ActivityPlanYear and at least one of its
                ' three service-type flags equals the applicant's flag. Items that are not
                ' ILKActivityRateViewModel give Nothing in the comparison and are dropped.
                Return LKList.Where(Function(x) TryCast(x, ILKActivityRateViewModel)?.ActivityPlanYear = ActivityPlanYear AndAlso
                                    (TryCast(x, ILKActivityRateViewModel)?.IsSchoolDirectTuitionServiceType = IsSchoolDirectTuitionServiceType OrElse
                                    TryCast(x, ILKActivityRateViewModel)?.IsHomeDirectTuitionServiceType = IsHomeDirectTuitionServiceType OrElse
                                   TryCast(x, ILKActivityRateViewModel)?.IsCentreDirectTuitionServiceType = IsCentreDirectTuitionServiceType)).ToList
            Case NameOf(m_TuitionApplicantViewModel.Remission)
                If IsCentreDirectTuitionServiceType Then
                    ' Centre remissions are judged by IsCentreRemission, given whether an invoice
                    ' already uses a centre remission and the centre remissions for this
                    ' ActivityID. They must also share the applicant's AcademicYear and Fund.
                    Return LKList.Where(Function(x) TryCast(x, ILKRemissionViewModel)?.IsCentreRemission(HasInvoiceUsingCentreRemission, LKCentreRemission.Where(Function(y) y.ActivityApplicationID = ActivityID)) = True AndAlso
                                                    TryCast(x, ILKRemissionViewModel)?.AcademicYear = AcademicYear AndAlso
                                                    TryCast(x, ILKRemissionViewModel)?.Fund = Fund).ToList
                ElseIf IsSchoolDirectTuitionServiceType Then
                    Return LKList.Where(Function(x) TryCast(x, ILKRemissionViewModel)?.IsSchoolRemission = True AndAlso
                                                    TryCast(x, ILKRemissionViewModel)?.AcademicYear = AcademicYear AndAlso
                                                    TryCast(x, ILKRemissionViewModel)?.Fund = Fund).ToList
                ElseIf IsHomeDirectTuitionServiceType Then
                    Return LKList.Where(Function(x) TryCast(x, ILKRemissionViewModel)?.IsHomeRemission = True AndAlso
                                                    TryCast(x, ILKRemissionViewModel)?.AcademicYear = AcademicYear AndAlso
                                                    TryCast(x, ILKRemissionViewModel)?.Fund = Fund).ToList
                End If
                ' When no service type matches, the result is Nothing rather than an empty list,
                ' and the base filter is not consulted.
                Return Nothing
            Case NameOf(m_TuitionApplicantViewModel.Subsidy)
                ' Only school direct tuition has subsidies, so every other service type gets
                ' Nothing.
                If IsSchoolDirectTuitionServiceType Then
                    Return LKList.Where(Function(x) TryCast(x, ILKSubsidyViewModel)?.AcademicYear = AcademicYear AndAlso
                                                    TryCast(x, ILKSubsidyViewModel)?.Fund = Fund).ToList
                End If
                Return Nothing
            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select
    End Function

    Public Async Function InitialiseHireCollectionAsync() As Task
        If HireCollection_ActivityPlanN_Hires_List.Count > 0 Then
            For Each LKTAViewModel In HireCollection_ActivityPlanN_Hires_List
                If LKTAViewModel.TransferedFrom() IsNot Nothing Then
                    'get the transferred from TA record
                    Dim LKTARecord As LKTuitionApplicantModel = LKTAModels.
                        FirstOrDefault(Function(x) ObjectState.Deleted <> x.ObjectState AndAlso x.ActivityID = LKTAViewModel.TransferedFrom)

                    'if it doesn't exist we need to locate the information from the API
                    If LKTARecord Is Nothing AndAlso IsTransferRequest Then
                        ' The timeout is 1000 * 60 milliseconds, which is 60 seconds.
                        Const RequestTimeout As Integer = 1000 * 60

                        Dim httpRestClientParameters As New HttpRestClientParameters("RetrieveTuitionApplicants", RequestTimeout)
                        LKTARecord = httpRestClientParameters.TryPostCallToWCF(Of TuitionApplicantLoadRequest, TuitionApplicantLoadReply)(
                            New TuitionApplicantLoadRequest(
                                SchemaCentreDBName,
                                Nothing, Nothing, Nothing, Nothing, Nothing, Nothing,
                                LKTAViewModel.TransferedFrom(), Nothing, Hire_ActivityPlan_ActivityPlanGuid)).TuitionApplicantModelList(0)
                    End If

                    If LKTARecord Is Nothing Then
                        Trace.WriteLine("Failed to locate the transfer from record. Investigation is required.")
                        ' Throwing stops the loop, so any later hires in the collection are not
                        ' loaded.
                        Throw New ArgumentException("Failed to locate the transfer from record. Investigation Required")
                    End If

                    Await LoadLKRecordAsync(LKTARecord, LKTAViewModel)
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Calculate Activity Cost
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Overrides Async Function CalculateValuesAsync() As Task(Of ServerReplyContext)

        ' When ActivityCondition is false, no recalculation happens and success is reported.
        If ActivityCondition Then
            Return Await MyBase.CalculateValuesAsync()

        End If
        Return New ServerReplyContext(ServerReplyMessage.Class_ActionSuccessful)
    End Function

    Public Async Function LoadPupilDiaryAsync() As Task(Of ServerReplyContext)
        ' Search and read-only views return Nothing without contacting the server.
        If IsSearchMode Then Return Nothing
        If IsReadOnly Then Return Nothing
        'load the pupil's diary

        Dim httpRestClientParameters = New HttpRestClientParameters("RetrieveTuitionApplicantDiary")

        'using the request to the remote server, increase the client side timeout of 100 seconds - set the clientside timeout to 5 minutes to fetch the diary from a server that may be in the freezer.
        'retrieve the tuitionapplicant from the server, avoid the client side timeout of 100 seconds

        'populate the request
        Dim RetrieveTuitionApplicantDiary As New TuitionApplicantDiaryLoadRequest(SchemaCentreDBName, ApplicationID)
        Await TuitionApplicantModel.CreateDiaryAsync(httpRestClientParameters.TryPostCallToWCF(RetrieveTuitionApplicantDiary).PupilDiaryModelList)

        ' The work days are copied only when the loaded list is non-empty. An empty load keeps the
        ' existing Diary_ActivityPlanN_WorkDays_List.
        If TuitionApplicantModel.Diary_WorkDaysList.Count > 0 Then
            TuitionApplicantModel.Diary_ActivityPlanN_WorkDays_List.Clear()
            For Each WorkDay In TuitionApplicantModel.Diary_WorkDaysList
                TuitionApplicantModel.Diary_ActivityPlanN_WorkDays_List.Add(WorkDay)
            Next
        End If


        Return New ServerReplyContext(ServerReplyMessage.Class_ActionSuccessful)
    End Function

End Class
