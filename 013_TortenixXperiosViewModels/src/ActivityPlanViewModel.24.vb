Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore

Partial Public Class ActivityPlanViewModel


    Public Async Function UpdateLKDataAsync(ActivityPlanProxy As ActivityPlanProxy) As Task

        If Me.ItemModel.WasAddedOrModified Then

            Dim cm = New ActivityPlanModel With {
               .ActivityPlan = Me.ActivityPlan,
               .ActivityPlanDsc = Me.ActivityPlanDsc,
               .ContactCategory = Me.ContactCategory,
               .ServiceType = Me.ServiceType,
               .Debtor = Me.Debtor,
               .VenueID = Me.VenueID,
               .StartDate = Me.StartDate,
               .EndDate = Me.EndDate,
               .Activity = Me.Activity,
               .GroupID = Me.GroupID,
               .Audition = Me.Audition,
               .EventID = Me.EventID,
               .ExamSession = Me.ExamSession,
               .LedgerCode = Me.LedgerCode,
               .VATCode = Me.VATCode,
               .LinkedToTerms = Me.LinkedToTerms,
               .IgnoreBankHolidays = Me.IgnoreBankHolidays,
               .SchoolID = Me.SchoolID,
               .CentreID = Me.CentreID
           }
            Await ActivityPlanProxy.UpdateActivityPlanToSyncAsync(True, cm)
        Else
            If Me.ItemModel.WasDeleted Then
                Await ActivityPlanProxy.DeleteActivityPlanToSyncAsync(True, Me.ActivityPlan)
            End If
        End If

    End Function


    Public Overloads Async Function DeleteActivityPlanAsync() As Task(Of ServerReplyContext)


        Dim reply = New ServerReplyContext
        ' Plan years go first, and each takes its diaries with it, so the plan is marked deleted
        ' only after every year loaded. A failed load exits the loop, but years handled before the
        ' failure stay marked as deleted.
        For Each ActivityPlanYearViewModel In Me.ActivityPlanYearViewModelCollection.VmList

            'make sure it is attached to a model
            If ActivityPlanYearViewModel.ItemModel Is Nothing Then
                reply = Await ActivityPlanYearViewModel.GetItemAsync(0)
                ' The failed reply is returned as is, so the check at the end skips marking this
                ' plan deleted.
                If Not reply.Success Then Exit For
            End If

            'mark any diaries as deleted
            For Each DiaryViewModel In Me.ParentCollection.DiaryViewModelCollection.VmList.Where(Function(e) e.ActivityPlan = ActivityPlanYearViewModel.ActivityPlan)

                'make sure it is attached to a model
                If DiaryViewModel.ItemModel Is Nothing Then
                    ' This load's reply is ignored. A diary that still has no model is skipped by
                    ' the null-conditional call below.
                    Await DiaryViewModel.GetItemAsync(0)
                End If

                DiaryViewModel.ItemModel?.MarkAllAsDeleted()

            Next

            'mark as deleted
            ActivityPlanYearViewModel.ItemModel.MarkAllAsDeleted()

            ' Only Curriculum and SchoolClub plans have their SLA updated for the deleted year.
            If Me.ActivityPlanYearViewModelCollection.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Curriculum _
                 OrElse Me.ActivityPlanYearViewModelCollection.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.SchoolClub Then
                Await ActivityPlanYearViewModel.ManageSLAChangeAsync(True)
            End If

        Next

        If reply.Success Then
            'mark this as deleted
            Me.ItemModel.MarkAllAsDeleted()
        End If

        Return reply

    End Function

    Public Async Function LoadActivityPlanSummaryAsync() As Task(Of ServerReplyContext)

        'careful with this function as no simple checks that appointment has the correct badges etc.

        If Me.StartDate < Me.ParentCollection.LKAcademicYearViewModel.YearEnd AndAlso Me.EndDate IsNot Nothing _
            AndAlso Me.EndDate < Me.ParentCollection.LKAcademicYearViewModel.YearStart Then Return New ServerReplyContext


        Using ActivityPlanProxy As New ActivityPlanProxy
            Dim reply = Await ActivityPlanProxy.LoadActivityPlanSummary(Me.ActivityPlan, Me.ParentCollection.LKAcademicYearViewModel.YearStart, Me.ServiceType_ServiceTypeCategory, Me.ParentCollection.ScheduleOwnerType, Me.ParentCollection.ScheduleOwnerID)
            If reply.Success Then
                If reply.ReplyObject IsNot Nothing Then

                    Dim ActivityPlanDairySummaryModel = reply.ReplyObject

                    'set the current status to that of the appointment
                    CurrentActivityPlanYear_Status = ActivityPlanDairySummaryModel.Status


                    ' Day name, day number and Time all come from StartDateTime converted to
                    ' local time. DayNo follows DayOfWeek, where Sunday is 0.
                    DayName = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.GetAbbreviatedDayName(Globalization.CultureInfo.CurrentCulture.Calendar.GetDayOfWeek(ActivityPlanDairySummaryModel.StartDateTime.ToLocalTime))
                    DayNo = CInt(ActivityPlanDairySummaryModel.StartDateTime.ToLocalTime.DayOfWeek)
                    ' "hh" is the 12-hour clock and "tt" adds the AM/PM mark, so 14:30 shows as
                    ' "02:30 PM".
                    Time = ActivityPlanDairySummaryModel.StartDateTime.ToLocalTime.ToString("hh:mm tt")
                    Duration = CoreFunctions.MinutesAsHoursAndMinutes(ActivityPlanDairySummaryModel.Duration)


                    TeacherSummaryList = ActivityPlanDairySummaryModel.TeacherSummaryList
                    PrimaryTeacher = ActivityPlanDairySummaryModel.PrimaryTeacher
                    TeacherFirstDiaryDate = ActivityPlanDairySummaryModel.TeacherFirstDiaryDate
                    TeacherLastDiaryDate = ActivityPlanDairySummaryModel.TeacherLastDiaryDate
                    MasterOwnerFirstDiaryDate = ActivityPlanDairySummaryModel.MasterOwnerFirstDiaryDate
                    MasterOwnerLastDiaryDate = ActivityPlanDairySummaryModel.MasterOwnerLastDiaryDate
                    ConfirmedLastDiaryDate = ActivityPlanDairySummaryModel.ConfirmedLastDiaryDate
                    NoOfSessions = ActivityPlanDairySummaryModel.NoOfSessions
                    NoffSessionsToDate = ActivityPlanDairySummaryModel.NoffSessionsToDate
                    NoOfSessionsDelivered = ActivityPlanDairySummaryModel.NoOfSessionsDelivered

                    ' CurrentTeacherNames is not assigned above, so bindings are told to re-read
                    ' it after the teacher fields change.
                    RaisePropertyChanged("CurrentTeacherNames")

                End If

            End If

            Return reply

        End Using


    End Function


    Public Overloads Async Function LoadCurrentYearActivityPlanYearLookupAsync(ByVal LKAcademicYearViewModel As LKAcademicYearViewModel) As Task(Of ServerReplyContext)

        Dim reply = Await Me.ParentCollection.CoreWarehouse_LKModelListAsync(LKAcademicYearViewModel, LKModelListEnum.ActivityPlanYear, ApplicationPkg.UserSchoolID, 0, Nothing)
        If reply.Success Then

            Dim ActivityPlanYearProxy As New ActivityPlanYearProxy


            ' Both loads run at the same time. Neither waits for the other to finish.
            Dim replytm = Await Task.WhenAll(
                ActivityPlanYearProxy.LoadDiaryRelationalDetailsWithViewModelAsync(Me),
                Me.ManageLKModelsChangesAsync(DirectCast(reply, ServerLKModelListReplyContext(Of LKActivityPlanYearModel)).ReplyList)
                )

            ' Only the first failed reply from the two tasks is merged into the lookup reply.
            reply.MergeFromFirstFailedReply(replytm)
            ' The plan's year of this academic year (the only one ManageLKModelsChangesAsync keeps) becomes
            ' the current year, which the callers read next.
            Dim LoadedYear = Me.ActivityPlanYearViewModelCollection.VmList.FirstOrDefault
            If LoadedYear IsNot Nothing Then Await Me.ActivityPlanYearViewModelCollection.SetCurrentListItemAsync(LoadedYear)


        End If

        Return reply

    End Function


    Public Overloads Async Function LoadPupilListLookupAsync() As Task(Of ServerReplyContext)


        Return Await Me.LoadPupilListLookupAsync(Me.CurrentActivityPlanYearViewModel)

    End Function

    ''' <summary>
    ''' The academic year the plan belongs to, by its start date: the year in which that academic
    ''' year starts (the configuration's StartAcademicYearMonth).
    ''' </summary>
    Public ReadOnly Property Academic_Year_No As Integer
        Get
            Dim StartMonth As Integer = If(XperiosViewModel.CurrentConfiguration?.StartAcademicYearMonth, 1)
            If StartMonth < 1 OrElse StartMonth > 12 Then StartMonth = 1
            Return If(StartDate.Month >= StartMonth, StartDate.Year, StartDate.Year - 1)
        End Get
    End Property

    ''' <summary>
    ''' True for a plan whose service type is not tuition; Nothing while the plan has no service type.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_NonTuitionActivity As Boolean?
        Get
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Not ServiceTypeModel.IsTuitionServiceType(CType(ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum))
        End Get
    End Property

    ''' <summary>
    ''' Brings the plan's year collection in line with the plan years of LKModelList that belong to
    ''' this plan: those the collection lacks are added, and years the list no longer holds leave
    ''' the collection. Years already held keep their view models (and any edits). A year added here
    ''' reads its diary too (LoadDiaryAsync): LoadDiaryRelationalDetailsWithViewModelAsync, which runs
    ''' beside this, reads the diary of the years held when it starts only.
    ''' </summary>
    Public Async Function ManageLKModelsChangesAsync(LKModelList As List(Of LKActivityPlanYearModel)) As Task(Of ServerReplyContext)
        Dim PlanYears = LKModelList.Where(Function(x) x.ActivityPlan = Me.ActivityPlan).ToList

        For Each ActivityPlanYearViewModel In Me.ActivityPlanYearViewModelCollection.VmList.Where(Function(x) Not PlanYears.Any(Function(m) m.ActivityPlanYear = x.ActivityPlanYear)).ToList
            Me.ActivityPlanYearViewModelCollection.VmList.Remove(ActivityPlanYearViewModel)
        Next

        For Each LKModel In PlanYears
            If Not Me.ActivityPlanYearViewModelCollection.VmList.Any(Function(x) x.ActivityPlanYear = LKModel.ActivityPlanYear) Then
                Dim NewYear As New ActivityPlanYearViewModel(Me.ActivityPlanYearViewModelCollection, True, Nothing, New LKActivityPlanYearViewModel With {.LKActivityPlanYearModel = LKModel}, False)
                Dim Reply As ServerReplyContext = Await NewYear.InitialiseDataloadAsync
                If Reply.Success Then Reply = Await NewYear.LoadDiaryAsync()
                If Not Reply.Success Then Return Reply
            End If
        Next

        Return New ServerReplyContext
    End Function

End Class
