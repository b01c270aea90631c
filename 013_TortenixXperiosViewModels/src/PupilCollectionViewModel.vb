' Loads a tuition applicant into the collection, moves a pupil's bookings from one activity plan
' to another, and opens or completes resource hire assignments. Most methods report their result
' in a ServerReplyContext or ServerObjectReplyContext, carrying an ErrorContext when a load fails.
' A transfer runs in a fixed order: it clears the pupil from the old plan's diary entries, ends or
' detaches the old group, and then hands off to AssignPupilToActivityPlanAsync for the new plan.
' Both resource methods load the hire's assignments and the hire item before acting on them.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel


#Region " Methods "

    ''' <summary>
    ''' Lookups load first so the new view model can resolve dates and toggles. The fetch has three
    ''' outcomes: a proxy failure passes its error through; success with no model returns Success
    ''' False with a not-found error and leaves VmList untouched; a found model is wrapped, appended
    ''' to VmList and returned as ReplyObject.
    ''' </summary>
    Public Async Function GetTuitionApplicantAsync(TuitionApplicant As Guid) As Task(Of ServerObjectReplyContext(Of TuitionApplicantViewModel))
        Dim rc As New ServerObjectReplyContext(Of TuitionApplicantViewModel)

        '' Make sure lookups are loaded (for dates, toggles etc.)
        Me.LookupsLoaded = Await LoadLookupsAsync()

        Dim vm As New TuitionApplicantViewModel(Me)
        ' Using disposes the proxy on every path, including the early Return for a missing
        ' applicant.
        Using do_c As New TuitionApplicantProxy(Me.UseMaster)
            Dim rm = Await do_c.GetTuitionApplicantModelAsync(TuitionApplicant)
            If rm.Success Then
                If rm.Model Is Nothing Then
                    rc.ResultInformation = ""
                    rc.Success = False
                    rc.ErrorContext = New ErrorContext($"TuitionApplicant with ID {TuitionApplicant} not found", "", "")
                    Return rc
                Else
                    vm.ItemModel = rm.Model
                    Me.VmList.Add(vm)
                    rc.ReplyObject = vm
                    ' Reset so that adding a freshly loaded record does not leave the collection
                    ' marked as changed.
                    Me.Modified = False
                End If
            Else
                ' The proxy's error context is copied across, and ReplyObject stays Nothing.
                rc.SetError(rm.ErrorContext, "")
            End If
        End Using

        Return rc

    End Function

    ''' <summary>
    ''' Automatically assigns this Pupil to every DiaryViewModel in the Activity Plan in
    ''' terms of Diary Participants.
    ''' </summary>
    ''' <param name="TuitionApplicantViewModel"></param>
    ''' <param name="ActivityPlanViewModel"></param>
    ''' <param name="StartDateOption"></param>
    ''' <returns></returns>
    Private Async Function AssignPupilToActivityPlanAsync(TuitionApplicantViewModel As TuitionApplicantViewModel, ActivityPlanViewModel As ActivityPlanViewModel, StartDateOption As StartDateOptionEnum) As Task
    End Function

    ''' <summary>
    ''' A fresh ServerReplyContext comes back on every branch, so this method never reports failure
    ''' to its caller.
    ''' </summary>
    Private Async Function TuitionApplicantReOfferAsync(TuitionApplicantViewModel As TuitionApplicantViewModel) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext

        '' Get the Student
        Dim StudentViewModel = TuitionApplicantViewModel.ReOfferSelection()

        If StudentViewModel Is Nothing Then
            '' Student not loaded, create new Pupil
        Else
            '' Assign the Pupil to all of the Diary slots in the current Activity Plan. 
            Dim ActivityPlan = TuitionApplicantViewModel.GetCurrentActivityPlan()
            If ActivityPlan IsNot Nothing Then
                ' The start option comes from ReOfferFor: True gives TermStartDate and False gives
                ' DaySelect. Nothing is assigned when the applicant has no current activity plan.
                Await AssignPupilToActivityPlanAsync(TuitionApplicantViewModel,
                                                     ActivityPlan,
                                                     IIf(TuitionApplicantViewModel.ReOfferFor.Value,
                                                         StartDateOptionEnum.TermStartDate,
                                                         StartDateOptionEnum.DaySelect))
            End If
        End If
        Return ReplyContext
    End Function

    Private Async Function TransferDragActionAsync(
            TuitionApplicantViewModel As TuitionApplicantViewModel,
            ActivityPlanViewModel As ActivityPlanViewModel,
            StartDateOption As StartDateOptionEnum) As Task

        '' Remove the Pupil ID and Student from the Diary cells in the old ActivityPlan
        Dim PreviousActivityPlanViewModel = TuitionApplicantViewModel.ActivityPlan
        ' The previous plan and start date are read before anything is changed, so the loop clears
        ' the old bookings and not the new ones.
        Dim PreviousStartDate = TuitionApplicantViewModel.ActivityStartDate
        For Each DiaryViewModel In PreviousActivityPlanViewModel.DiaryCollection.vmList.Cast(Of DiaryViewModel)
            ' Only entries on or after the previous start date are cleared. With a start of 10
            ' March, a 3 March entry keeps its booking, while the 10 March and 17 March entries
            ' are cleared.
            If DiaryViewModel.Start >= PreviousStartDate Then
                Dim DiaryCleared As Boolean
                ' Provisional applicants are removed through ClearBookedProvisional and confirmed
                ' ones through ClearBooked, since the two booking kinds are cleared separately.
                If TuitionApplicantViewModel.CurrentActivityStatus.Provisional Then
                    DiaryCleared = DiaryViewModel.ClearBookedProvisional(TuitionApplicantViewModel.ID, TuitionApplicantViewModel)
                Else
                    DiaryCleared = DiaryViewModel.ClearBooked(TuitionApplicantViewModel.ID, TuitionApplicantViewModel)
                End If
                If Not DiaryCleared Then
                    ' When the clear reports False, an attached debugger pauses here. Without a
                    ' debugger the loop simply carries on.
                    Debugger.Break()
                End If

                '' Remove Teacher References
                For Each TeacherDiaryParticipantViewModel In DiaryViewModel.DiaryParticipantCollection.CachedParticipantList.Where(Function(t) t.ActivityAllocatedSlotTeacherID = TuitionApplicantViewModel.ActivityAllocatedSlotJunctionID)
                    '' Teacher
                    TeacherDiaryParticipantViewModel.ActivityAllocatedSlotTeacherID = Nothing
                    ' Teacher participants linked through this applicant's slot junction ID are
                    ' unlinked and flagged Modified.
                    TeacherDiaryParticipantViewModel.Modified = True
                Next

                ' Each diary entry that was touched is flagged for recalculation.
                DiaryViewModel.RecalculateRequired = True
            End If
        Next
        ' A single refresh after the loop updates the list view once, not once per entry.
        PreviousActivityPlanViewModel.DiaryCollection.vmList.Refresh()

        '' Cancel the old Group
        If PreviousActivityPlanViewModel.LessonsAllocated.Where(Function(l) l.ActivityAllocatedSlotSessionID = TuitionApplicantViewModel.ActivityAllocatedSlotSessionID).Any Then
            ' If the old plan still has lessons allocated to this session, the session and group
            ' are ended the day before the start date instead of being deleted. A start of 10
            ' March gives end dates of 9 March.
            TuitionApplicantViewModel.ActivityAllocatedSlotSessionEndDate = TuitionApplicantViewModel.ActivityStartDate.AddDays(-1)
            TuitionApplicantViewModel.ActivityGroupEndDate = TuitionApplicantViewModel.ActivityStartDate.AddDays(-1)
            TuitionApplicantViewModel.Modified = True
        Else
            ' With no lessons allocated, the session, study year and group IDs are cleared
            ' directly on the item model, and the group end date is cleared too.
            TuitionApplicantViewModel.ItemModel.ActivityAllocatedSlotSessionID = Nothing
            TuitionApplicantViewModel.ItemModel.ActivityAllocatedSlotStudyYear = Nothing
            TuitionApplicantViewModel.ItemModel.ActivityGroupID = Nothing
            TuitionApplicantViewModel.ActivityGroupEndDate = Nothing
            TuitionApplicantViewModel.Modified = True
        End If

        '' Add Pupil to Diary cells in new ActivityPlan
        Await AssignPupilToActivityPlanAsync(TuitionApplicantViewModel, ActivityPlanViewModel, StartDateOption)

    End Function

    ''' <summary>
    ''' The hire's assignments and item must load first. If the item fails to load, the error is
    ''' shown and returned. Otherwise a HireManagerViewModel is set up as a selection dialog and
    ''' shown in the fly-in panel. The method returns as soon as the panel is visible and does not
    ''' wait for the user.
    ''' </summary>
    Private Async Function ResourceAssignAsync(HireViewModel As HireViewModel) As Task(Of ServerReplyContext)
        With HireViewModel
            Await .LoadAssignmentsAsync
            Dim CheckOutReplyContext = Await .EnsureItemLoadedAsync
            If Not CheckOutReplyContext.Success Then
                BaseViewModel.DisplayErrorMessage("LoadAsync Hire", CheckOutReplyContext.ErrorContext)
                Return CheckOutReplyContext
            End If
        End With

        Dim HireManagerViewModel As New HireManagerViewModel(RootViewModel, Me.ParentViewModel)

        '' Go And Fetch Your Resource
        HireManagerViewModel.HireViewModel = HireViewModel
        HireManagerViewModel.UseAsSelectionDialog = True

        Dim Populated = Await HireManagerViewModel.DefineForHireAssignAsync(HireViewModel)
        ' The dialog view is looked up by name through the IViewLoader resolved from Bootstrapper.
        Dim View As Object = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucResourceAssign", HireManagerViewModel)

        Dim PanelViewModel As New DisplayPanelViewModel With {
                .View = View,
                .ViewModel = HireManagerViewModel
            }
        ' Closing hides the panel, and saving refreshes the hire's linked resources. Both actions
        ' are wired before the panel is shown.
        HireManagerViewModel.CloseAction = AddressOf HidePanel
        HireManagerViewModel.SaveAction = AddressOf HireViewModel.RefreshLinkedResources
        DisplayContainerViewModel.FlyinPanel = PanelViewModel
        DisplayContainerViewModel.FlyinPanelShow = True
        ' Modified is cleared after the dialog is populated, so it opens unchanged, and the
        ' toolbar is then refreshed to match.
        HireManagerViewModel.Modified = False
        HireManagerViewModel.ToolbarCoordinator.RefreshToolbarInline()
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Updates the corresponding Resource Assignment to show that a Resource has been provided.
    ''' </summary>
    ''' <param name="HireViewModel">HireViewModel to be provided</param>
    ''' <returns></returns>
    Public Async Function ResourceProvideAsync(HireViewModel As HireViewModel) As Task(Of ServerReplyContext)

        Await HireViewModel.LoadAssignmentsAsync
        ' A hire with no assignments, such as a new one, skips all of this and gets an empty
        ' reply.
        If HireViewModel.ResourceAssignments.Count > 0 Then
            Dim LoadReplyContext = Await HireViewModel.EnsureItemLoadedAsync 'Else New Hire item has no assignments
            If Not LoadReplyContext.Success Then
                Return LoadReplyContext
            End If

            ' The collection's current list item is used; HireViewModel.ResourceAssignments is not
            ' searched.
            Dim ResourceAssignmentViewModel As ResourceAssignmentViewModel = ResourceAssignmentViewModelCollection.CurrentListViewModel

            ' Nothing happens when no assignment is current or it already has a provided or
            ' returned date.
            If ResourceAssignmentViewModel Is Nothing OrElse ResourceAssignmentViewModel.DateReturned IsNot Nothing OrElse ResourceAssignmentViewModel.DateProvided IsNot Nothing Then
                '   User has used something else to Provide/Return the Hire

            Else
                '   User is Providing

                Await ResourceAssignmentViewModel.EnsureItemLoadedAsync
                ' The provided date comes from the parent collection's ProvidedSelectedDate. The
                ' hire and root are then marked Modified, and vmAwaitingProvideList is raised so
                ' bound lists drop the hire.
                ResourceAssignmentViewModel.DateProvided = HireViewModel.ParentCollection.ProvidedSelectedDate
                HireViewModel.IsAwaitingProvide = False
                HireViewModel.Modified = True
                HireViewModel.RootViewModel.Modified = True
                HireViewModel.ParentCollection.RaisePropertyChanged("vmAwaitingProvideList")

            End If

        End If
        ' Every path that does not fail a load ends with a new, empty ServerReplyContext.
        Return New ServerReplyContext

    End Function

#End Region

End Class
