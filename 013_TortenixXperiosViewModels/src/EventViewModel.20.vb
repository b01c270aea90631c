' Runs the event's follow-up saves after the base update and routes commands to the event's child
' collections. AfterUpdateProcessUserCodeAsync pushes the diary, pupil activity, activity plan,
' ledger and contact activity collections in a fixed order. It stops at the first reply that is
' not successful and returns that reply. ProcessCommandAsync passes a command along a chain of
' handlers and returns at the first one that reports it processed. The diary, activity plan and
' contact activity collections are skipped when Nothing; the pupil activity and ledger collections
' are used without a check.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "Public Methods"

    ''' <summary> Runs when we update the data </summary>
    Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)

        'Process
        Dim returnContext As ServerReplyContext = Await MyBase.AfterUpdateProcessUserCodeAsync()

        'Check Status
        If Not returnContext.Success Then Return returnContext

        'Update Diary Summary List
        If Me.DiaryViewModelCollection IsNot Nothing Then
            ' The diary gets a cascading update first, before any pupil activity pass runs.
            returnContext = Await Me.DiaryViewModelCollection.UpdateListAsync(ObjectStateActionEnum.CascadeUpdateCall)
            If Not returnContext.Success Then Return returnContext
        End If

        ' Pupil activities go through several passes in this method: descramble, plain update,
        ' descramble again after the activity plans, then attendance. Keep that order when moving
        ' steps.
        returnContext = Await Me.PupilActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.UpdateDescrambleButNoChildUpdate)
        If Not returnContext.Success Then Return returnContext

        'Update The Lists
        returnContext = Await Me.PupilActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.UpdateNoChildCollectionCall)
        If Not returnContext.Success Then Return returnContext

        'Update the activity Plans
        If Me.ActivityPlanViewModelCollection IsNot Nothing Then
            ' Once the plans are saved, the selected plan, if any, is put back into view mode.
            returnContext = Await Me.ActivityPlanViewModelCollection.UpdateActivityPlansAsync
            If Not returnContext.Success Then Return returnContext
            If Me.ActivityPlanViewModelCollection.CurrentListViewModel IsNot Nothing Then
                Me.ActivityPlanViewModelCollection.CurrentListViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
            End If
        End If

        returnContext = Await Me.PupilActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.UpdateDescrambleButNoChildUpdate)
        If Not returnContext.Success Then Return returnContext

        ' Update the Diary
        If Me.DiaryViewModelCollection IsNot Nothing Then
            returnContext = Await Me.DiaryViewModelCollection.UpdateListAsync(ObjectStateActionEnum.UpdateNoChildCollectionCall)
            If Not returnContext.Success Then Return returnContext
        End If

        ' Update the Attendees
        returnContext = Await Me.PupilActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AttendanceSilentUpdateNoChildUpdate)
        If Not returnContext.Success Then Return returnContext

        ' The diary's attendance pass runs only when a diary collection exists, like the other
        ' diary steps.
        If Me.DiaryViewModelCollection IsNot Nothing Then
            returnContext = Await Me.DiaryViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AttendanceSilentUpdateNoChildUpdate)
            If Not returnContext.Success Then Return returnContext
        End If

        ' Update the Ledger
        returnContext = Await Me.ContactLedgerViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AttendanceSilentUpdateNoChildUpdate)
        If Not returnContext.Success Then Return returnContext

        ' Contact activities are optional and run last, after the ledger's attendance pass.
        If Me.ContactActivityViewModelCollection IsNot Nothing Then
            returnContext = Await Me.ContactActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AttendanceSilentUpdateNoChildUpdate)
            If Not returnContext.Success Then Return returnContext
        End If

        ' Reaching this line means every step that ran succeeded, so this is the last successful
        ' reply.
        Return returnContext

    End Function

    ''' <summary>
    ''' Offers the command to the base class, the extras commands, pupil activities, the ledger and
    ''' finally the activity plans, stopping at the first handler that reports it processed.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Dim returnContext As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)
        If returnContext.CommandProcessed Then Return returnContext

        ' Check for event extras commands (AddExtra / DeleteExtra from EventExtrasPage)
        Select Case CStr(Param)
            ' The extras collection's outcome is not checked; the reply is always built here as
            ' processed.
            Case "AddExtra", "DeleteExtra"
                Await Me.EventExtraViewModelCollection.ProcessEventExtraCommandAsync(CStr(Param))
                Return New CommandReplyContext(True)
        End Select

        returnContext = Await Me.PupilActivityViewModelCollection.ProcessCommandAsync(Param)

        ' Forces the refresh of the toolbar only when we affect attendees.
        If returnContext.CommandProcessed Then
            ' When pupil activities handled the command, the statistics view shows only the income
            ' chart and the toolbar is refreshed.
            Me.AttendeesStatisticsViewModel.ShowIncomeAnalysisChart = True
            Me.AttendeesStatisticsViewModel.ShowAttendeeAnalysisChart = False
            Me.AttendeesStatisticsViewModel.ShowAttendeeAnalysisBarChart = False
            Me.AttendeesStatisticsViewModel.ShowApplicationAnalysisChart = False
            Me.AttendeesStatisticsViewModel.ShowPupilAnalysisChart = False
            Me.ToolbarCoordinator.RefreshToolbarOnce
            Return returnContext
        End If

        ' Then try the ledger commands
        returnContext = Await Me.ContactLedgerViewModelCollection.ProcessCommandAsync(Param)
        ' The activity plans get the command last, and their reply is returned whether or not they
        ' processed it.
        If returnContext.CommandProcessed = True Then Return returnContext

        ' Otherwise pass the command to the activity plans
        Return Await Me.ActivityPlanViewModelCollection.ProcessCommandAsync(Param)

    End Function

#End Region '/Public Methods

End Class
