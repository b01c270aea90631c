' Routes a command string from a debtor or pupil-activity screen to the matching financial action
' on the current invoice. Most posting commands first await PrepareForFinancialTransaction for the
' current pupil activity and go on only if it succeeds. They then fill a PostTransactionViewModel
' with service type, invoice, transaction type and pupil activity, and pass it to a posting
' helper. When a ledger line is focused on the parent record card, credits and write-offs take the
' invoice from that line's parent collection instead. Schedule hold and release change the current
' invoice's payment schedule, loading it first when needed.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels

Partial Public Class FinanceManager

    ''' <summary>
    ''' Process financial command
    ''' </summary>
    Public Async Function ProcessCommand(ByVal Param As String, ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal CurrentListViewModel As IPupilActivityViewModel, ByVal DLInvoiceViewModelCollection As DLInvoiceViewModelCollection, ByVal ActivityTypeDsc As String, ByVal ActivityDsc As String, ByVal DebtorName As String, ByVal Email As String, ByVal LKServiceTypeModel As LKServiceTypeModel) As Task(Of Boolean)

        ' Reused by every branch; in CancelAdjustment it is overwritten by the reject call's
        ' reply, so the second Success check refers to the rejection, not the preparation.
        Dim ServerReplyContext As ServerReplyContext
        Dim PostTransactionViewModel As PostTransactionViewModel
        Dim InvoiceViewModel As DLInvoiceViewModel

        ' Each recognised command returns True, even when preparation or loading fails, so the
        ' caller only learns that the command was handled. Any other string falls through to
        ' Return False.
        Select Case Param
            Case "PostCredit"
                ' Preparation gates the whole branch; on failure no view model is built and
                ' nothing is posted.
                ServerReplyContext = Await Me.PrepareForFinancialTransaction(CurrentListViewModel)
                If ServerReplyContext.Success Then
                    ' With no focused view model, the credit applies to the collection's current
                    ' invoice. Otherwise the focused item is taken as a ledger line and the credit
                    ' is tied to it.
                    If ParentRecordCardViewModel.FocusedViewModel Is Nothing Then
                        PostTransactionViewModel = New PostTransactionViewModel(Me.ParentContainerViewModel, "Post Credit for " & ActivityTypeDsc, ActivityDsc, CurrentListViewModel.FirstName, CurrentListViewModel.LastName)
                        PostTransactionViewModel.LKServiceTypeModel = LKServiceTypeModel
                        PostTransactionViewModel.DLInvoiceViewModel = DLInvoiceViewModelCollection.CurrentListViewModel
                        PostTransactionViewModel.PostTransactionType = TortenixEnums.TransTypeEnum.DebtorLedgerAdjustment
                        PostTransactionViewModel.PupilActivityViewModel = CurrentListViewModel

                        Await Me.PrepareDLAdjustmentCreditAsync(PostTransactionViewModel)
                    Else
                        ' The focused item is assigned straight to Debtor_SelectLedgerViewModel,
                        ' so this path assumes the focused view model is a ledger line.
                        Dim SelectedLedgerViewModel As Debtor_SelectLedgerViewModel = ParentRecordCardViewModel.FocusedViewModel

                        PostTransactionViewModel = New PostTransactionViewModel(Me.ParentContainerViewModel, "Post Credit for " & ActivityTypeDsc, ActivityDsc, CurrentListViewModel.FirstName, CurrentListViewModel.LastName)
                        PostTransactionViewModel.LKServiceTypeModel = LKServiceTypeModel
                        ' The invoice is reached through the line's parent collection rather than
                        ' DLInvoiceViewModelCollection, so the credit follows the line the user
                        ' picked.
                        PostTransactionViewModel.DLInvoiceViewModel = SelectedLedgerViewModel.ParentCollection.ParentViewModel
                        PostTransactionViewModel.PostTransactionType = TortenixEnums.TransTypeEnum.DebtorLedgerAdjustment
                        PostTransactionViewModel.PupilActivityViewModel = CurrentListViewModel
                        PostTransactionViewModel.SourceType = SelectedLedgerViewModel.SourceType
                        ' SourceType and SourceID link the credit to the originating ledger entry.
                        ' SourceID is nullable and must hold a value here, or .Value throws.
                        PostTransactionViewModel.SourceID = SelectedLedgerViewModel.SourceID.Value

                        Await Me.PrepareDLAdjustmentCreditAsync(PostTransactionViewModel)
                    End If
                End If

                Return True

            Case "PostReceipt"
                ServerReplyContext = Await Me.PrepareForFinancialTransaction(CurrentListViewModel)

                If ServerReplyContext.Success Then
                    PostTransactionViewModel = New PostTransactionViewModel(Me.ParentContainerViewModel, "Post Receipt for " & ActivityTypeDsc, ActivityDsc, CurrentListViewModel.FirstName, CurrentListViewModel.LastName)
                    PostTransactionViewModel.LKServiceTypeModel = LKServiceTypeModel
                    PostTransactionViewModel.DLInvoiceViewModel = DLInvoiceViewModelCollection.CurrentListViewModel
                    ' Receipts, returned receipts and refunds start with an empty narrative.
                    ' Credits and write-offs leave Narrative as the constructor sets it.
                    PostTransactionViewModel.Narrative = ""
                    PostTransactionViewModel.PostTransactionType = TortenixEnums.TransTypeEnum.DebtorLedgerReceipt
                    PostTransactionViewModel.PupilActivityViewModel = CurrentListViewModel

                    Await Me.PreparePostDLReceiptAsync(PostTransactionViewModel)
                End If

                Return True

            Case "PostReturnedReceipt"
                ServerReplyContext = Await Me.PrepareForFinancialTransaction(CurrentListViewModel)

                If ServerReplyContext.Success Then
                    ' Uses the same DebtorLedgerReceipt type as an ordinary receipt. Only the
                    ' title and the helper it is passed to differ, and the title omits the
                    ' activity type.
                    PostTransactionViewModel = New PostTransactionViewModel(Me.ParentContainerViewModel, "Post Returned Receipt", ActivityDsc, CurrentListViewModel.FirstName, CurrentListViewModel.LastName)
                    PostTransactionViewModel.LKServiceTypeModel = LKServiceTypeModel
                    PostTransactionViewModel.DLInvoiceViewModel = DLInvoiceViewModelCollection.CurrentListViewModel
                    PostTransactionViewModel.Narrative = ""
                    PostTransactionViewModel.PostTransactionType = TortenixEnums.TransTypeEnum.DebtorLedgerReceipt
                    PostTransactionViewModel.PupilActivityViewModel = CurrentListViewModel

                    Await Me.PostDelegateReturnedReceiptAsync(PostTransactionViewModel)
                End If

                Return True

            Case "PostWriteOff"
                ServerReplyContext = Await Me.PrepareForFinancialTransaction(CurrentListViewModel)

                If ServerReplyContext.Success Then
                    ' Same focused-line choice as PostCredit. In the focused case the write-off
                    ' takes that line's invoice but copies no SourceType or SourceID.
                    If ParentRecordCardViewModel.FocusedViewModel Is Nothing Then
                        PostTransactionViewModel = New PostTransactionViewModel(Me.ParentContainerViewModel, "Post Write Off", ActivityDsc, CurrentListViewModel.FirstName, CurrentListViewModel.LastName)
                        PostTransactionViewModel.LKServiceTypeModel = LKServiceTypeModel
                        PostTransactionViewModel.DLInvoiceViewModel = DLInvoiceViewModelCollection.CurrentListViewModel
                        ' Write-offs are posted under the DebtorLedgerAdjustment type, the same
                        ' type as credits.
                        PostTransactionViewModel.PostTransactionType = TortenixEnums.TransTypeEnum.DebtorLedgerAdjustment
                        PostTransactionViewModel.PupilActivityViewModel = CurrentListViewModel

                        Await Me.PostDLWriteOffAsync(PostTransactionViewModel)
                    Else
                        Dim SelectedLedgerViewModel As Debtor_SelectLedgerViewModel = ParentRecordCardViewModel.FocusedViewModel

                        PostTransactionViewModel = New PostTransactionViewModel(Me.ParentContainerViewModel, "Post Write Off", ActivityDsc, CurrentListViewModel.FirstName, CurrentListViewModel.LastName)
                        PostTransactionViewModel.LKServiceTypeModel = LKServiceTypeModel
                        PostTransactionViewModel.DLInvoiceViewModel = SelectedLedgerViewModel.ParentCollection.ParentViewModel
                        PostTransactionViewModel.PostTransactionType = TortenixEnums.TransTypeEnum.DebtorLedgerAdjustment
                        PostTransactionViewModel.PupilActivityViewModel = CurrentListViewModel

                        Await Me.PostDLWriteOffAsync(PostTransactionViewModel)
                    End If
                End If

                Return True

            Case "PostRefund"
                ServerReplyContext = Await Me.PrepareForFinancialTransaction(CurrentListViewModel)

                If ServerReplyContext.Success Then
                    PostTransactionViewModel = New PostTransactionViewModel(Me.ParentContainerViewModel, "Post Refund Request for " & ActivityTypeDsc, ActivityDsc, CurrentListViewModel.FirstName, CurrentListViewModel.LastName)
                    PostTransactionViewModel.LKServiceTypeModel = LKServiceTypeModel
                    PostTransactionViewModel.DLInvoiceViewModel = DLInvoiceViewModelCollection.CurrentListViewModel
                    PostTransactionViewModel.Narrative = ""
                    ' Refund requests carry DebtorLedgerRefund, the only branch here using that
                    ' type.
                    PostTransactionViewModel.PostTransactionType = TortenixEnums.TransTypeEnum.DebtorLedgerRefund
                    PostTransactionViewModel.PupilActivityViewModel = CurrentListViewModel

                    Await Me.PreparePostDLRefundAsync(PostTransactionViewModel)
                End If

                Return True

            Case "ToggleInvoiceStatus"
                ServerReplyContext = Await Me.PrepareForFinancialTransaction(CurrentListViewModel)

                If ServerReplyContext.Success Then
                    ' The toggle runs on the collection's current invoice, not on a focused ledger
                    ' line.
                    Await DLInvoiceViewModelCollection.CurrentListViewModel.ToggleInvoiceStatus()

                    ' Marks the parent record card modified so it treats the status change as
                    ' pending work.
                    ParentRecordCardViewModel.Modified = True
                End If

                Return True

            Case "CancelAdjustment"
                ServerReplyContext = Await Me.PrepareForFinancialTransaction(CurrentListViewModel)

                If ServerReplyContext.Success Then
                    ' The line to cancel is the current line of the current invoice's ledger
                    ' collection, not ParentRecordCardViewModel.FocusedViewModel as in the credit
                    ' and write-off branches.
                    Dim LedgerModel As Debtor_SelectLedgerViewModel = DLInvoiceViewModelCollection.CurrentListViewModel.Debtor_SelectLedgerViewModelCollection.CurrentListViewModel

                    ' The rejection is sent by TransLineID, which must have a value. Local changes
                    ' below happen only if this call succeeds.
                    ServerReplyContext = Await Me.PostDLAdjustmentRejectAsync(CurrentListViewModel, DLInvoiceViewModelCollection.CurrentListViewModel, LedgerModel.TransLineID.Value)

                    If ServerReplyContext.Success Then
                        ' A line in status "A" becomes "R" (Rejected); any other status becomes
                        ' "D" (Deleted). For example, an "A" line worth 50 ends as "R" with
                        ' TransValue 0.
                        If LedgerModel.Status = "A" Then
                            LedgerModel.Status = "R"
                            LedgerModel.TransValue = 0
                            LedgerModel.StatusDetail = "Rejected"
                        Else
                            ' Only the deleted case flags the underlying item model as Modified,
                            ' so only that change is marked on the model for later saving.
                            LedgerModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Modified
                            LedgerModel.Status = "D"
                            LedgerModel.TransValue = 0
                            LedgerModel.StatusDetail = "Deleted"
                        End If

                        ' Recomputes the invoice totals so the zeroed TransValue shows at once in
                        ' the summary figures.
                        DLInvoiceViewModelCollection.CurrentListViewModel.RefreshSummaryValues()
                    End If
                End If

                Return True

            Case "HoldSchedule"
                ' Holding a schedule skips PrepareForFinancialTransaction; it changes the schedule
                ' locally and sends an email.
                InvoiceViewModel = DLInvoiceViewModelCollection.CurrentListViewModel

                ' The current schedule may not be loaded yet; GetItem(0) loads it on demand. If
                ' loading fails, an error is shown and the branch returns before touching the
                ' status.
                If InvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel.ItemModel Is Nothing Then
                    ServerReplyContext = Await InvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel.GetItem(0)

                    If Not ServerReplyContext.Success Then
                        BaseViewModel.DisplayErrorMessage("Load Payment Schedule", ServerReplyContext.ErrorContext, Nothing)

                        Return True
                    End If
                End If

                ' Status "H" marks the schedule held. SetSelected(-1, True) is then applied to the
                ' schedule's lines before the email goes out.
                InvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel.Status = "H"
                InvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel.CardScheduleLineViewModelCollection.SetSelected(-1, True)

                ' Notifies the debtor at the supplied Email and DebtorName, using the schedule
                ' whose status was just set.
                Await Me.SendPaymentScheduleHeldEmail(ParentRecordCardViewModel, InvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel, Email, DebtorName)

                Return True
            Case "ReleaseSchedule"
                ' Mirrors HoldSchedule's on-demand load and error handling before any change.
                InvoiceViewModel = DLInvoiceViewModelCollection.CurrentListViewModel

                If InvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel.ItemModel Is Nothing Then
                    ServerReplyContext = Await InvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel.GetItem(0)

                    If Not ServerReplyContext.Success Then
                        BaseViewModel.DisplayErrorMessage("Load Payment Schedule", ServerReplyContext.ErrorContext, Nothing)

                        Return True
                    End If
                End If

                ' Status "A" is set before preparation runs. If preparation then fails, the
                ' schedule keeps "A" locally but no rescheduling happens.
                InvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel.Status = "A"
                InvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel.CardScheduleLineViewModelCollection.SetSelected(-1, True)

                ' Unlike the hold path, release needs a successful preparation before payments are
                ' rescheduled.
                ServerReplyContext = Await Me.PrepareForFinancialTransaction(CurrentListViewModel)

                If ServerReplyContext.Success Then
                    ' Rescheduling gets the reactivated schedule plus Email and DebtorName, the
                    ' same inputs as the held-schedule email.
                    Await Me.ReSchedulePaymentsAsync(ParentRecordCardViewModel, InvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel, Email, DebtorName)
                End If

                Return True

        End Select

        ' Reached only when Param matches none of the command strings above, telling the caller
        ' the command was not handled here.
        Return False

    End Function

End Class
