' Rejects a pupil's withdrawal request by resetting the activity's status, emailing the rejection
' reason where applicable, then saving and closing. Saving, hiding the task and closing run only
' when a common task view model is present. The method returns False only when a save fails.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.TortenixCoreEnums

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection,
               IActivityClientViewModel,
               IExcelViewModel

#Region "Private Methods"

    Friend Async Function GetRejectWithdrawalViewModelAsync(pupilActivity As IPupilActivityViewModel, response As RejectWithdrawalViewModel) As Task(Of Boolean)
        ' A study member gets status "A" and the email only if it has an AcceptDate; otherwise it
        ' gets status "E" and no email is sent.
        If pupilActivity.IsStudyMemberType Then
            If CType(pupilActivity, StudyMemberViewModel).AcceptDate IsNot Nothing Then
                pupilActivity.Status = "A"
                Await Me.PublishWithdrawalRejectedEmailAsync(pupilActivity, response.RejectWithdrawalRequestReason)
            Else
                pupilActivity.Status = "E"
            End If
        Else
            ' Other activity kinds are restored to "A", and their finish date and pending change
            ' and leave request fields are cleared.
            pupilActivity.Status = "A"
            pupilActivity.FinishDate = Nothing
            pupilActivity.ChangeRequestDate = Nothing
            pupilActivity.ChangeRequestInfo = ""
            pupilActivity.LeaveRequestDate = Nothing
            Await Me.PublishWithdrawalRejectedEmailAsync(pupilActivity, response.RejectWithdrawalRequestReason)
        End If
        Me.DisplayContainerViewModel.FlyinPanelShow = False
        ' Set before saving, so a failed save or a missing task leaves the root flagged as
        ' unsaved.
        Me.RootViewModel.Modified = True
        If Me.CommonTaskViewModel IsNot Nothing Then
            ' Without a task view model the method returns True with changes unsaved.
            Dim replyContext As ServerReplyContext = Await Me.UpdateListAsync(ObjectStateActionEnum.DL_Save)
            If replyContext.Success = False Then
                DisplayErrorMessage("Save Withdrawal", replyContext.ErrorContext, True, Nothing)
                Return False
            End If
            If Me.ContactActivityViewModelCollection IsNot Nothing Then
                ' Runs only after the pupil list saved, so a failure here leaves those pupil
                ' changes saved.
                replyContext = Await Me.ContactActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.DL_Save)
                If replyContext.Success = False Then
                    DisplayErrorMessage("Save Withdrawal", replyContext.ErrorContext, True, Nothing)
                    Return False
                End If
            End If
            Me.CommonTaskViewModel.Visible = False
            Me.CommonTaskViewModel.ParentCollection.RaisePropertyChanged("TaskList")
            Me.CommonTaskViewModel.ParentCollection.RaisePropertyChanged("CollectionVisible")
            XperiosViewModel.DatabaseManagerViewModel.AlterTaskCount(Me.CommonTaskViewModel.ParentCollection, -1)
            Me.PupilActivityViewModelCollection.CloseAction.Invoke()
            ' Cleared only after every save has succeeded.
            Me.RootViewModel.Modified = False
        End If
        Return True
    End Function

#End Region

End Class
