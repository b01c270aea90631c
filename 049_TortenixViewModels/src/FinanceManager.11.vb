' Posts a credit adjustment against a debtor ledger transaction and loads invoice details for this
' part of FinanceManager. The adjustment routine sets up the posted ledger item with the next line
' number, the current user and the date, and copies it into a new invoice line held in a
' collection this manager keeps. It then adds the ledger item to the invoice's ledger list. An
' authorised line raises the invoice value and may post a refund automatically, and an active or
' held card schedule is then either put on hold or changed. The loader fetches an invoice's item,
' card schedule and associated transactions in that order, and each step stores its reply in one
' shared field.
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.ProxyDecorators
Imports Zendevio.DataProxy
Imports Zendevio.CacheFactory
Imports Tortenix.Models
Imports Algorithms = Tortenix.Factories.FinanceAlgorithms
Partial Public Class FinanceManager

#Region "Delayed Payment Plan Schedule"

#Region "Post Credit Adjustment"

    ''' <summary>
    ''' Returns the failed reply if loading or changing the schedule fails; otherwise it returns a
    ''' new reply context once the invoice summary is refreshed and the container is flagged as
    ''' modified.
    ''' </summary>
    Private Async Function PostDLAdjustmentCreditAsync(PostTransactionViewModel As PostTransactionViewModel) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        ' A zero requested value posts nothing, but the summary refresh and the Modified flag
        ' below still run.
        If PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.RequestedValue <> 0 Then
            ' The progress scope ends when the Using block ends, including on the early Returns
            ' below.
            Using GeneralProgress As New UnitOfScreenUpdate(PostTransactionViewModel, "Post Adjustment", 1, 100)

                ' Created on the first call and then reused, so adjustment lines build up across
                ' calls.
                If Me.DLAdjustmentViewModelCollection Is Nothing Then
                    Me.DLAdjustmentViewModelCollection = _
                        New DLInvoiceLineViewModelCollection(Me.ContainingUpdateableViewModel, Me.ParentContainerViewModel, PostTransactionViewModel.PupilActivityViewModel, True)
                End If

                'PostDebtor_SelectLedgerViewModel
                PostTransactionViewModel.NegateValues()
                ' Set after the posted values are negated, so the item is recorded as a ledger
                ' adjustment carrying those values.
                PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.TransType = TransTypeEnum.DebtorLedgerAdjustment
                PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.TransLineNo = CInt(CStr(PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.vmList.Where(Function(x) x.TransID = PostTransactionViewModel.Debtor_SelectLedgerViewModel.TransID).Max(Function(x) x.TransLineNo) + 1))
                ' The creator is the current user's contact, and the name is the first name, a
                ' space and the last name.
                PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.ItemModel.CreatedBy = EnsembleViewModel.CurrentUser.ContactModel.ContactID
                PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.ItemModel.CreatedByName = EnsembleViewModel.CurrentUser.ContactModel.FirstName & " " & EnsembleViewModel.CurrentUser.ContactModel.LastName
                PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.ItemModel.TransDate = PostTransactionViewModel.TransDate

                ' The new line belongs to the adjustment collection, and fields are copied only if
                ' CreateInstance succeeds; if it fails, nothing is added to the ledger, but the
                ' status check below still runs.
                Dim DLInvoiceLineViewModel = New DLInvoiceLineViewModel(Me.DLAdjustmentViewModelCollection, True, Nothing, Nothing)
                If DLInvoiceLineViewModel.CreateInstance(Of DLInvoiceLineModel)() Then
                    With DLInvoiceLineViewModel
                        ' The invoice line takes the ledger item's TransID, line number and date,
                        ' so both records match.
                        .TransID = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.TransID
                        .TransLineNo = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.TransLineNo
                        .TransDate = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.TransDate
                        .ServiceType = PostTransactionViewModel.LKServiceTypeModel.ServiceType
                        .VATCode = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.VATCode
                        .VATRate = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.VATRate
                        .Cost = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.Cost

                        ' Bursary, remission and discount values are copied unchanged from the
                        ' ledger item.
                        .Bursary1 = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.Bursary1
                        .Bursary2 = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.Bursary2
                        .Bursary1Amt = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.Bursary1Amt
                        .Bursary2Amt = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.Bursary2Amt
                        .Remission = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.Remission
                        .RemissionAmt = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.RemissionAmt
                        .DiscountCodeID = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.DiscountCodeID
                        .DiscountCodeAmt = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.DiscountCodeAmt
                        .DiscountDsc = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.DiscountDsc
                        .Discount = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.Discount

                        .GoodsValue = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.GoodsValue
                        .VATValue = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.VATValue
                        .Narrative = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.Narrative1
                        .LedgerCode = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.LedgerCode
                        .CreatedBy = EnsembleViewModel.CurrentUser.ContactModel.ContactID
                        .Status = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.Status
                        ' CByte throws an OverflowException if SourceType is outside 0 to 255.
                        .SourceType = CByte(PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.SourceType)
                        .SourceID = PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.SourceID
                        ' A new adjustment line starts with no authorisation recorded.
                        .AuthorisedDate = Nothing
                        .AuthorisedBy = Nothing

                        .AdjReason = PostTransactionViewModel.AdjReason
                    End With

                    ' The ledger item model is added, not the invoice line; the view is then set
                    ' to show allocated transactions and told to re-read the filtered list.
                    PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.Add(PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.ItemModel)
                    PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.SetSelected(-1, True)
                    PostTransactionViewModel.DLInvoiceViewModel.ShowAllocatedTransactions = True
                    PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.RaisePropertyChanged("vmFilteredList")
                    ' Keeps the adjustment's TransID on the transaction view model for later use.
                    PostTransactionViewModel.AdjustmentTransID = DLInvoiceLineViewModel.TransID

                End If

                ' Only a line with status "A" changes the invoice value; with goods of -100 and
                ' VAT of -20, TransValue drops by 120.
                If DLInvoiceLineViewModel.Status = "A" Then
                    Dim DLInvoiceViewModel = PostTransactionViewModel.DLInvoiceViewModel
                    DLInvoiceViewModel.TransValue += DLInvoiceLineViewModel.GoodsValue + DLInvoiceLineViewModel.VATValue

                    ' The refund runs only when a refund is due and automatic refunds are turned
                    ' on; the narrative is set first so the refund uses it.
                    If PostTransactionViewModel.DLInvoiceViewModel.RefundDue > 0 AndAlso EnsembleViewModel.CurrentConfiguration.AutoGenerateRefunds Then
                        PostTransactionViewModel.Narrative = "Refund re Credit Adjustment " & PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.TransNoLineNo

                        Await PostDLRefundAsync(PostTransactionViewModel, PostTransactionViewModel.DLInvoiceViewModel.RefundDue)
                    End If
                End If

                ' Only a current schedule with status "A" or "H" is affected.
                If PostTransactionViewModel.DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso (PostTransactionViewModel.DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel.Status = "A" Or PostTransactionViewModel.DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel.Status = "H") Then
                    ' Loads the schedule's details before it is held or changed.
                    Dim LoadScheduleReplyContext As Tortenix.Xperios.Core.ServerReplyContext = _
                        Await PostTransactionViewModel.DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel.GetItem(0)

                    If LoadScheduleReplyContext.Success = True Then
                        ' Created on first use and then reused, collecting schedules that await
                        ' authorisation.
                        If Me.ModifiedCardScheduleViewModelCollection Is Nothing Then
                            Me.ModifiedCardScheduleViewModelCollection = _
                            New CardScheduleViewModelCollection(Me.ContainingUpdateableViewModel, Me.ParentContainerViewModel, PostTransactionViewModel.PupilActivityViewModel, True)
                        End If


                        ' When credits need authorisation, the schedule is put on hold and queued
                        ' instead of being changed now.
                        If EnsembleViewModel.CurrentConfiguration.CreditsRequireAuthorisation Then
                            PostTransactionViewModel.DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel.Status = "H"
                            Me.ModifiedCardScheduleViewModelCollection.Add(PostTransactionViewModel.DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel.ItemModel)
                        Else
                            ' Otherwise the schedule is changed using the adjustment's transaction
                            ' value, the outstanding amount, the card schedule allocation and the
                            ' debtor's email details.
                            Dim ChangeScheduleReplyContext As Tortenix.Xperios.Core.ServerReplyContext = Await Me.ChangePaymentScheduleAsync(PostTransactionViewModel.PupilActivityViewModel, _
                                              PostTransactionViewModel.DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel, PostTransactionViewModel.PostDebtor_SelectLedgerViewModel.TransValue.Value, _
                                              PostTransactionViewModel.OutstandingAmount, PostTransactionViewModel.CardScheduleAllocation, PostTransactionViewModel.PupilActivityViewModel.ActivityDebtor_Email, PostTransactionViewModel.DebtorEmailName)

                            ' On failure the error context is returned at once, so the summary
                            ' refresh and Modified flag at the end are skipped.
                            If ChangeScheduleReplyContext.Success = False Then
                                ChangeScheduleReplyContext.SetError("Adjust Payment Schedule", ChangeScheduleReplyContext, "")

                                Return ChangeScheduleReplyContext.ToServerReplyContext
                            End If
                        End If
                    Else
                        ' A failed load also returns at once and skips the summary refresh and
                        ' Modified flag.
                        LoadScheduleReplyContext.SetError("Load Payment Schedule", LoadScheduleReplyContext, "")

                        Return LoadScheduleReplyContext
                    End If
                End If
            End Using
        End If

        ' Refreshes the summary whenever an invoice is present, including when the value was zero.
        If PostTransactionViewModel.DLInvoiceViewModel IsNot Nothing Then
            PostTransactionViewModel.DLInvoiceViewModel.RefreshSummaryValues()
        End If

        ' Flags the containing view model as modified on both the posting path and the zero-value
        ' path.
        Me.ContainingUpdateableViewModel.Modified = True

        Return New Tortenix.Xperios.Core.ServerReplyContext

    End Function
#End Region


    ''' <summary>
    ''' Holds the reply from the most recent step of LoadDLInvoiceDetail; each step overwrites it.
    ''' </summary>
    Private ServerReplyContext As Tortenix.Xperios.Core.ServerReplyContext

    ''' <summary>
    ''' Each load step runs even if an earlier one failed, and each failure is shown through
    ''' DisplayErrorMessage; only the last step's reply is returned, and a Nothing invoice returns a
    ''' new empty context.
    ''' </summary>
    Private Async Function LoadDLInvoiceDetail(DLInvoiceViewModel As DLInvoiceViewModel) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Me.ServerReplyContext = New Tortenix.Xperios.Core.ServerReplyContext

        If DLInvoiceViewModel IsNot Nothing Then
            ' The invoice item is fetched only when it is not already loaded.
            If DLInvoiceViewModel.ItemModel Is Nothing Then
                Me.ServerReplyContext = Await DLInvoiceViewModel.GetItem(1)

                If Me.ServerReplyContext.Success = False Then DLInvoiceViewModel.DisplayErrorMessage("Load Invoice for Delegate", Me.ServerReplyContext.ErrorContext)
            End If

            ' The card schedule loads whether or not the item load succeeded.
            Me.ServerReplyContext = Await DLInvoiceViewModel.LoadCardScheduleAsync

            If Me.ServerReplyContext.Success = False Then DLInvoiceViewModel.DisplayErrorMessage("Load Invoice for Delegate", Me.ServerReplyContext.ErrorContext)

            ' Associated transactions load last, so their reply is the one returned.
            Me.ServerReplyContext = Await DLInvoiceViewModel.LoadAssociatedTransactionsAsync

            If Me.ServerReplyContext.Success = False Then DLInvoiceViewModel.DisplayErrorMessage("Load Associated Transactions", Me.ServerReplyContext.ErrorContext)

        End If

        ' Reports only the associated-transactions result; earlier failures show up only in the
        ' messages already displayed.
        Return Me.ServerReplyContext

    End Function

#End Region

End Class
