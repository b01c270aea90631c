' Handles every named command the activity plan screen sends, turning a command string into mode
' changes, lookup loads, checks and calls on the current activity plan, its year collection, its
' pupil collection and the diary collection. Two Select blocks run in turn. The first only sets
' sort orders or loads lookups and never returns, so those commands go on to the second block.
' Most branches in the second block end with a processed reply, and anything unmatched there goes
' to the edit diary view model and then to the base class. Many branches wrap their work in a
' ToolbarCoordinator scope and ask for a toolbar refresh before the scope closes, so the toolbar
' redraws once for the whole change.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosEnums
Imports SkiaSharp

Partial Public Class ActivityPlanViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup
    Implements IActivityClientViewModel
    Implements IExcelViewModel


#Region "Commands"

#Region "Active"
    ''' <summary>
    ''' Param is read as a string. Most matched commands return a CommandReplyContext built with
    ''' True, even when a check stops the work and a message is shown, so the caller sees the
    ''' command as handled. Only a failed year lookup returns the server reply itself, and unmatched
    ''' commands return whatever the base class gives.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        'Do Stuff
        Select Case CStr(Param)
            ' Loads the leave reason lookup so a withdrawal can offer its reasons, then goes on to
            ' the second Select and from there to the base class.
            Case "Withdrawal"
                Await LoadListLookupsAsync(VMActivityPlanListLookupEnum.LeaveReason)
            ' The sort cases only set ApplicationSortOrder on PupilActivityViewModelCollection.
            ' Nothing here returns, so the command also goes through the second Select's Case Else
            ' and the base class call.
            Case "ApplicationSortName"
                PupilActivityViewModelCollection.ApplicationSortOrder = ApplicationSortOrderEnum.ApplcationName

            Case "ApplicationSortDate"
                PupilActivityViewModelCollection.ApplicationSortOrder = ApplicationSortOrderEnum.ApplicationDate

            Case "ApplicationSortActivity"
                PupilActivityViewModelCollection.ApplicationSortOrder = ApplicationSortOrderEnum.ApplicationActivity

            Case "ApplicationSortTeacher"
                PupilActivityViewModelCollection.ApplicationSortOrder = ApplicationSortOrderEnum.ApplicationTeacher
        End Select

        ' Commands matched below mostly return here; none of the first block's strings are listed,
        ' so those reach Case Else.
        Select Case CStr(Param)
            ' Switching between list and grid only changes ActivityPlanDisplayType; the bound view
            ' is left to react to the property.
            Case "ActivityPlanListView"
                ActivityPlanDisplayType = ActivityPlanDisplayTypeEnum.ActivityPlanList
                Return New CommandReplyContext(True)

            Case "ActivityPlanGridView"
                ActivityPlanDisplayType = ActivityPlanDisplayTypeEnum.ActivityPlanGrid
                Return New CommandReplyContext(True)

            Case "AddPupil"
                Await CurrentListViewModel.AddPupilAsync
                Return New CommandReplyContext(True)

            ' An export failure is shown to the user, but the reply still marks the command as
            ' processed.
            Case "Excel"
                Dim parentReturn = ExcelExport()

                If Not (parentReturn.Success) Then
                    DisplayErrorMessage("Excel", parentReturn.ErrorContext)
                End If

                Return New CommandReplyContext(True)

            ' Reloads the user from the server by the current user's id, then writes the screen's
            ' schedule view mode and timeslot interval both into the in-memory CurrentUserModel
            ' and into the fetched model, which is marked modified and sent back. OptionsModified
            ' is cleared only when the fetch succeeded, so a failed fetch leaves the options
            ' flagged as unsaved.
            Case "SaveDiaryOptions"
                Using db As New UserProxy
                    Dim retUser = Await db.GetUserModelAsync(CurrentUserModel.UserID)
                    If retUser.Success Then
                        CurrentUserModel.ScheduleViewMode = Me.ScheduleViewOption
                        CurrentUserModel.TimeslotInterval = Me.TimeslotIntervalOption

                        Dim user = retUser.Model
                        user.ScheduleViewMode = Me.ScheduleViewOption
                        user.TimeslotInterval = Me.TimeslotIntervalOption
                        user.MarkAsModified()

                        Dim retSave = Await db.UpdateUserModelAsync(user)
                        Me.OptionsModified = False
                    End If
                End Using
                Return New CommandReplyContext(True)

            ' Puts the current activity plan into edit mode. When the plan has no current year, a
            ' new year is created, but only after the teacher contract check. Otherwise the
            ' existing year is loaded and prepared.
            Case "EditActivityPlan"
                'check if we need to use a Diary WaitCursor
                Using ToolbarCoordinator.BeginScope
                    ' The mode is set before PrepareToEditActivityPlanAsync runs, and it stays
                    ' EditMode even if the contract check below returns early.
                    ActivityPlanMode = ActivityPlanModeEnum.EditMode
                    Await CurrentListViewModel.PrepareToEditActivityPlanAsync()

                    'check if we need to create a new entry
                    If CurrentListViewModel.ActivityPlanYearViewModelCollection.CurrentListViewModel Is Nothing Then
                        ' For a teacher schedule, a new year needs at least one contract in
                        ' AvailableTeacherContractLK whose StartedActivities is 0; if there is
                        ' none, the message is shown and no year is created.
                        If ScheduleOwnerType = ScheduleOwnerTypeEnum.Teacher AndAlso
                            Me.AvailableTeacherContractLK.Where(Function(cn) cn.StartedActivities = 0).FirstOrDefault Is Nothing Then

                            DisplayMessage("Create Activity Plan", "Before creating a Teacher activity you must first define at least one Contract for this Teacher")
                            Return New CommandReplyContext(True)

                        End If

                        ' Reached only when the plan has no current year and the contract check
                        ' passed.
                        Await CreateNewActivityPlanYearAsync(CurrentListViewModel)

                    Else
                        ' The year is loaded before SelectedWeekStart is cleared and
                        ' PrepareForEdit is called, so editing starts from the loaded data with no
                        ' week selected.
                        Await CurrentListViewModel.ActivityPlanYearViewModelCollection.CurrentListViewModel.EnsureItemLoadedAsync
                        CurrentListViewModel.ActivityPlanYearViewModelCollection.CurrentListViewModel.SelectedWeekStart = Nothing
                        CurrentListViewModel.ActivityPlanYearViewModelCollection.CurrentListViewModel.PrepareForEdit()

                    End If

                    ' Requested inside the scope so the refresh is handled together with the mode
                    ' change when the scope closes.
                    ToolbarCoordinator.RequestToolbarRefresh
                End Using

                Return New CommandReplyContext(True)

            ' Like EditActivityPlan, but the plan itself must load first and the mode becomes
            ' EditRecurrenceMode. CommitActivity later passes that mode as a flag to
            ' CommitExistingActivityAsync.
            Case "EditRecurrence"
                Using ToolbarCoordinator.BeginScope

                    ' If the plan fails to load, the error is shown and the mode is left
                    ' unchanged.
                    Dim data = Await CurrentListViewModel.EnsureItemLoadedAsync
                    If Not (data.Success) Then
                        DisplayErrorMessage("Get Activity Plan Year", data.ErrorContext)
                        Return New CommandReplyContext(True)
                    End If

                    ActivityPlanMode = ActivityPlanModeEnum.EditRecurrenceMode
                    Await CurrentListViewModel.PrepareToEditActivityPlanAsync()

                    'check if we need to create a new entry
                    If CurrentListViewModel.ActivityPlanYearViewModelCollection.CurrentListViewModel Is Nothing Then
                        ' A teacher contract counts as available when none of its
                        ' ActivityPlanTeacherContractList links point at the year id used here. If
                        ' no contract qualifies, the message is shown and no year is created.
                        If ScheduleOwnerType = ScheduleOwnerTypeEnum.Teacher AndAlso
                            Me.AvailableTeacherContractLK.Where(Function(cn) cn.ActivityPlanTeacherContractList.Where(Function(pt) pt.ActivityPlanYearPlanTeacherModel.ActivityPlanYearID = If(CurrentListViewModel.ActivityPlanYearViewModelCollection.CurrentListViewModel?.ActivityPlanYear, Guid.Empty)).FirstOrDefault Is Nothing).FirstOrDefault Is Nothing Then

                            DisplayMessage("Create Activity Plan", "Before creating a Teacher activity you must first define at least one Contract for this Teacher")
                            Return New CommandReplyContext(True)

                        End If

                        Await CreateNewActivityPlanYearAsync(CurrentListViewModel)

                    Else
                        Await CurrentListViewModel.ActivityPlanYearViewModelCollection.CurrentListViewModel.EnsureItemLoadedAsync
                        CurrentListViewModel.ActivityPlanYearViewModelCollection.CurrentListViewModel.PrepareForEdit()

                    End If
                    ToolbarCoordinator.RequestToolbarRefresh
                End Using
                Return New CommandReplyContext(True)

            ' Deletes the current activity plan only after several checks pass, in this order: end
            ' dates, active pupils this year, active pupils in each held year, then diary entries
            ' tied to funding claims. The user must then confirm. Any failed check shows a message
            ' and returns a processed reply without deleting.
            Case "DeleteActivity"
                'check if we need to use a Diary WaitCursor
                Using ToolbarCoordinator.BeginScope
                    'now need to make sure that this activity is not already attached to a pupil in the future years
                    Dim activityPlanYearProxy As New ActivityPlanYearProxy

                    Try
                        ' Looks up every year that belongs to the plan. A failed lookup returns
                        ' that reply straight away; the proxy is still disposed in Finally.
                        Dim retPlans = Await activityPlanYearProxy.ActivityPlanYearLookupByActivityPlanAsync(CurrentListViewModel.ActivityPlan)
                        If Not (retPlans.Success) Then
                            Return retPlans.ToCommandReplyContext
                        End If

                        For Each plan In retPlans.ModelList
                            'make sure we dont include the current year - ie dont check against itself
                            If Not (CurrentListViewModel.ActivityPlanYearViewModelCollection.VmList.Any(Function(apy) apy.ActivityPlanYear = plan.ActivityPlanYear)) Then
                                Dim new_tmp_ap = New ActivityPlanYearViewModel(CurrentListViewModel.ActivityPlanYearViewModelCollection, True, Nothing,
                                New LKActivityPlanYearViewModel() With {.LKActivityPlanYearModel = plan}, False)
                            End If
                        Next
                    Finally
                        activityPlanYearProxy?.Dispose()
                    End Try


                    ' If any held year has an end date, the plan has a history and must be ended,
                    ' not deleted.
                    If CurrentListViewModel.ActivityPlanYearViewModelCollection.VmList.Any(Function(apv) apv.HasEndDate) Then
                        DisplayMessage("Delete Activity", "There are previous year details held for this Activity.  Rather than delete you will need to add an End Date of last Year")
                        Return New CommandReplyContext(True)
                    End If

                    Dim questionPupilResults As ServerReplyContext = Nothing

                    ' Loads pupils for the current year into
                    ' CurrentListViewModel.PupilActivityViewModelCollection, which the next check
                    ' reads.
                    Dim retPupilList = Await CurrentListViewModel.LoadPupilListLookupAsync()

                    ' A pupil whose WithdrawalReason is NoLeaveReasonID has not been withdrawn, so
                    ' even one such pupil blocks the delete.
                    If CurrentListViewModel.PupilActivityViewModelCollection.VmList.Where(Function(pa) pa.WithdrawalReason = PupilActivityLeaveReasonEnum.NoLeaveReasonID).Count <> 0 Then
                        DisplayMessage("Delete Activity", "There are pupils assigned to this Activity.  These will need to be withdrawn before you can delete the activity")
                        Return New CommandReplyContext(True)
                    End If

                    'we check if there are children for other years.
                    'if so then it is probably because the user is just hoping to remove this specific year from the series
                    For Each pa In CurrentListViewModel.ActivityPlanYearViewModelCollection.VmList
                        ' The check that follows reads PupilActivityViewModelCollection, so it
                        ' relies on this load having refreshed it for year pa.
                        Dim retYearPupils = Await CurrentListViewModel.LoadPupilListLookupAsync(pa)
                        If CurrentListViewModel.PupilActivityViewModelCollection.VmList.Where(Function(pp) pp.WithdrawalReason = PupilActivityLeaveReasonEnum.NoLeaveReasonID).Any Then
                            ' The message depends on the year's number compared with the screen's
                            ' AcademicYearNo. With AcademicYearNo 2024, a year numbered 2023 gives
                            ' the previous-years message, while 2024 or 2025 gives the
                            ' future-years message.
                            If pa.AcademicYear_AcademicYearNo < AcademicYearNo Then
                                DisplayMessage("Delete Activity", "There are pupils assigned to this Activity in previous years. You will need to add a finish date to the activity rather than delete it")

                            Else
                                DisplayMessage("Delete Activity", "There are pupils assigned to this Activity in future years. You will need to cancel these before you can delete this Activity")

                            End If

                            Return New CommandReplyContext(True)
                        End If

                        ' Now check for diary items
                        questionPupilResults = Await DiaryViewModelCollection.GetDiaryByActivityPlanYearLookupAsync(pa.ActivityPlan, pa.ActivityPlanYear, CurrentListViewModel.VenueID)

                        ' Only diary entries for this year that carry a funding claim id are
                        ' checked. A made-up entry blocks the delete first; otherwise an entry
                        ' with a processed pay claim blocks it.
                        If questionPupilResults.Success Then
                            For Each sb In DiaryViewModelCollection.VmList.Where(Function(dv) dv.ServiceProvision_ActivityPlanYear_ActivityPlanYearID = pa.ActivityPlanYear AndAlso dv.FundingClaimID <> Guid.Empty)
                                'ok these records are locked away as they are made up or what
                                If sb.MadeUp Then
                                    DisplayMessage("Delete Activity", "This Activity has diary entries that have an assigned Task Result and a scheduled Makeup - Please remove these before deleting this activity")
                                    Return New CommandReplyContext(True)

                                ElseIf sb.PayClaimProcessed IsNot Nothing Then
                                    DisplayMessage("Delete Activity", "This Activity has diary entries that have been processed as part of a pay claim - Please add a finish date grearter than the last entry paid")
                                    Return New CommandReplyContext(True)

                                End If
                            Next

                        Else
                            ' If the diary lookup fails, the remaining years are not checked and
                            ' the code goes straight to the confirmation question.
                            Exit For
                        End If

                    Next

                    'check the currently visible years for resource availability
                    Dim ret = Question("Activity Delete", "This will delete the activity and all associated information such as diary records for this and any following years - Proceed?")

                    ' Question returns the user's answer; declining skips the delete but still
                    ' refreshes the toolbar.
                    If ret = True Then

                        ' Screen updates are grouped while the delete runs, so the busy display
                        ' covers the applicant clean-up and the delete together.
                        Using sUpdate As New UnitOfScreenUpdate(ParentViewModel, "Deleting", 1, 2)
                            'remove all pupil activities
                            For Each pa In CurrentListViewModel.PupilActivityViewModelCollection.VmFilteredList.Where(Function(pvm) pvm.IsTuitionApplicantType)
                                If pa.IsTuitionApplicantType Then
                                    'Here we need to clear the plan from the application if its not linked to a student
                                    Await CType(pa, TuitionApplicantViewModel).EnsureItemLoadedAsync
                                    CType(pa, TuitionApplicantViewModel).ActivityPlan = Nothing
                                End If
                            Next

                            ' DeleteActivityPlanAsync works on ItemModel, so the plan is loaded
                            ' first if it has not been fetched yet.
                            If CurrentListViewModel.ItemModel Is Nothing Then
                                Dim retactivityPlan = Await CurrentListViewModel.EnsureItemLoadedAsync
                            End If

                            Dim reply = Await CurrentListViewModel.DeleteActivityPlanAsync

                            If Not (reply.Success) Then
                                DisplayErrorMessage("Delete Activity", reply.ErrorContext)
                                Return New CommandReplyContext(True)
                            End If

                            RootViewModel.Modified = True
                            ' After a delete the current record moves to the last entry, because
                            ' the deleted one is gone.
                            RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetToLast)

                        End Using
                    End If

                    ToolbarCoordinator.RequestToolbarRefresh
                End Using
                Return New CommandReplyContext(True)

            ' Leaves edit mode. The current plan's schedule goes back to view mode, and the diary
            ' venue view is told AllowEdit changed so the diary redraws in read-only form.
            Case "ViewActivity"
                Using ToolbarCoordinator.BeginScope
                    If CurrentListViewModel IsNot Nothing Then
                        CurrentListViewModel.ScheduleMode = ActivityPlanViewModel.ScheduleModeEnum.ViewMode
                        'force an update of the diary as it messes up with preserved rows
                        'On the list view refresh sometimes when the datasource is preserved it gets an issue
                        If DiaryViewModelCollection IsNot Nothing AndAlso
                        DiaryViewModelCollection.CurrentVenueListViewModel IsNot Nothing Then
                            ' Raising the notification makes bindings re-read AllowEdit, even when
                            ' the diary rows are kept on refresh.
                            DiaryViewModelCollection.CurrentVenueListViewModel.RaisePropertyChanged("AllowEdit")
                        End If
                    End If

                    ' FindVenueMode is entered from SelectVenue while creating a plan, so leaving
                    ' it returns to CreateMode rather than ViewMode.
                    If ActivityPlanMode = ActivityPlanModeEnum.FindVenueMode Then
                        ActivityPlanMode = ActivityPlanModeEnum.CreateMode
                    Else
                        ActivityPlanMode = ActivityPlanModeEnum.ViewMode
                    End If
                    ToolbarCoordinator.RequestToolbarRefresh
                End Using

                Return New CommandReplyContext(True)

            ' Both commands toggle the applications panel. The same style pressed again hides it;
            ' the other style switches the style and keeps the panel open. For example, with the
            ' panel showing the list, ViewApplicationsGrid switches to grid, and pressing it again
            ' hides the panel. When hidden, either command shows the panel in its own style.
            Case "ViewApplications", "ViewApplicationsGrid"
                If CStr(Param) = "ViewApplicationsGrid" Then
                    If Me.ApplicationsVisible = True Then
                        If ApplicationsDisplayType = ApplicationsDisplayTypeEnum.ApplicationsGrid Then
                            Me.ApplicationsVisible = False
                        Else
                            ApplicationsDisplayType = ApplicationsDisplayTypeEnum.ApplicationsGrid
                        End If
                    Else
                        Me.ApplicationsVisible = True
                        ApplicationsDisplayType = ApplicationsDisplayTypeEnum.ApplicationsGrid
                    End If

                Else

                    If Me.ApplicationsVisible = True Then
                        If ApplicationsDisplayType = ApplicationsDisplayTypeEnum.ApplicationsList Then
                            Me.ApplicationsVisible = False
                        Else
                            ApplicationsDisplayType = ApplicationsDisplayTypeEnum.ApplicationsList
                        End If
                    Else
                        Me.ApplicationsVisible = True
                        ApplicationsDisplayType = ApplicationsDisplayTypeEnum.ApplicationsList
                    End If

                End If

                ' The waiting list is loaded only when the panel ends up visible, and the list is
                ' refreshed while keeping the current record.
                If Me.ApplicationsVisible = True Then
                    Dim retLoadWaitingListLookups = Await LoadWaitingListLookupAsync

                End If
                RefreshCollectionList(DataEnums.SetCurrentRecordEnum.CurrentRecord)
                Return New CommandReplyContext(True)

            ' Checks run in order: service types, ledger codes, activity codes, then a primary
            ' contract for teacher schedules. Only when all pass does creation start in
            ' CreateMode.
            Case "AddActivityPlan"
                'double check that we have at least one Service Type code set up
                If Me.AvailableServiceTypeLK.Count = 0 Then
                    DisplayMessage("Create Activity Plan", "Before creating an activity you must first create at least one Relevant Service Type")
                    Return New CommandReplyContext(True)
                End If

                'double check that we have at least one Ledger Code
                If Me.AvailableLedgerCodeLK.Count = 0 Then
                    DisplayErrorMessage("Create Activity Plan", "You need to create at least one Ledger Code", True)
                    Return New CommandReplyContext(True)
                End If

                'double check that we have at least one Activity set up
                If Me.AvailableActivityLK.Count = 0 Then
                    DisplayErrorMessage("Create Activity Plan", "You need to create at least one Activity Code", True)
                    Return New CommandReplyContext(True)
                End If

                ' A teacher schedule needs a contract marked IsPrimaryContract; any other contract
                ' does not count.
                If ScheduleOwnerType = ScheduleOwnerTypeEnum.Teacher AndAlso
                    AvailableTeacherContractLK.Where(Function(cn) cn.IsPrimaryContract).FirstOrDefault Is Nothing Then

                    DisplayMessage("Create Activity Plan", "Before creating a Teacher activity you must first define at least one Primary Contract for this Teacher")
                    Return New CommandReplyContext(True)
                End If

                'now set up the school lookup list
                await CreateNewActivityAsync(ActivityPlanModeEnum.CreateMode, Nothing)
                Return New CommandReplyContext(True)

            ' For a teacher list of A, B, A the distinct count is 2 against a list count of 3, so
            ' the commit stops before any mode change or save.
            Case "CommitActivity"
                'Double check that the list of teachers does not contain duplicates
                'When the user adds details from Activity Popup the verification is done.
                'If the user changes a diary teacher there is also validation provided in the Diary Teacher VM
                'However if the user clicks to remove a teacher, then the validation that removes duplicate teachers
                'in the VM is not triggered. Thus the need here for further verification
                If EditDiaryInfoViewModel.DiaryTeacherList.Select(Function(dt) dt.Teacher_WorkerID).Distinct.Count <> EditDiaryInfoViewModel.DiaryTeacherList.Count Then
                    DisplayErrorMessage("Create/Amend Activity Plan", "You have added a duplicate Teacher - please remove to continue", True)
                    Return New CommandReplyContext(True)

                End If

                'ensure max 2 teachers is met
                'teacher add button hidden in view and behind the scenes in command

                Using ToolbarCoordinator.BeginScope
                    ' In CreateMode the new plan needs a venue unless its service type category is
                    ' 11, and a category 10 plan needs an activity rate on its current year. Only
                    ' then is the new activity committed.
                    If ActivityPlanMode = ActivityPlanModeEnum.CreateMode Then
                        ' The venue check comes first, so a category 10 plan with neither a venue
                        ' nor a rate reports the venue.
                        If NewActivityPlanViewModel.VenueID Is Nothing AndAlso
                            NewActivityPlanViewModel.ServiceType_ServiceTypeCategory <> 11 Then

                            'we just leave for now to check that this changed
                            DisplayErrorMessage("Create Activity Plan", "Please select a School or Centre Venue", True)
                            Return New CommandReplyContext(True)
                        ElseIf NewActivityPlanViewModel.ServiceType_ServiceTypeCategory = 10 AndAlso
                               NewActivityPlanViewModel.ActivityPlanYearViewModelCollection.CurrentListViewModel.ActivityRate Is Nothing Then

                            DisplayErrorMessage("Create Activity Plan", "Please select an Activity Rate", True)
                            Return New CommandReplyContext(True)

                        End If

                        ' create an existing item model using this new one.
                        Await CommitNewActivityAsync()

                    Else
                        ' Committing an existing plan. When an end date has been entered, pupils
                        ' in this year and in later years must all be withdrawn first; then the
                        ' diary lookups are loaded and the plan is committed.
                        Using sUpdate As New UnitOfScreenUpdate(Me, "Committing Activity Plan", 1, 2)
                            Dim retCommitPupilList = Await CurrentListViewModel.LoadPupilListLookupAsync()

                            ' These end-date checks run only when EndDate is set.
                            If CurrentListViewModel.EndDate IsNot Nothing Then
                                Using activityPlanYearProxy As New ActivityPlanYearProxy
                                    Dim retPlans = Await activityPlanYearProxy.ActivityPlanYearLookupByActivityPlanAsync(CurrentListViewModel.ActivityPlan)
                                    If Not (retPlans.Success) Then
                                        Return retPlans.ToCommandReplyContext
                                    End If

                                    For Each plan In retPlans.ModelList
                                        'make sure we dont include the current year - ie dont check against itself
                                        If Not (CurrentListViewModel.ActivityPlanYearViewModelCollection.VmList.Any(Function(apy) apy.ActivityPlanYear = plan.ActivityPlanYear)) Then
                                            Dim new_tmp_ap = New ActivityPlanYearViewModel(CurrentListViewModel.ActivityPlanYearViewModelCollection, True, Nothing,
                                            New LKActivityPlanYearViewModel() With {.LKActivityPlanYearModel = plan}, False)
                                        End If
                                    Next
                                End Using

                                Dim retFinishPupilList = Await CurrentListViewModel.LoadPupilListLookupAsync()

                                ' A pupil blocks the end date if it is not withdrawn, or if it is
                                ' withdrawn after the end date. With EndDate 31 March, a pupil
                                ' withdrawn on 15 April blocks it, while one withdrawn on 20 March
                                ' does not.
                                If CurrentListViewModel.PupilActivityViewModelCollection.VmList.Where(Function(pa) pa.WithdrawalReason = PupilActivityLeaveReasonEnum.NoLeaveReasonID OrElse
                                                                                                         (pa.WithdrawalDate.HasValue AndAlso pa.WithdrawalDate.Value > CurrentListViewModel.EndDate.Value)).Count <> 0 Then
                                    DisplayMessage("Finish Activity", "There are pupils assigned to this Activity who have not been withdrawn or are withdrawing after the Activity End Date.  These will need to be withdrawn before you can finish the activity")
                                    ' The entered end date is cleared when the check fails, so the
                                    ' plan is not left showing a finish date that was refused.
                                    CurrentListViewModel.EndDate = Nothing
                                    Return New CommandReplyContext(True)
                                End If

                                ' Only years numbered above the screen's AcademicYearNo are
                                ' checked; each load refreshes the shared pupil collection for
                                ' that year before it is read.
                                For Each futureYear In CurrentListViewModel.ActivityPlanYearViewModelCollection.VmList.Where(Function(yr) yr.AcademicYear_AcademicYearNo > AcademicYearNo)
                                    Dim retYearPupils = Await CurrentListViewModel.LoadPupilListLookupAsync(futureYear)
                                    If CurrentListViewModel.PupilActivityViewModelCollection.VmList.Where(Function(pp) pp.WithdrawalReason = PupilActivityLeaveReasonEnum.NoLeaveReasonID).Any Then
                                        DisplayMessage("Finish Activity", "There are pupils assigned to this Activity in future years. You will need to withdraw these before you can finish this Activity")
                                        CurrentListViewModel.EndDate = Nothing
                                        Return New CommandReplyContext(True)
                                    End If
                                Next
                            End If

                            ' Diary lookups are loaded before the commit.
                            Dim retLookups = Await DiaryViewModelCollection.LoadLookupsAsync()

                            ' The boolean tells the commit whether the edit was started through
                            ' EditRecurrence.
                            Dim retCommit = Await CurrentListViewModel.CommitExistingActivityAsync(ActivityPlanMode = ActivityPlanModeEnum.EditRecurrenceMode)
                            If Not (retCommit.Success) Then
                                DisplayErrorMessage("Commit Activity Plan", retCommit.ErrorContext)
                                Return New CommandReplyContext(True)
                            End If
                        End Using
                    End If

                    ' Both branches reach this point, so after a create or an edit the root is
                    ' marked modified and the screen returns to ViewMode.
                    RootViewModel.Modified = True
                    ActivityPlanMode = ActivityPlanModeEnum.ViewMode
                    ToolbarCoordinator.RequestToolbarRefresh
                End Using
                Return New CommandReplyContext(True)

            ' Moves forward one academic year only while below the highest year in AcademicYearLK.
            ' With years 2021 to 2024, 2022 becomes 2023, but 2024 stays as it is.
            Case "NextYear"
                Using ToolbarCoordinator.BeginScope
                    If Me.AcademicYearNo < (From yr In Me.AcademicYearLK Select yr.LKAcademicYearModel.AcademicYearNo).Max Then
                        Me.AcademicYearNo += 1
                    End If
                    ToolbarCoordinator.RequestToolbarRefresh
                End Using
                Return New CommandReplyContext(True)

            Case "PreviousYear"
                Using ToolbarCoordinator.BeginScope
                    ' Steps back one year only while above the lowest year in the lookup, the
                    ' mirror of NextYear.
                    If Me.AcademicYearNo > (From yr In Me.AcademicYearLK Select yr.LKAcademicYearModel.AcademicYearNo).Min Then
                        Me.AcademicYearNo -= 1
                    End If
                    ToolbarCoordinator.RequestToolbarRefresh
                End Using
                Return New CommandReplyContext(True)

            ' Only opens the options panel; the chosen values are saved by SaveDiaryOptions.
            Case "ShowDiaryOptions"
                Me.ShowOptions = True
                Return New CommandReplyContext(True)

            ' No toolbar scope is open here, so the toolbar is refreshed inline at once to match
            ' the new AllowAppointmentEdit value.
            Case "EditDiaryAppointments"
                Me.AllowAppointmentEdit = True
                ToolbarCoordinator.RefreshToolbarInline
                Return New CommandReplyContext(True)

            Case "ViewDiaryAppointments"
                Me.AllowAppointmentEdit = False
                ToolbarCoordinator.RefreshToolbarInline
                Return New CommandReplyContext(True)

            ' Uses the diary id of the first teacher diary entry of the selected activity to ask
            ' the server for a virtual session room id. On success the reply object is passed to
            ' the root contact view model to set up the lesson.
            Case "VirtualLesson"

                Using db As New DiaryProxy

                    Dim retResult = Await db.GetVirtualSessionRoomId(SelectedActivity.ChildTeacherDiaryViewModelList.ElementAtOrDefault(0).DiaryID)
                    If Not (retResult.Success) Then
                        DisplayErrorMessage("Start Virtual Lesson", retResult.ErrorContext)
                        Return New CommandReplyContext(True)

                    End If

                    CType(RootViewModel, ContactViewModel).PrepareVirtualLessonViewModel(retResult.ReplyObject)
                End Using

                Return New CommandReplyContext(True)

            ' Builds a fresh venue picker limited to schools and centres, then narrows it by the
            ' new plan's service type category.
            Case "SelectVenue"
                'Open the select Venue popup
                LKContactViewModelCollection = New LKContactViewModelCollection With {.FilterByType = True, .AutoSelect = False, .ShowAdditionalFilterArea = False}
                LKContactViewModelCollection.IncludeSchools = True
                LKContactViewModelCollection.IncludeCentres = True

                ' A school tuition category drops centres, and a centre direct tuition category
                ' drops schools, so a school tuition plan is offered only schools.
                If ServiceTypeModel.IsSchoolTuitionServiceType(CType(NewActivityPlanViewModel.ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)) Then
                    LKContactViewModelCollection.IncludeCentres = False
                End If

                If ServiceTypeModel.IsCentreDirectTuitionServiceType(CType(NewActivityPlanViewModel.ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)) Then
                    LKContactViewModelCollection.IncludeSchools = False
                End If

                LKContactViewModelCollection.VMLK = Nothing 'this should set off the filter
                ' SelectedPopupContactList is called when the user picks a venue in the popup.
                LKContactViewModelCollection.SelectedAction = AddressOf SelectedPopupContactList

                ' This mode shows the picker; ViewActivity maps it back to CreateMode.
                ActivityPlanMode = ActivityPlanModeEnum.FindVenueMode
                Return New CommandReplyContext(True)

            ' Sent from the diary popup. The current venue's list item is made current in the
            ' diary collection first, so EditDiaryEntryAsync edits the entry in the right venue.
            Case "EditDiaryEntry" 'pushed from Diary Popup
                Using ToolbarCoordinator.BeginScope 'check if we need to use a Diary WaitCursor
                    'check if we need to focus on the current diary Venue
                    If DiaryViewModelCollection IsNot Nothing AndAlso
                        DiaryViewModelCollection.CurrentVenueListViewModel IsNot Nothing Then
                        ' Skipped when there is no diary collection or no current venue view.
                        Await DiaryViewModelCollection.SetCurrentListItemAsync(DiaryViewModelCollection.CurrentVenueListViewModel)
                    End If

                    'use the diary to do this
                    Await DiaryViewModelCollection.EditDiaryEntryAsync
                End Using

                Return New CommandReplyContext(True)

            ' Resolves the Excel manager from the Bootstrapper and exports this view model's grid.
            ' Any exception is caught, so the command still returns a processed reply.
            Case "ExportToExcel"
                Try
                    CType(Bootstrapper.Resolve(GetType(IExcelManager)), IExcelManager).ExportGridToExcel(Me)
                Catch ex As Exception
                    'unable to export
                End Try

                Return New CommandReplyContext(True)

            ' All diarising work is delegated to DiariseAsync.
            Case "Diarise"
                await DiariseAsync
                Return New CommandReplyContext(True)

            ' Removes makeup lessons from the diary entries not yet inserted. It first refuses if
            ' any makeup has a processed pay claim, then resets made-up entries, marks makeups
            ' deleted and moves pupil entries back. Finally it queues the matching activity date
            ' update on the UI thread.
            Case "DeleteMakeup"
                Using ToolbarCoordinator.BeginScope
                    'Check if we insert the initial or Makeup lessons
                    'check if we need to add a transaction record
                    With DiaryViewModelCollection.CurrentVenueListViewModel.ActivityPlanYearViewModel.ParentCollection
                        ' Diarising is raised on the year's parent collection while the diary
                        ' entries are being changed, and lowered again at the end.
                        .Diarising = True
                    End With

                    ' Taking the entries in StartDateTime order matters for the second loop, where
                    ' pupil entries take the start time of the last made-up entry seen before
                    ' them.
                    Dim adding As List(Of DiaryViewModel) = (From dvm In DiaryViewModelCollection.VmList Where Not (dvm.MacIdInserted) Order By dvm.StartDateTime).ToList

                    Dim sdate As Date = Date.MinValue

                    ' Every makeup is checked before anything is changed, so a refused delete
                    ' leaves all entries as they were.
                    For Each dm In adding.Where(Function(dv) dv.MakeUp)
                        If dm.PayClaimProcessed IsNot Nothing Then
                            DisplayMessage("Delete Makeup", "The Pay for this Diary Record has been processed and so cannot be deleted")
                            Return New CommandReplyContext(True)
                        End If
                    Next

                    ' sdate starts at Date.MinValue. For entries made-up teacher at Monday 10:00,
                    ' then pupil, then makeup teacher, the pupil's StartDateTime becomes Monday
                    ' 10:00 and its RegisterKey is cleared, and the makeup's model is marked
                    ' deleted. A pupil entry before any made-up entry gets Date.MinValue.
                    For Each dm In adding

                        Await dm.EnsureItemLoadedAsync

                        If dm.ContactCategory = ContactCategoryEnum.Pupil Then
                            dm.StartDateTime = sdate
                            dm.RegisterKey = Nothing

                        Else
                            If dm.MadeUp Then
                                dm.MadeUp = False
                                sdate = dm.StartDateTime
                            ElseIf dm.MakeUp Then
                                dm.OriginalDiaryID = Nothing
                                CType(dm.ItemModel, DiaryModel).MarkAsDeleted()
                            End If

                        End If
                    Next

                    'NOW If this is a school then run the appropriate date changes
                    'If this is a 'registered' school diary only deal with changing the activity finish date
                    If CurrentListViewModel.ServiceType_ServiceTypeCategory = 11 Then
                        ' Post queues the work on the UI thread and returns at once, so the date
                        ' update runs after this handler moves on, possibly after Diarising is
                        ' lowered below. Category 11 runs UpdateSchoolDates; any other category
                        ' runs ClearUnregisteredSchoolActivityDates.
                        Bootstrapper.UIThread_Context.Post(Sub(state) UpdateSchoolDates(adding), Nothing)
                    Else
                        Bootstrapper.UIThread_Context.Post(Sub(state) ClearUnregisteredSchoolActivityDates(adding), Nothing)
                    End If

                    RootViewModel.Modified = True

                    With DiaryViewModelCollection.CurrentVenueListViewModel.ActivityPlanYearViewModel.ParentCollection
                        ' Lowered here only when the makeup check passed; the earlier return comes
                        ' before any entry is changed.
                        .Diarising = False
                    End With

                    ToolbarCoordinator.RequestToolbarRefresh
                End Using

                Return New CommandReplyContext(True)

            ' Asks the current year of the current plan to recalculate its cost.
            Case "ReCalculate"
                Dim reply = Await CurrentListViewModel.ActivityPlanYearViewModelCollection.CurrentListViewModel.RecalculateCostAsync
                Return New CommandReplyContext(True)

            ' Reached by unmatched commands, including the sort and Withdrawal commands from the
            ' first block. In edit view mode, the edit diary view model gets the first chance to
            ' handle it, for example a command from the schedule in the activity popup.
            Case Else
                'Check that this is not being sent to the diary.
                'this might come from the schedule in the Activity popup form.

                If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso
                    EditDiaryInfoViewModel IsNot Nothing Then
                    'If the process of the edit diary indicates the command was handled then exit
                    Dim retEditDiary As CommandReplyContext = Await EditDiaryInfoViewModel.ProcessCommandAsync(Param)
                    ' A command the diary editor handled ends here; otherwise it is passed to the
                    ' base class below.
                    If retEditDiary.CommandProcessed Then Return New CommandReplyContext(True)
                End If

        End Select

        'We now call the extended command in the Timesheet
        Return Await MyBase.ProcessCommandAsync(Param)
    End Function
#End Region

#End Region


End Class
