Option Strict On

Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports VelneNor.SDKCore.Common
Imports VelneNor.SDKCore.EmailDocument
Imports VelneNor.SDKCore.PdfDocument
Imports SkiaSharp

Partial Public Class ActivityPlanViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup
    Implements IActivityClientViewModel
    Implements IExcelViewModel

#Region "Client Facing Functions"

    Private Async Function CreateNewActivityPlanYearAsync(ActivityPlanViewModel As ActivityPlanViewModel) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim oReply As ServerReplyContext

        ' A new diary editor replaces any earlier one on every call. Group tutor plans may not
        ' change teacher, and single-teacher service types may not have more than one teacher.
        EditDiaryInfoViewModel = New EditDiaryInfoViewModel(RootViewModel, Me) With {
                .Duration = 20,
                .ScheduledTime = CDate("09:00"),
                .DayNo = 0,
                .TeacherLK = Me.TeacherLK,
                .TaskResultLK = Me.TaskResultLK,
                .TeacherContractLK = Me.TeacherContractLK,
                .AllowMultiTeacher = Not ServiceTypeModel.IsSingleTeacherServiceType(CType(ActivityPlanViewModel.ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)),
                .AllowTeacherChange = Not (ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.GroupTutor)}

        Dim ActivityPlanYearViewModel As ActivityPlanYearViewModel = Nothing

        Dim LKAcademicYearTermViewModel As LKAcademicYearViewModel = Nothing
        LKAcademicYearTermViewModel = Me.AcademicYearLK.Where(Function(FInstance) FInstance.ID = Me.AcademicYear).FirstOrDefault()
        ' If the current academic year is missing from the lookup, the year list is not
        ' reloaded, and the copy-or-default choice below uses whatever years are already
        ' loaded.
        If IsNothing(LKAcademicYearTermViewModel) = False Then
            oReply = Await ActivityPlanViewModel.LoadCurrentYearActivityPlanYearLookupAsync(LKAcademicYearTermViewModel)
        End If

        If ActivityPlanViewModel.ActivityPlanYearViewModelCollection.VmList.Count > 0 Then

            ' Check if there is a previous activity plan year
            Dim activtiyPlanYearPrevious As ActivityPlanYearViewModel = Nothing

            ' The year with the highest Year value is the source to copy from. The Count check
            ' above means this is never Nothing.
            activtiyPlanYearPrevious = ActivityPlanViewModel.ActivityPlanYearViewModelCollection.VmList().OrderByDescending(Function(AP) AP.AcademicYear_AcademicYearNo).FirstOrDefault()

            ' Frequency, rate and discount come from the previous year. Status and confirmed
            ' date are set afresh, as in the default branch.
            Dim oActivityPlanYearModel As New ActivityPlanYearModel With {
                .AcademicYear = AcademicYear,
                .ActivityPlan = ActivityPlanViewModel.ActivityPlan,
                .Frequency = activtiyPlanYearPrevious.Frequency,
                .Status = "C",
                .ActivityRate = activtiyPlanYearPrevious.ActivityRate,
                .ConfirmedDate = System.DateTime.Now,
                .Discount = activtiyPlanYearPrevious.Discount,
                .DiscountType = activtiyPlanYearPrevious.DiscountType
                }
            ActivityPlanYearViewModel = New ActivityPlanYearViewModel(ActivityPlanViewModel.ActivityPlanYearViewModelCollection, True, oActivityPlanYearModel, Nothing, False)

            oReply = Await activtiyPlanYearPrevious.LoadDiaryAsync

            Dim oDiaryViewModel As DiaryViewModel = Nothing

            'Diary Schedule Owner
            If ActivityPlanViewModel.VenueID IsNot Nothing Then
                ' The newest diary entry by date is the template. It is matched on venue when
                ' the plan has one, otherwise on its debtor. It is Nothing when no entry matches.
                oDiaryViewModel = Me.ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList().Where(Function(DV) Nullable.Equals(DV.Owner, ActivityPlanViewModel.VenueID)).OrderByDescending(Function(DV) DV.StartDateTime).FirstOrDefault()
            Else
                oDiaryViewModel = Me.ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList().Where(Function(DV) Nullable.Equals(DV.Owner, ActivityPlanViewModel.Debtor)).OrderByDescending(Function(DV) DV.StartDateTime).FirstOrDefault()
            End If

            Me.EditDiaryInfoViewModel.SelectedActivity = oDiaryViewModel

            Me.EditDiaryInfoViewModel.InitEdit()
        Else

            ' With no earlier year to copy, frequency falls back to "W" and no rate or
            ' discount is set.
            Dim oActivityPlanYearModel As New ActivityPlanYearModel With {
                .AcademicYear = AcademicYear,
                .ActivityPlan = ActivityPlanViewModel.ActivityPlan,
                .Frequency = "W",
                .Status = "C",
                .ConfirmedDate = System.DateTime.Now
                }
            ActivityPlanYearViewModel = New ActivityPlanYearViewModel(ActivityPlanViewModel.ActivityPlanYearViewModelCollection, True, oActivityPlanYearModel, Nothing, False)

            'Add scheduleOwner
            If ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Teacher Then
                Me.EditDiaryInfoViewModel.AddTeacher(ScheduleOwnerID)
            End If

            If ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.ExternalOrganisation Then
                ' External organisation plans start on the first variable-fee rate. This is
                ' Nothing when no such rate is available.
                ActivityPlanYearViewModel.ActivityRate_ActivityRateLK = ActivityPlanYearViewModel.AvailableActivityRateLK.Where(Function(AR) AR.IsVariableFee = True).FirstOrDefault()
                Me.RaisePropertyChanged("ActivityRate_ActivityRateLK")
                Me.RaisePropertyChanged("AvailableActivityRateLK")
            End If

            ' The copy branch leaves the day number to InitEdit. Only default plans are forced
            ' to day 1.
            Me.EditDiaryInfoViewModel.DayNo = 1

        End If

        ' The new year starts with no organisation teachers.
        ActivityPlanYearViewModel.OrgTeachers = New Dictionary(Of Guid, String)

        'Edit Mode
        ActivityPlanYearViewModel.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.EditMode

        'Set Term Values

        ActivityPlanYearViewModel.Term1Sessions = 0
        ActivityPlanYearViewModel.Term2StartDate = Nothing
        ActivityPlanYearViewModel.Term2Sessions = 0
        ActivityPlanYearViewModel.Term2StartDate = Nothing
        ActivityPlanYearViewModel.Term3Sessions = 0
        ActivityPlanYearViewModel.Term3StartDate = Nothing
        ActivityPlanYearViewModel.Term4Sessions = 0
        ActivityPlanYearViewModel.Term4StartDate = Nothing
        ActivityPlanYearViewModel.Term5Sessions = 0
        ActivityPlanYearViewModel.Term5StartDate = Nothing
        ActivityPlanYearViewModel.Term6Sessions = 0
        ActivityPlanYearViewModel.Term6StartDate = Nothing

        ' For charge basis "Y" or "P", the academic year's default sessions and first session
        ' all go into term 1, and terms 2 to 6 stay at zero.
        If ActivityPlanYearViewModel.ActivityRate_ActivityRateChargeBasis = "Y" OrElse ActivityPlanYearViewModel.ActivityRate_ActivityRateChargeBasis = "P" Then
            ActivityPlanYearViewModel.Term1Sessions = Me.LKAcademicYearViewModel.DefaultSessions
            ActivityPlanYearViewModel.Term1StartDate = Me.LKAcademicYearViewModel.DefaultFirstSession
        Else
            ' Terms are filled by TermNo. A TermNo outside 1 to 6 is ignored, and a term
            ' missing from the list keeps zero sessions and no start date.
            For Each oAYT As LKAcademicYearTermViewModel In Me.LKAcademicYearTermViewModelList
                Select Case oAYT.TermNo
                    Case 1
                        ActivityPlanYearViewModel.Term1Sessions = oAYT.DefaultSessions
                        ActivityPlanYearViewModel.Term1StartDate = oAYT.DefaultFirstSession

                    Case 2
                        ActivityPlanYearViewModel.Term2Sessions = oAYT.DefaultSessions
                        ActivityPlanYearViewModel.Term2StartDate = oAYT.DefaultFirstSession

                    Case 3
                        ActivityPlanYearViewModel.Term3Sessions = oAYT.DefaultSessions
                        ActivityPlanYearViewModel.Term3StartDate = oAYT.DefaultFirstSession

                    Case 4
                        ActivityPlanYearViewModel.Term4Sessions = oAYT.DefaultSessions
                        ActivityPlanYearViewModel.Term4StartDate = oAYT.DefaultFirstSession

                    Case 5
                        ActivityPlanYearViewModel.Term5Sessions = oAYT.DefaultSessions
                        ActivityPlanYearViewModel.Term5StartDate = oAYT.DefaultFirstSession

                    Case 6
                        ActivityPlanYearViewModel.Term6Sessions = oAYT.DefaultSessions
                        ActivityPlanYearViewModel.Term6StartDate = oAYT.DefaultFirstSession
                End Select
            Next
        End If

        'Load DiaryItems 
        ActivityPlanYearViewModel.DiaryItemsLoaded = True
        Await ActivityPlanViewModel.ActivityPlanYearViewModelCollection.SetCurrentListItemAsync(ActivityPlanYearViewModel)

        Me.EditDiaryInfoViewModel.AllowAddTeacher = Not (ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.GroupTutor)

        Dim obj As New ServerReplyContext()

        ' Cost is recalculated only for external organisation and staff cost plans. Other
        ' plans return a new, empty reply, and the replies from the lookup and diary loads are
        ' never returned.
        If ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.ExternalOrganisation OrElse
                ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.StaffCost Then
            obj = Await ActivityPlanYearViewModel.RecalculateCostAsync
        End If

        ActivityPlanViewModel.RaisePropertyChanged("CurrentActivityPlanYearViewModel")
        ActivityPlanYearViewModel.RefreshVisibles()

        Return obj

    End Function


    ''' <summary>
    ''' The order matters: years are saved, then plans, then years again, waiting lists and
    ''' finally service agreements. The first failed reply is returned and the later steps are
    ''' skipped.
    ''' </summary>
    ''' <summary>
    ''' Add Activity: a new plan of the schedule's owner is made ready in NewActivityPlanViewModel
    ''' (a school's or centre's schedule gives it its venue; CopyFrom, when given, lends its
    ''' description, service type, activity, ledger and VAT codes), with its first year for the
    ''' current academic year (CreateNewActivityPlanYearAsync), and the list goes into Mode.
    ''' CommitNewActivityAsync adds it to the list; nothing is saved before.
    ''' </summary>
    Private Async Function CreateNewActivityAsync(Mode As ActivityPlanModeEnum, CopyFrom As ActivityPlanViewModel) As Task(Of ServerReplyContext)
        Dim NewModel As New ActivityPlanModel
        If ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.School OrElse ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Centre Then NewModel.VenueID = ScheduleOwnerID
        If CopyFrom IsNot Nothing Then
            NewModel.ActivityPlanDsc = CopyFrom.ActivityPlanDsc
            NewModel.ServiceType = CopyFrom.ServiceType
            NewModel.Activity = CopyFrom.Activity
            NewModel.LedgerCode = CopyFrom.LedgerCode
            NewModel.VATCode = CopyFrom.VATCode
        End If
        NewActivityPlanViewModel = New ActivityPlanViewModel(Me, False, NewModel) With {.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode}
        ActivityPlanMode = Mode
        Return Await CreateNewActivityPlanYearAsync(NewActivityPlanViewModel)
    End Function

    ''' <summary>
    ''' Commit of a plan made by CreateNewActivityAsync: it joins the list, and the list's plans are
    ''' saved with their years (UpdateActivityPlansAsync); its year's sessions are then made in the
    ''' schedule's diary (DiariseNewActivityAsync), to be stored with the card's save, and it is the
    ''' current plan. A failed save takes it off the list again, and the plan stays in
    ''' NewActivityPlanViewModel to be mended.
    ''' </summary>
    Private Async Function CommitNewActivityAsync() As Task(Of ServerReplyContext)
        Dim NewPlan = NewActivityPlanViewModel
        VmList.Add(NewPlan)
        Dim Reply = Await UpdateActivityPlansAsync()
        If Not Reply.Success Then
            VmList.Remove(NewPlan)
            DisplayErrorMessage("Create Activity Plan", Reply.ErrorContext)
            Return Reply
        End If
        Dim NewYear = NewPlan.ActivityPlanYearViewModelCollection.CurrentListViewModel
        If NewYear IsNot Nothing Then
            Reply = Await NewYear.DiariseNewActivityAsync(LKAcademicYearViewModel)
            If Not Reply.Success Then DisplayErrorMessage("Create Activity Plan", Reply.ErrorContext)
        End If
        NewActivityPlanViewModel = Nothing
        NewPlan.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetToLast)
        Return Reply
    End Function

    ''' <summary>
    ''' The venue popup's choice (SelectVenue): the new plan takes the chosen school or centre as its
    ''' venue, and the list goes back to creating it.
    ''' </summary>
    Private Sub SelectedPopupContactList(Venue As ILKBaseViewModel)
        If Venue IsNot Nothing AndAlso NewActivityPlanViewModel IsNot Nothing Then NewActivityPlanViewModel.VenueID = Venue.ID
        ActivityPlanMode = ActivityPlanModeEnum.CreateMode
        ToolbarCoordinator.RequestToolbarRefresh()
    End Sub

    ''' <summary>
    ''' After Delete Makeup on a registered school's plan (category 11): the activity finishes with its
    ''' last remaining session, so the plan's end date moves to it.
    ''' </summary>
    Private Sub UpdateSchoolDates(Entries As List(Of DiaryViewModel))
        Dim LastSession = Entries.Where(Function(x) x.ItemModel Is Nothing OrElse Not x.ItemModel.IsDeleted).Max(Function(x) x.StartDateTime)
        If LastSession IsNot Nothing Then CurrentListViewModel.EndDate = LastSession.Value.Date
    End Sub

    ''' <summary>
    ''' After Delete Makeup on any other plan: an unregistered school activity keeps no finish date
    ''' of its own, so the plan's end date is cleared.
    ''' </summary>
    Private Sub ClearUnregisteredSchoolActivityDates(Entries As List(Of DiaryViewModel))
        CurrentListViewModel.EndDate = Nothing
    End Sub

    Public Async Function UpdateActivityPlansAsync() As Task(Of ServerReplyContext)
        Dim obj As ServerReplyContext

        For Each oVM As ActivityPlanViewModel In Me.VmList

            If oVM.ActivityPlanYearViewModelCollection IsNot Nothing Then
                obj = Await oVM.ActivityPlanYearViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.ClientSave)
                If obj.Success = False Then
                    Return obj
                End If
            End If
        Next

        ' Plans are saved after their years and before the second pass below.
        obj = Await Me.UpdateListAsync(DataEnums.ObjectStateActionEnum.ClientSave)
        If obj.Success = False Then
            Return obj
        End If

        'Load items in prevent duplicates -> delete + add when saving
        For Each oVM As ActivityPlanViewModel In Me.VmList
            If oVM.ActivityPlanYearViewModelCollection IsNot Nothing Then
                ' This pass runs after the plan save, so it sees the saved plans.
                obj = Await oVM.ActivityPlanYearViewModelCollection.UpdateActivityPlanYearsAsync
                If obj.Success = False Then
                    Return obj
                End If
            End If

            If Me.WaitingListViewModelCollection IsNot Nothing Then
                obj = Await Me.WaitingListViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.ClientSave)
                If obj.Success = False Then
                    Return obj
                End If
            End If

            'Load in order to prevent duplicate addd
            oVM.Modified = False
        Next

        ' Service agreements are saved once, after every plan is done.
        If Me.SLAViewModelCollection IsNot Nothing Then
            obj = Await Me.SLAViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.ClientSave)
            If obj.Success = False Then
                Return obj
            End If
        End If

        ' With no service agreements, this is the reply from the last save that ran. After the
        ' plan save above it is never Nothing.
        Return obj
    End Function

#End Region

End Class
