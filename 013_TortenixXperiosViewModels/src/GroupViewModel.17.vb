' After a save, the group saves and refreshes its child lists in a fixed order and stops at the
' first failed reply. Commands go first to the base class, then to the pupil activity, contact
' ledger and activity plan lists in turn, stopping at the first one that handles them. The
' check-box toggle acts on the pupil activity list.
Imports System

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Core.DataEnums


''' <summary>
''' Group
''' </summary>
Partial Public Class GroupViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel


    ''' <summary>
    ''' Every child step returns a reply that is checked at once, so a failure returns that reply
    ''' and skips all later steps. The diary, activity plan and contact activity lists are skipped
    ''' when Nothing. The pupil activity and contact ledger lists are used without a null check.
    ''' </summary>
    Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)

        Dim l_ServerMsg As ServerReplyContext
        Dim l_ServerReply As ServerReplyContext

        ' The base step runs first; if it fails, its reply is returned and no list is touched.
        l_ServerReply = Await MyBase.AfterUpdateProcessUserCodeAsync()

        If l_ServerReply.Success Then

            'Has the user requested an update on the Diary records for this Pupil Activity?
            If Me.DiaryViewModelCollection IsNot Nothing Then

                ' The diary list is refreshed before the pupil activity list is marked changed and
                ' its descendants are saved, so the diary step runs first.
                l_ServerMsg = Await Me.DiaryViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.RefreshListState)

                If Not l_ServerMsg.Success Then Return l_ServerMsg

            End If

            l_ServerMsg = Await Me.PupilActivityViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.DataChangeUpdateListState)

            If Not l_ServerMsg.Success Then Return l_ServerMsg

            ' Saving descendants comes after the data-change update on the same list, so the save
            ' works on the updated list.
            l_ServerMsg = Await Me.PupilActivityViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.SaveDescendantState)

            If Not l_ServerMsg.Success Then Return l_ServerMsg


            'Update Activty Plans
            If Me.ActivityPlanViewModelCollection IsNot Nothing Then

                l_ServerMsg = Await Me.ActivityPlanViewModelCollection.UpdateActivityPlansAsync

                If Not l_ServerMsg.Success Then Return l_ServerMsg

                ' Once the plans are updated, the current plan item is put back into view mode.
                ' This runs only when a current item exists.
                If Me.ActivityPlanViewModelCollection.CurrentListViewModel IsNot Nothing Then

                    Me.ActivityPlanViewModelCollection.CurrentListViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

                End If

            End If

            'Update Diary records because child data has changed/
            l_ServerMsg = Await Me.PupilActivityViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.DataChangeUpdateListState)

            ' The pupil activity list gets a second data-change update after the plans have
            ' changed. This update comes before the diary descendants are saved.
            If Not l_ServerMsg.Success Then Return l_ServerMsg

            'Has the user requested an update on the Diary records for this Pupil Activity?
            If Me.DiaryViewModelCollection IsNot Nothing Then

                l_ServerMsg = Await Me.DiaryViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.SaveDescendantState)

                If Not l_ServerMsg.Success Then Return l_ServerMsg

            End If

            ' The current-item refreshes come after all saves, so each list shows the saved data.
            l_ServerMsg = Await Me.PupilActivityViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.RefreshCurrentListState)

            If Not l_ServerMsg.Success Then Return l_ServerMsg

            'Has the user requested an update on the Diary records for this Pupil Activity?
            If Me.DiaryViewModelCollection IsNot Nothing Then

                l_ServerMsg = Await Me.DiaryViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.RefreshCurrentListState)

                If Not l_ServerMsg.Success Then Return l_ServerMsg

            End If

            l_ServerMsg = Await Me.ContactLedgerViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.RefreshCurrentListState)

            If Not l_ServerMsg.Success Then Return l_ServerMsg


            If Me.ContactActivityViewModelCollection IsNot Nothing Then

                l_ServerMsg = Await Me.ContactActivityViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.RefreshCurrentListState)

                If Not l_ServerMsg.Success Then Return l_ServerMsg

            End If

            ' At this point every step has succeeded. The reply returned is from the contact
            ' activity list if it exists, otherwise from the contact ledger.
            Return l_ServerMsg

        Else

            Return l_ServerReply

        End If


    End Function

    ''' <summary>
    ''' The first handler whose reply has CommandProcessed set wins, and later handlers never see
    ''' the command.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Dim l_ServerMsg As CommandReplyContext

        l_ServerMsg = Await MyBase.ProcessCommandAsync(Param)

        If l_ServerMsg.CommandProcessed Then Return l_ServerMsg

        Dim l_CommandName As String = Param

        l_ServerMsg = Await PupilActivityViewModelCollection.ProcessCommandAsync(Param)

        If l_ServerMsg.CommandProcessed Then

            ' Only a command handled by the pupil activity list triggers a toolbar refresh.
            Me.ToolbarCoordinator.RefreshToolbarOnce()

            Return l_ServerMsg

        End If

        l_ServerMsg = Await ContactLedgerViewModelCollection.ProcessCommandAsync(Param)

        If l_ServerMsg.CommandProcessed Then

            Return l_ServerMsg

        End If

        l_ServerMsg = Await ActivityPlanViewModelCollection.ProcessCommandAsync(Param)

        If l_ServerMsg.CommandProcessed Then

            Return l_ServerMsg

        End If

        ' No handler took the command, so the activity plan list's unprocessed reply is returned.
        Return l_ServerMsg

    End Function


    ''' <summary>
    ''' Each call flips the pupil activity list's check-box visibility. Showing the check boxes
    ''' returns at once.
    ''' </summary>
    Public Overrides Async Function SelectCheckBoxAsync() As Task


        Me.PupilActivityViewModelCollection.ShowSelectCheckBox = Not Me.PupilActivityViewModelCollection.ShowSelectCheckBox

        If Me.PupilActivityViewModelCollection.ShowSelectCheckBox Then

            Return

        End If

        ' Hiding the check boxes makes the selected data item the current item again.
        Await Me.PupilActivityViewModelCollection.SetCurrentListItemAsync(Me.PupilActivityViewModelCollection.SelectedDataItem, True)


    End Function

End Class
