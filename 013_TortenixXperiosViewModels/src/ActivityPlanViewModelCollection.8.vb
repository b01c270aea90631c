' Fills the collection with activity-plan lookups fetched from the server by debtor or by event,
' and turns calendar events into selection, move and edit actions on diary entries. Both lookup
' functions follow one pattern: optionally clear VmList, query the proxy, skip IDs already present
' when not clearing, and initialise a view model for each returned model. The schedule command is
' built once and routes each event by its name. Selecting activities records the start time that a
' later ActivityChanged event compares against to decide whether a move is allowed.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


Partial Public Class ActivityPlanViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup
    Implements IActivityClientViewModel
    Implements IExcelViewModel


#Region "Settings Functions - Used to populate lookups"


    ''' <summary>
    ''' With ClearList False the results are added to the existing list; for example, existing IDs A
    ''' and B with a reply of A and C create a new view model only for C.
    ''' </summary>
    Public Async Function GetLookupByDebtorAsync(Debtor As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            VmList.Clear()
        End If
        ' The Using block disposes the proxy on every exit, including the early return on failure.
        Using Proxy As New ActivityPlanProxy(UseMaster, False)
            Dim Reply As ServerLKModelListReplyContext(Of LKActivityPlanModel) = Await Proxy.ActivityPlanLookupByDebtorAsync(Debtor)
            ' On failure the proxy reply is converted and returned, and the list stays cleared if
            ' ClearList was True.
            If Not Reply.Success Then
                Return Reply.ToServerReplyContext()
            End If
            For Each PlanModel As LKActivityPlanModel In Reply.ModelList
                If ClearList = False AndAlso VmList.Any(Function(n) n.ID = PlanModel.ID) Then
                    Continue For
                End If
                Dim NewPlanVM As New ActivityPlanViewModel(Me, True, Nothing,
                                 New LKActivityPlanViewModel With {.LKActivityPlanModel = PlanModel}, False)
                Await NewPlanVM.InitialiseDataloadAsync
            Next

        End Using
        ' The success path returns a new context rather than the proxy's reply.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Follows the same flow as the debtor lookup, but queries by event ID.
    ''' </summary>
    Public Async Function GetLookupByEventIDAsync(EventID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            VmList.Clear()
        End If
        Using Proxy As New ActivityPlanProxy(UseMaster, False)
            Dim Reply As ServerLKModelListReplyContext(Of LKActivityPlanModel) = Await Proxy.ActivityPlanLookupByEventIDAsync(EventID)
            If Not Reply.Success Then
                Return Reply.ToServerReplyContext()
            End If
            For Each PlanModel As LKActivityPlanModel In Reply.ModelList
                If ClearList = False AndAlso VmList.Any(Function(n) n.ID = PlanModel.ID) Then
                    Continue For
                End If
                Dim NewPlanVM As New ActivityPlanViewModel(Me, True, Nothing,
                                 New LKActivityPlanViewModel With {.LKActivityPlanModel = PlanModel}, False)
                Await NewPlanVM.InitialiseDataloadAsync
            Next

        End Using
        Return New ServerReplyContext
    End Function

#End Region

    ''' <summary>
    ''' The schedule's calendar hands its events on to this (030 ucDiaryDisplay, through
    ''' ScheduleCommandConverter), as ScheduleEventArgs.
    ''' </summary>
    Public ReadOnly Property ScheduleCommand As Object
        Get
            ' The command is built on first read and then reused, and its can-execute predicate
            ' always returns True.
            If m_ScheduleCommand Is Nothing Then
                m_ScheduleCommand = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory).CreateCommandInstance(AddressOf ScheduleCommandExecuteAsync, Function(Param) True)
            End If
            Return m_ScheduleCommand
        End Get
    End Property

    Private Async Function ScheduleCommandExecuteAsync(ScheduleEventArgs As ScheduleEventArgs) As Task
        ' The null-conditional operator means a Nothing argument matches no case, so nothing
        ' happens.
        Select Case ScheduleEventArgs?.EventName
            Case "SelectedDatesChanged"
                SelectedDates = ScheduleEventArgs.SelectedDates
            Case "ActivityChanged"
                If SelectedActivity IsNot Nothing Then
                    'Cannot Move Activity beyond week if this is a non-weekly activity
                    If SelectedActivity.ActivityPlanYearViewModel.Frequency <> "N" Then
                        ' Compares the frequency period of the original start, recorded on
                        ' selection, with the period of the new start. If they differ, the start
                        ' is restored and Exit Select skips both the question and the diarising.
                        If SelectedActivity.ActivityPlanViewModel.FrequencyPeriod(SelectedActivity.OrgStartDateTime) <> SelectedActivity.ActivityPlanViewModel.FrequencyPeriod(SelectedActivity.StartDateTime) Then
                            SelectedActivity.StartDateTime = SelectedActivity.OrgStartDateTime
                            DisplayMessage("Move Activity", "You cannot move the activity outstide the schedule frequency period - Mark with a task result and create a makeup")
                            Exit Select
                        End If
                    End If

                    ' The answer is stored before diarising, whether or not a teacher activity
                    ' exists.
                    ApplyChangeToAllFollowing = Await QuestionAsync("Change Schedule", "Apply this change to all following entries in this year")
                    If SelectedTeacherActivity IsNot Nothing Then
                        ' The venue entry takes the teacher entry's start and duration, and then
                        ' the change is diarised. On failure the edit is not re-initialised.
                        SelectedActivity.StartDateTime = SelectedTeacherActivity.StartDateTime
                        SelectedActivity.Duration = SelectedTeacherActivity.Duration
                        Dim LReply = Await SelectedActivity.ActivityPlanYearViewModel.DiariseEntryChangedAsync(SelectedActivity, True, Nothing)
                        If Not LReply.Success Then
                            DisplayErrorMessage("Diarise", LReply.ErrorContext, True, Nothing)
                            Exit Select
                        End If
                        EditDiaryInfoViewModel.InitEdit()

                    End If

                End If
            Case "SelectedActivitiesChanged"
                Using ToolbarCoordinator.BeginScope
                    ' Cleared first so that a previous teacher pairing never carries over into a
                    ' new selection.
                    SelectedTeacherActivity = Nothing
                    If ScheduleEventArgs.ActivityList.Count = 0 Then
                        SelectedActivity = Nothing
                    Else
                        ' Only the first selected activity is used, and its academic year drives
                        ' the year lookup below.
                        SelectedActivity = ScheduleEventArgs.ActivityList(0)
                        AcademicYearNo = SelectedActivity.AcademicYear_AcademicYearNo

                        Dim Reply = Await GetActivityPlanLookupAsync(SelectedActivity.ActivityPlan)


                        ' A failed year lookup is reported, but selection handling continues.
                        Dim LReply = Await SelectedActivity.ActivityPlanViewModel.LoadCurrentYearActivityPlanYearLookupAsync(LKAcademicYearViewModel)
                        If Not LReply.Success Then
                            DisplayErrorMessage("Diarise", LReply.ErrorContext, True, Nothing)
                        End If

                        DiaryViewModelCollection.SelectedActivityPlanYearViewModel = SelectedActivity.ActivityPlanViewModel.ActivityPlanYearViewModelCollection.CurrentListViewModel
                        If AllowAppointmentEdit Then Await SelectedActivity.PrepareForEditAsync()

                        ' For contact category 32 on a plan with a venue, the picked entry is
                        ' kept as the teacher activity. Selection then switches to the diary
                        ' entry whose Owner is that VenueID.
                        If SelectedActivity.ContactCategory = ContactCategoryEnum.Teacher AndAlso DiaryViewModelCollection.SelectedActivityPlanYearViewModel.ActivityPlanViewModel.VenueID IsNot Nothing Then
                            SelectedTeacherActivity = SelectedActivity
                            SelectedActivity = DiaryViewModelCollection.VmList.Where(Function(vm) vm.Owner = DiaryViewModelCollection.SelectedActivityPlanYearViewModel.ActivityPlanViewModel.VenueID).FirstOrDefault
                        End If
                        ' Recorded so that a later ActivityChanged event can detect a move outside
                        ' the frequency period and revert to this time.
                        SelectedActivity.OrgStartDateTime = SelectedActivity.StartDateTime
                    End If
                    ToolbarCoordinator.RequestToolbarRefresh()
                End Using
            Case "ActivityDialogDisplaying"
                Using ToolbarCoordinator.BeginScope
                    ' If the user declines the switch to edit mode, the handler exits without
                    ' opening the editor.
                    If AllowAppointmentEdit = False Then
                        If Question("Edit Diary", "To edit a diary activity please switch to Edit Mode - Would you like to switch?") Then
                            AllowAppointmentEdit = True
                        Else
                            Exit Select
                        End If
                    End If

                    ' The selection becomes the collection's current item before editing, so the
                    ' editor works on that entry.
                    Await DiaryViewModelCollection.SetCurrentListItemAsync(SelectedActivity)
                    Await DiaryViewModelCollection.EditDiaryEntryAsync

                End Using
            Case "MouseLeave-GridOptions"
                ' Hides the grid options when the pointer leaves them.
                ShowOptions = False

        End Select
    End Function

End Class
