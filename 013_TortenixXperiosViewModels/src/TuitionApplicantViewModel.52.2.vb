Imports HtmlAgilityPack
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class TuitionApplicantViewModel


    ''' <summary>
    ''' Performs client side code after a property has been changed within the model
    ''' </summary>
    ''' <param name="PropertyName"></param>
    ''' <param name="OldValue"></param>
    ''' <param name="SetModified"></param>
    ''' <typeparam name="P"></typeparam>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName
            ' These properties return before the code below runs. They never set the parent
            ' Modified, never trigger CheckCalculationRequired and never reach the base
            ' PropertyModified.
            Case NameOf(AdditionalInformationXML), NameOf(InvoiceTransID)
                Return
            Case NameOf(TuitionApplicantModel.Activity)
                ' Activity and venue changes rebuild the same text, for example "Piano at Main
                ' Hall".
                Narrative = $"{Activity_ActivityDsc} at {VenueName}"
            Case NameOf(TuitionApplicantModel.VenueContactID)
                Narrative = $"{Activity_ActivityDsc} at {VenueName}"
            Case NameOf(TuitionApplicantModel.VATCode)
                VATRate = VATCode_VATCodeLK.VATRate
            Case NameOf(TuitionApplicantModel.ActivityRate)
                ' Exit Select only leaves the Select. The modified flag, calculation check and
                ' base call below still run.
                If ActivityRate_ActivityRateLK Is Nothing Then Exit Select
                ActivityPlanType = ActivityRate_ActivityRateLK.ActivityPlanType
            Case NameOf(TuitionApplicantModel.TeacherID)
                If TeacherID.HasValue Then 'loading a teacher into the record
                    Me.LKTuitionApplicantViewModel.LKTuitionApplicantModel.TeacherFirstName = TeacherID_TeacherLK.FirstName
                    Me.LKTuitionApplicantViewModel.LKTuitionApplicantModel.TeacherLastName = TeacherID_TeacherLK.LastName
                Else
                    ' With no teacher, the names are set to empty strings rather than left as they
                    ' were.
                    Me.LKTuitionApplicantViewModel.LKTuitionApplicantModel.TeacherFirstName = ""
                    Me.LKTuitionApplicantViewModel.LKTuitionApplicantModel.TeacherLastName = ""
                End If
                ' TeacherName is raised in both branches, so clearing the teacher also refreshes
                ' the display.
                RaisePropertyChanged(NameOf(TeacherName))
            Case NameOf(TuitionApplicantModel.StartDate)
                'if the pupil activity is not part of the pupil activity bulk actions which sets its own academic year
                If Not IsInActivity OrElse ItemModel.ObjectState = ObjectStateEnum.[New] Then
                    ' Picks the earliest academic year whose YearEnd is on or after StartDate. For
                    ' years ending at A and then B, a start date after A but not after B gives the
                    ' year ending at B.
                    Dim YearCheck = AcademicYearLK.Where(Function(x) x.YearEnd >= StartDate).OrderBy(Function(x) x.YearEnd).FirstOrDefault
                    If YearCheck Is Nothing Then
                        DisplayMessage("ValidateAsync Start Date", "You have selected an Academic Year yet to be defined")
                        ' Restores the previous start date when no defined academic year ends on
                        ' or after the new one. AcademicYear is left as it was.
                        StartDate = CType(CObj(OldValue), Date?)
                    Else
                        AcademicYear = YearCheck.ID
                    End If
                End If


                If ServiceType_InvoiceFrequency = "T" Then
                    ' Uses AcademicYear as just set above, or the existing value when the year
                    ' lookup was skipped, so the year step must run first.
                    For Each Term In AcademicYearTermLK.Where(Function(x) x.AcademicYear = AcademicYear).OrderBy(Function(x) x.FromDate)
                        ' Takes the first term, in FromDate order, whose ToDate is after
                        ' StartDate. A start date equal to a term's ToDate falls into the next
                        ' term. If no term qualifies, CalculationAcademicYearTerm keeps its old
                        ' value.
                        If StartDate < Term.ToDate Then
                            CalculationAcademicYearTerm = Term.ID
                            RaisePropertyChanged(NameOf(AcademicYearTerm_AcademicYearTermLK))
                            Exit For
                        End If
                    Next
                End If
                ' Raised on every start date change, whether or not the year or term moved.
                RaisePropertyChanged(NameOf(ActivityDate))
        End Select

        'handle updateable viewmodel as audit without modified record
        If ParentUpdateableViewModel IsNot Nothing Then
            If SetModified Then
                ' In Transfer mode the parent is never flagged as modified.
                If DisplayMode <> IPupilActivityViewModel.DisplayModeEnum.Transfer Then
                    ParentUpdateableViewModel.Modified = True
                End If
            End If
        End If

        ' Runs for every property except those returned early above, and before the base handler.
        CheckCalculationRequired(PropertyName)
        ProcessPupilActivityViewModel?.RefreshToolBar(True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)

    End Sub









    Public Async Function LoadTuitionApplicantRemissionEvidenceAsync() As Task(Of ServerReplyContext)
        If EvidenceRequired Then
            Dim LoadResponse = Await TuitionApplicantRemission_TuitionApplicantModel_LookupContact_EvidenceViewModel.LoadEvidenceAsync(New LoadEvidenceRequest() With {.Context = TuitionApplicantRemission_TuitionApplicantModel_LookupContact_EvidenceViewModel.EvidenceContext})
            Return LoadResponse.ServerResponse
        End If
        Return New ServerReplyContext(ServerReplyMessage.Class_ActionSuccessful)
    End Function

    ''' <summary>
    ''' Evidence is asked for when the application's remission requests it.
    ''' </summary>
    Public ReadOnly Property EvidenceRequired As Boolean
        Get
            Return Remission_RequestEvidence
        End Get
    End Property

    Private m_TuitionApplicantRemission_TuitionApplicantModel_LookupContact_EvidenceViewModel As TuitionApplicantRemissionEvidenceViewModel

    ''' <summary>
    ''' The remission evidence of this application (its evidence list loads through it).
    ''' </summary>
    Public ReadOnly Property TuitionApplicantRemission_TuitionApplicantModel_LookupContact_EvidenceViewModel As TuitionApplicantRemissionEvidenceViewModel
        Get
            If m_TuitionApplicantRemission_TuitionApplicantModel_LookupContact_EvidenceViewModel Is Nothing Then
                m_TuitionApplicantRemission_TuitionApplicantModel_LookupContact_EvidenceViewModel = New TuitionApplicantRemissionEvidenceViewModel(Me)
            End If
            Return m_TuitionApplicantRemission_TuitionApplicantModel_LookupContact_EvidenceViewModel
        End Get
    End Property

    Public Async Function ReschedulePupilDiaryAsync() As Task(Of ServerReplyContext)

        Dim httpRestClientParameters = New HttpRestClientParameters("SaveTuitionApplicantService")

        'passing the request to the remote server, avoid the client side timeout of 100 seconds
        'populate the request
        'request the rescheduling of the events after the start date has chnaged - send the request async, don't wait for the reply
        Dim PupilDiaryReschedulingRequest As New TuitionApplicantSaveRequest(TuitionApplicantModel) With
               {
               .AsyncDB = False,
               .SetModified = False,
               .DiaryReschedulePupilDiary_Request = New DiaryReschedulePupilDiaryRequest With {
               .PupilActivity_ApplicationID = TuitionApplicantModel.ApplicationID,
                .PupilActivity_Start = TuitionApplicantModel.StartDate,
                .RestoringWithdrawal = False,
                .RescheduleAfterChangeStart = True
                   }
               }

        'run the update without waiting for the reply as this get handled asynchronously
        Dim ServerPupilDiaryRescheduleASyncReply As ServerSyncReplyModel = Nothing
        ' TryPostCallToWCF runs on a dedicated long-running thread, so the blocking post does not
        ' hold the caller's thread. The method still awaits its completion.
        Await Task.Factory.StartNew(
            Sub()
                ServerPupilDiaryRescheduleASyncReply = httpRestClientParameters.TryPostCallToWCF(PupilDiaryReschedulingRequest)
            End Sub, TaskCreationOptions.LongRunning)

        Return ServerPupilDiaryRescheduleASyncReply

    End Function

    Public Async Function DefineEditStartDateAsync(Optional NewStartDate As Date? = Nothing) As Task(Of ServerReplyContext)

        ' A start date given (the start date change of several applications) becomes this one's.
        If NewStartDate.HasValue Then StartDate = NewStartDate

        Dim httpRestClientParameters = New HttpRestClientParameters("SaveTuitionApplicantService")

        'passing the request to the remote server, avoid the client side timeout of 100 seconds
        'populate the request
        'request the rescheduling of the events after the start date has chnaged - send the request async, don't wait for the reply
        Dim PupilDiaryEditRequest As New TuitionApplicantSaveRequest(TuitionApplicantModel) With
               {
               .AsyncDB = False,
               .SetModified = False,
               .DiaryDefineEditStartDate_Request = New DiaryDefineEditStartDateRequest() With {
               .PupilActivity_ApplicationID = TuitionApplicantModel.OriginalApplicationFK,
                .PupilActivity_Start = TuitionApplicantModel.StartDate
                   }
               }

        'run the update without waiting for the reply as this get handled asynchronously
        Dim ServerPupilDiaryEditASyncReply As ServerSyncReplyModel = Nothing
        Await Task.Factory.StartNew(
            Sub()
                ServerPupilDiaryEditASyncReply = httpRestClientParameters.TryPostCallToWCF(PupilDiaryEditRequest)
            End Sub, TaskCreationOptions.LongRunning)

        'update the diary
        Return Await ReschedulePupilDiaryAsync()

    End Function


    Public Async Function LoadAssociatedLookupHireAsync() As Task(Of ServerReplyContext)
        'load the pupil's diary
        Dim LoadResponse = Await LKTuitionApplicantViewModel.LoadLKTuitionApplicantAsync(New LoadLKViewModelRequest(Of LKTuitionApplicantModel) With
                                                          {
                                                           .ID = LKTuitionApplicantViewModel.ID
                                                          })
        ' A failed load returns before any properties are copied onto TuitionApplicantModel.
        If LoadResponse.ServerResponse.ServerReplyMessage <> ServerReplyMessage.Class_ActionSuccessful Then Return LoadResponse.ServerResponse

        'update the tuition applicant record in the view model with the lktuitionapplicantmodel record
        If Not ApplyPropertyUpdatesFromModel(LKTuitionApplicantViewModel.LKTuitionApplicantModel, TuitionApplicantModel) Then
            Return CreateClassCommandFailedServerResponse()
        End If
        Return CreateClassCommandUpdateSuccessfulServerResponse()
    End Function
    Public Async Function LoadTuitionDiaryInfoAsync() As Task(Of ServerReplyContext)
        'load the pupil's diary
        Dim LoadResponse = Await LoadPupilDiaryAsync()
        ' Diary lookups load only after the pupil's diary has loaded successfully.
        If LoadResponse.ServerReplyMessage <> ServerReplyMessage.Class_ActionSuccessful Then Return LoadResponse

        'load the lookups
        Return Await LoadDiaryAsync(ActivityPlanYear)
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
        TuitionApplicantModel?.Diary_ActivityPlanN_Calendar_List.Clear()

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
                TuitionApplicantModel?.Diary_ActivityPlanN_Calendar_List.Add(Diary_SessionList.FirstOrDefault(Function(x) x.Weekend AndAlso x.CalendarModelType = CalendarModel.CalendarTypeEnum.Working))
            ElseIf ActivityPlan_ActivityPlanYear_WorkdaySessionLK.WorkDayList.Any(Function(x) x = Calday) AndAlso Diary_SessionList.Any(Function(x) Not x.Weekend) AndAlso LKDiariesViewModelList.Any(Function(x) x.CalendarTypeFlag AndAlso x.EventDay = Calday) Then
                TuitionApplicantModel?.Diary_ActivityPlanN_Calendar_List.Add(Diary_SessionList.FirstOrDefault(Function(x) Not x.Weekend AndAlso x.CalendarModelType = CalendarModel.CalendarTypeEnum.Working))
            End If
            Calday = Calday.AddDays(1)
        Loop

        DisplayProgressIcon = False

        Return New ServerReplyContext(ServerReplyMessage.Class_ActionSuccessful)
    End Function

End Class
