' Routes string commands for a study member list to the matching action through one async
' dispatcher. Most commands only switch PupilActivityViewMode. Others set status codes ("O", "E",
' "C") on the current or selected members, or hand off to offer publishing, member editing or the
' finance manager. Any command not named here goes to FinanceManager.ProcessCommand, together with
' a payer name built from the current list item's debtor fields.
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels


Partial Public Class StudyMemberViewModelCollection
    Inherits PupilActivityViewModelCollection

    ''' <summary>
    ''' Every named case returns True, even after an error message or when nothing was done. Only
    ''' the fallback case returns a real success value, taken from the finance manager.
    ''' </summary>
    Public Async Function ProcessActivityCommandAsync(ByVal Param As String,
                                      ByVal LKServiceTypeModel As LKServiceTypeModel,
                                      ByVal StudyDsc As String) As Task(Of Boolean)

        Dim boolProcess As Boolean = False

        Select Case Param

            Case "PublishStudy"
                Dim StudyMemberList As New List(Of StudyMemberViewModel)
                ' The status and offer date are set before the call, so the publishing helper gets
                ' the member already updated, wrapped in a one-item list.
                Me.CurrentStudyMemberViewModel.Status = "O"
                Me.CurrentStudyMemberViewModel.OfferDate = Date.Now
                StudyMemberList.Add(CurrentStudyMemberViewModel)
                Await Me.PublishMemberOfferEmailAsync(StudyDsc, StudyMemberList, LKServiceTypeModel)

                ' The toolbar is refreshed after the status change so the available commands match
                ' the new status.
                Me.RefreshToolBar()
                Return True

            Case "RestoreItem"
                Me.CurrentStudyMemberViewModel.Status = "E"
                Me.RefreshToolBar()
                Return True

            Case "EditPupil"
                ' The member is loaded before edit mode is entered so the editor works on full
                ' data. Modified is raised only when the edit reports True.
                Await Me.CurrentStudyMemberViewModel.LoadStudyMemberAsync()
                Me.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.EditPupil
                Dim boolResult As Boolean = Await Me.StudyMemberEditAsync(StudyDsc)
                If boolResult Then
                    Me.Modified = True
                End If
                Return True


            Case "ViewPupil"
                Me.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary
                Return True

            Case "TransferStudy"
                Me.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.TransferToStudy
                Return True

            Case "ProgressStudy"
                Me.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.ProgressStudy
                Return True

            Case "Summary"
                Me.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary
                Return True

            Case "EditStudy"
                ' Unlike EditPupil, this case ignores the edit result and leaves Modified
                ' untouched.
                Await Me.StudyMemberEditAsync(StudyDsc)
                Return True

            Case "Withdrawal"
                ' Only selected items of the filtered list are processed. Any early Return inside
                ' the loop leaves members handled earlier already changed.
                For Each ivm As IPupilActivityViewModel In Me.vmFilteredList.Where(Function(x) x.IsSelected)

                    Dim vm As StudyMemberViewModel = CType(ivm, StudyMemberViewModel)
                    ' Members without a loaded model are fetched first. A failed fetch shows the
                    ' error and stops the whole loop.
                    If vm.ItemModel Is Nothing Then
                        Dim srcStudyMember As ServerReplyContext = Await vm.GetItem(0)
                        If Not srcStudyMember.Success Then
                            DisplayErrorMessage("Get Study Member", srcStudyMember.ErrorContext)
                            Return True
                        End If
                    End If

                    ' Only allow if member is offered
                    If vm.Status = "E" Or vm.Status = "O" Then
                        ' Members with status "E" or "O" go straight to "C" with no finance step.
                        ' The status is written to both the view model and its LK model, and
                        ' ActivityStatusDsc is raised so the shown description follows.
                        vm.Status = "C"
                        vm.LKStudyMemberViewModel.LKStudyMemberModel.Status = "C"
                        vm.RaisePropertyChanged(NameOf(vm.ActivityStatusDsc))
                    Else
                        ' Make sure that a leavereason lk list item type template is available before starting
                        If Me.AvailableLeaveReasonLK.Count = 0 Then
                            DisplayMessage("Withdrawal", "In order to Withdrawal a person you must first set up at least one Leave Reason")
                            Return True
                        End If


                        ' When financial preparation fails, this member is skipped without a
                        ' message and the loop carries on.
                        Dim srcFin As ServerReplyContext = Await Me.FinanceManager.PrepareForFinancialTransaction(vm)
                        If srcFin.Success Then
                            Dim PostTransactionVM = New PostTransactionViewModel(Me.ParentContainerViewModel, "Withdraw Member from Study", vm.Study_StudyDsc, vm.FirstName, vm.LastName)
                            PostTransactionVM.LeaveRequestDate = vm.LeaveRequestDate
                            PostTransactionVM.LeaveRequestInfo = vm.LeaveRequestInfo
                            PostTransactionVM.LKServiceTypeModel = LKServiceTypeModel
                            PostTransactionVM.AvailableLeaveReasonLK = Me.AvailableLeaveReasonLK
                            PostTransactionVM.PupilActivityViewModel = vm

                            ' Default the reason to the first one
                            PostTransactionVM.LeaveReasonLK = Me.AvailableLeaveReasonLK(0)

                            ' The invoice is optional, and the transaction view model is built
                            ' without one when the member has no invoice collection.
                            If vm.DLInvoiceViewModelCollection IsNot Nothing Then
                                PostTransactionVM.DLInvoiceViewModel = vm.DLInvoiceViewModelCollection.CurrentListViewModel
                            End If
                            Await Me.FinanceManager.PrepareWithdrawalDelegateAsync(PostTransactionVM)
                        End If
                    End If
                Next
                Return True

            Case "RevokeItem"
                ' Revoke Offer from Study
                Using iScreenUpdate As New UnitOfScreenUpdate(Me.ParentRecordCardViewModel, "Revoke Offers", Me.SelectedViewModelList.Count, 50)

                    For Each ivm As IPupilActivityViewModel In Me.SelectedViewModelList

                        Dim vm As StudyMemberViewModel = CType(ivm, StudyMemberViewModel)
                        If vm.ItemModel Is Nothing Then
                            Dim srcStudyMember As ServerReplyContext = Await vm.GetItem(0)
                            If Not srcStudyMember.Success Then
                                iScreenUpdate.AbortScreenUpdate()
                                DisplayErrorMessage("Get Study Member", srcStudyMember.ErrorContext)
                                Return True
                            End If
                        End If

                        ' Revoking is the reverse of PublishStudy: status goes back to "E" on both
                        ' models and OfferDate is cleared.
                        vm.Status = "E"
                        vm.LKStudyMemberViewModel.LKStudyMemberModel.Status = "E"

                        vm.RaisePropertyChanged(NameOf(vm.ActivityStatusDsc))
                        vm.OfferDate = Nothing
                        ' Progress advances by one per member, matching the count given to the
                        ' screen update.
                        Await iScreenUpdate.IncrementProgressAsync(1)
                    Next
                End Using

                ' Unlike the other cases, this refreshes the parent view model's toolbar rather
                ' than this collection's.
                Me.ParentViewModel.RefreshToolBar()
                Return True

            Case "AddPupil"
                Me.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.AddPupil
                Return True

            Case "SavePupil"
                Me.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary

                Return True

            Case Else
                Dim Payer As String = ""
                ' An individual debtor's payer is title, first and last name joined by single
                ' spaces, e.g. "Dr", "A", "B" gives "Dr A B". An empty title leaves a leading
                ' space: " A B". Other debtors use the contact name.
                If Me.CurrentListViewModel.ActivityDebtor_Individual Then
                    Payer = Me.CurrentListViewModel.ActivityDebtor_Title & " " & Me.CurrentListViewModel.ActivityDebtor_FirstName & " " & Me.CurrentListViewModel.ActivityDebtor_LastName
                Else
                    Payer = Me.CurrentListViewModel.ActivityDebtor_ContactName
                End If
                ' Param is passed through unchanged, with "Study" as the activity type and the
                ' current item's invoice collection.
                boolProcess = Await Me.FinanceManager.ProcessCommand(Param,
                                                                        Me.ParentRecordCardViewModel,
                                                                        Me.CurrentListViewModel,
                                                                        Me.CurrentListViewModel.DLInvoiceViewModelCollection,
                                                                        "Study",
                                                                        StudyDsc,
                                                                        Payer,
                                                                        Me.CurrentListViewModel.ActivityDebtor_Email,
                                                                        LKServiceTypeModel)
                Return boolProcess
        End Select

    End Function

End Class
