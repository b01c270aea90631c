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

    Private Async Function CloseCommonTaskAsync(postTransaction As PostTransactionViewModel, pupilActivity As IPupilActivityViewModel) As Task(Of Boolean)

        ' A call made while an update is in progress does nothing and returns True.
        If Not postTransaction.UpdateInProgress Then
            postTransaction.UpdateInProgress = True
            ' The Using block ends the screen update scope on every exit, including the early
            ' returns on failure.
            Using New UnitOfScreenUpdate(postTransaction, "Processing Withdrawal", 1, 2)
                Dim replyContext As ServerReplyContext = Await Me.WithdrawalPupilActivityAsync(postTransaction, CType(pupilActivity, PupilActivityViewModel))
                If replyContext.Success Then
                    Me.DisplayContainerViewModel.FlyinPanelShow = False
                    Me.RootViewModel.Modified = True

                    If postTransaction.DLAdjustmentViewModel IsNot Nothing Then
                        ' After a successful withdrawal, the adjustment goes back to view mode.
                        postTransaction.DLAdjustmentViewModel.ViewMode = ViewModeEnum.ViewMode
                    End If

                    If Me.CommonTaskViewModel IsNot Nothing Then

                        ' Diary deletions are sent first, then the pupil activity, plan, diary and
                        ' ledger saves in turn. Any failure stops the sequence and returns False.
                        replyContext = Await Me.DiaryViewModelCollection.UpdateListAsync(ObjectStateActionEnum.DL_Delete)
                        If replyContext.Success = False Then
                            DisplayErrorMessage("Save Withdrawal", replyContext.ErrorContext, True, Nothing)
                            Return False
                        End If

                        replyContext = Await Me.UpdateListAsync(ObjectStateActionEnum.DL_Save)
                        If replyContext.Success = False Then
                            DisplayErrorMessage("Save Withdrawal", replyContext.ErrorContext, True, Nothing)
                            Return False
                        End If
                        replyContext = Await Me.ActivityPlanViewModelCollection.UpdateListAsync(ObjectStateActionEnum.DL_Save)
                        If replyContext.Success = False Then
                            DisplayErrorMessage("Save Withdrawal", replyContext.ErrorContext, True, Nothing)
                            Return False
                        End If
                        'update release lines
                        If Me.DiaryViewModelCollection IsNot Nothing Then
                            replyContext = Await Me.DiaryViewModelCollection.UpdateListAsync(ObjectStateActionEnum.DL_Save)
                            If replyContext.Success = False Then
                                DisplayErrorMessage("Save Withdrawal", replyContext.ErrorContext, True, Nothing)
                                Return False
                            End If
                        End If

                        'update ledger changes
                        Dim ledger As IContactLedgerViewModel = Me.ContactLedgerViewModelCollection.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.ObjectState = ObjectStateEnum.DB_Insert).FirstOrDefault
                        replyContext = Await Me.ContactLedgerViewModelCollection.UpdateListAsync(ObjectStateActionEnum.DL_Save)
                        If replyContext.Success = False Then
                            DisplayErrorMessage("Save Withdrawal", replyContext.ErrorContext, True, Nothing)
                            Return False
                        End If
                        If Me.ContactActivityViewModelCollection IsNot Nothing Then
                            replyContext = Await Me.ContactActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.DL_Save)
                            If replyContext.Success = False Then
                                DisplayErrorMessage("Save Withdrawal", replyContext.ErrorContext, True, Nothing)
                                Return False
                            End If
                        End If

                        ' The task is hidden and its counts refreshed only once every save has
                        ' succeeded.
                        Me.CommonTaskViewModel.Visible = False
                        Me.CommonTaskViewModel.ParentCollection.RaisePropertyChanged("TaskList")
                        Me.CommonTaskViewModel.ParentCollection.RaisePropertyChanged("CollectionVisible")
                        XperiosViewModel.DatabaseManagerViewModel.AlterTaskCount(Me.CommonTaskViewModel.ParentCollection, -1)

                        Me.PupilActivityViewModelCollection.CloseAction.Invoke()
                        Me.RootViewModel.Modified = False

                    End If
                End If
            End Using
        End If

        Return True

    End Function

End Class
