' Prepares a year of an activity plan for editing. It picks a starting week, finds the first
' matching diary entry from that week on, and builds an edit view model seeded with that entry and
' the plan's lookups. It then keeps the original teachers, day, schedule time and duration, and
' posts change notices to the UI thread. PrepareForEdit reads the week-start list that
' LoadWeekStart builds, so that list must be loaded first. GetPupilList gathers the pupils for the
' year's schedule, with a filter chosen by the plan's service type category.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanYearViewModel

    Public Sub PrepareForEdit()
        Dim SelectedActivity As DiaryViewModel = Nothing

        ' Subtracting DayOfWeek gives this week's Sunday: on a Wednesday (DayOfWeek 3) it steps
        ' back 3 days. The list is in session order, so this takes the first session on or after
        ' that Sunday.
        Dim StartWeekStart = Me.m_WeekStartList.Where(Function(x) x.WeekStartDate >= Date.Now.Date.AddDays(-Date.Now.DayOfWeek)).FirstOrDefault
        If StartWeekStart Is Nothing Then
            ' When every week lies in the past, fall back to the first session. An empty list
            ' leaves the selection as Nothing.
            StartWeekStart = Me.m_WeekStartList.FirstOrDefault
        End If
        Me.SelectedWeekStart = StartWeekStart

        ' Plans with a venue look for entries owned by that venue; the others look for teacher
        ' entries.
        If Me.ActivityPlanViewModel.VenueID IsNot Nothing Then
            If SelectedWeekStart Is Nothing Then
                ' With no week start, take the year's earliest venue entry. Otherwise take the
                ' earliest one from the selected week on. Either may be Nothing.
                SelectedActivity = Me.ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList.Where(Function(x) x.ActivityPlanYear = Me.ActivityPlanYear AndAlso x.Owner = ActivityPlanViewModel.VenueID).OrderBy(Function(x) x.StartDateTime).FirstOrDefault
            Else
                SelectedActivity = Me.ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList.Where(Function(x) x.ActivityPlanYear = Me.ActivityPlanYear AndAlso x.Owner = ActivityPlanViewModel.VenueID).OrderBy(Function(x) x.StartDateTime).Where(Function(x) x.StartDateTime >= SelectedWeekStart.WeekStartDate).FirstOrDefault
            End If

        Else
            ' The null check on SelectedWeekStart inside the lambda folds both venue branches'
            ' cases into one query.
            SelectedActivity = Me.ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList.Where(Function(x) x.ActivityPlanYear = Me.ActivityPlanYear AndAlso x.ContactCategory = ContactCategoryEnum.Teacher).OrderBy(Function(x) x.StartDateTime).Where(Function(x) SelectedWeekStart Is Nothing OrElse x.StartDateTime >= SelectedWeekStart.WeekStartDate).FirstOrDefault
        End If

        Me.ActivityPlanViewModelCollection.EditDiaryInfoViewModel = New EditDiaryInfoViewModel(Me.RootViewModel, Me) With {
            .SelectedActivity = SelectedActivity,
            .TeacherLK = Me.ActivityPlanViewModel.TeacherLK,
            .TeacherContractLK = Me.ActivityPlanViewModel.TeacherContractLK,
            .TaskResultLK = Me.ActivityPlanViewModel.TaskResultLK
        }

        ' InitEdit runs only after the With initializer has set the selected entry and the
        ' lookups.
        Me.EditDiaryInfoViewModel.InitEdit()

        ' Rebuilt on each call, keyed by teacher owner.
        Me.OrgTeachers = New Dictionary(Of Guid, String)
        If Me.ActivityPlanViewModel.VenueID IsNot Nothing Then
            If SelectedActivity IsNot Nothing Then
                If SelectedActivity.ChildTeacherDiaryViewModelList IsNot Nothing Then
                    For Each item In SelectedActivity.ChildTeacherDiaryViewModelList
                        ' Child entries may share an owner, and Dictionary.Add throws on a
                        ' duplicate key, so only the first one is kept.
                        If Not Me.OrgTeachers.ContainsKey(item.Owner) Then Me.OrgTeachers.Add(item.Owner, item.TeacherHash)
                    Next
                End If
            End If
        Else
            If SelectedActivity IsNot Nothing Then
                ' The dictionary was just created, so this single Add cannot hit a duplicate.
                Me.OrgTeachers.Add(SelectedActivity.Owner, SelectedActivity.TeacherHash)
            End If

        End If


        '編輯用的原始資料
        Me.OrgDayNo = Me.EditDiaryInfoViewModel.DayNo
        ' Read after InitEdit, so these hold the values it loaded.
        Me.OrgScheduleTime = Me.EditDiaryInfoViewModel.ScheduleTimeUTC
        Me.OrgDuration = Me.EditDiaryInfoViewModel.Duration

        ' Post queues the notices on the UI thread and returns at once, so they are raised after
        ' PrepareForEdit has finished.
        Bootstrapper.UIThread_Context.Post(Sub()
                                               Me.RaisePropertyChanged("EditDiaryInfoViewModel")
                                               Me.EditDiaryInfoViewModel.RaisePropertyChanged("DayNo")
                                           End Sub, Nothing)

    End Sub

    Private Sub LoadWeekStart()
        m_WeekStartList = New List(Of WeekStartViewModel)

        ' For category 11, every non-deleted, non-make-up entry of the year counts, whatever its
        ' contact category. Entries without a start time are also kept.
        If Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = 11 Then
            ' The If yields False for deleted entries before the year is compared.
            For Each dvm In Me.ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList.Where(Function(x) If(x.ObjectState = Core.DataEnums.ObjectStateEnum.Delete, False, x.ActivityPlanYear = Me.ActivityPlanYear) AndAlso Not x.MakeUp).OrderBy(Function(x) x.SessionNo)
                m_WeekStartList.Add(New WeekStartViewModel(dvm.SessionNo, dvm.StartDateTime, dvm.AcademicYearTerm_TermNo))
            Next
        Else
            For Each dvm In Me.ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList.Where(Function(x) If(x.ObjectState = Core.DataEnums.ObjectStateEnum.Delete, False, x.ActivityPlanYear = Me.ActivityPlanYear) AndAlso (x.ContactCategory = ContactCategoryEnum.Centre OrElse x.ContactCategory = ContactCategoryEnum.School) AndAlso Not x.MakeUp).OrderBy(Function(x) x.SessionNo)
                ' Centre and school sessions without a start time are skipped.
                If dvm.StartDateTime IsNot Nothing Then m_WeekStartList.Add(New WeekStartViewModel(dvm.SessionNo, dvm.StartDateTime, dvm.AcademicYearTerm_TermNo))
            Next
        End If
    End Sub

    ''' <summary>
    ''' 取得年度排程可用的課程組員/子女名單
    ''' </summary>
    Private Function GetPupilList() As List(Of PupilInfo)
        ' Stays empty when no entry matches, and is never Nothing.
        Dim liRet As New List(Of Models.PupilInfo)

        If Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = 4 Then
            '課程組員
            For Each pav In Me.ActivityPlanViewModel.PupilActivityViewModelCollection.VmList.Where(Function(x) If(x.IsGroupMemberType, DirectCast(x, GroupMemberViewModel).GroupID = Me.ActivityPlanViewModel.GroupID, False) AndAlso x.IsInActivity AndAlso x.AcademicYear = Me.AcademicYear)
                ' The DirectCast relies on the filter having admitted only group-member entries.
                ' Each pupil starts with an empty non-working-time list.
                Dim p_model As New Models.PupilInfo With {.PupilActivityID = pav.ActivityID, .DisplayName = DirectCast(pav, GroupMemberViewModel).PupilID_DisplayName, .StartDate = pav.StartDate, .FinishDate = pav.FinishDate, .Status = pav.Status, .NonWorkingTimeModelList = New List(Of NonWorkingTimeModel)}

                liRet.Add(p_model)
            Next

        ElseIf Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = 2 Then
            '活動參加者
            For Each pav In Me.ActivityPlanViewModel.PupilActivityViewModelCollection.VmList.Where(Function(x) If(x.IsEventDelegateType, DirectCast(x, EventDelegateViewModel).EventID = Me.ActivityPlanViewModel.EventID, False) AndAlso x.IsInActivity)
                ' Unlike the other two branches, event participants are not filtered by academic
                ' year.
                Dim p_model As New Models.PupilInfo With {.PupilActivityID = pav.ActivityID, .DisplayName = DirectCast(pav, EventDelegateViewModel).PupilID_DisplayName, .StartDate = pav.StartDate, .FinishDate = pav.FinishDate, .Status = pav.Status, .NonWorkingTimeModelList = New List(Of NonWorkingTimeModel)}

                liRet.Add(p_model)
            Next
        Else
            '私人導師

            For Each pav In Me.ActivityPlanViewModel.PupilActivityViewModelCollection.VmList.Where(Function(x) If(x.IsTuitionApplicantType, If(DirectCast(x, TuitionApplicantViewModel).ActivityPlan = Me.ActivityPlanViewModel.ActivityPlan, False), False) AndAlso x.IsInActivity AndAlso x.AcademicYear = Me.AcademicYear)
                Dim p_model As New Models.PupilInfo With {.PupilActivityID = pav.ActivityID, .DisplayName = DirectCast(pav, TuitionApplicantViewModel).PupilID_DisplayName, .StartDate = pav.StartDate, .FinishDate = pav.FinishDate, .Status = pav.Status, .NonWorkingTimeModelList = New List(Of NonWorkingTimeModel)}

                liRet.Add(p_model)
            Next
        End If

        ' Entries appear in the order of the source collection. None are sorted or de-duplicated.
        Return liRet
    End Function


End Class
