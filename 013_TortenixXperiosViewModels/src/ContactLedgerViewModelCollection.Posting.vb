Imports Tortenix.Xperios.Models.XperiosEnums

''' <summary>
''' The ledger toolbar's posting dialogs (Post Invoice, Post Adjustment Debit/Credit, Post Receipt),
''' built as PrepareReAllocate and PreparePostDLRefund build theirs, whose saves hand on to the
''' posting handlers (.16's PostDLInvoiceAsyncFunction and PostDLAdjustmentFunction,
''' .11's PostDLReceiptAddAsync); and what those handlers call on the ledger.
''' </summary>
Partial Public Class ContactLedgerViewModelCollection

#Region "Posting dialogs"

    ''' <summary>
    ''' Post Invoice: a new invoice for the ledger's debtor, added to the ledger and shown in the
    ''' post invoice dialog, where its heading, type and lines are entered; its save posts it.
    ''' Closing the dialog drops the invoice again.
    ''' </summary>
    Private Function PreparePostDLInvoice() As ServerReplyContext
        Dim lDebtor As Guid = If(DebtorViewModel?.Debtor, If(CurrentListViewModel?.Debtor, Guid.Empty))
        Dim lInvoice As New DLInvoiceViewModel(Me, True, New DLInvoiceModel With {.Debtor = lDebtor,
            .TransDate = Date.Today, .Status = "N", .CreatedBy = XperiosViewModel.CurrentUserModel.UserID})
        Dim lDialog As New PostTransactionViewModel(RootViewModel, Me, TransTypeEnum.DirectInvoiceFromActivityCost, Nothing) With {
            .DialogName = "Post Invoice", .PostDLInvoiceViewModel = lInvoice, .DLInvoiceViewModel = lInvoice,
            .DebtorName = DebtorViewModel?.DisplayName, .ShowHeading = True}
        ShowPostingDialog("ucPostDLInvoice", lDialog, Sub()
                                                       VmList.Remove(lInvoice)
                                                       DisplayContainerViewModel.FlyinPanelShow = False
                                                   End Sub,
                          Async Sub() Await PostDLInvoiceAsyncFunction(lDialog))
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Post Adjustment Debit/Credit: a new adjustment (TransType 125 or 120) of the current invoice
    ''' line, added to the ledger and shown in the adjustment dialog, where its value is entered; its
    ''' save posts it. Closing the dialog drops the adjustment again.
    ''' </summary>
    Private Function PreparePostDLAdjustment(Key As String) As ServerReplyContext
        Dim lInvoice = CType(CurrentListViewModel, DLInvoiceViewModel)
        Dim lLine = TryCast(If(lInvoice.CurrentRelatedTransaction, CurrentRelatedTransaction), DLInvoiceLineViewModel)
        Dim lCredit As Boolean = Key = "PostAdjustmentCredit"
        Dim lAdjustment As New DLAdjustmentViewModel(Me, True, New DLAdjustmentModel With {
            .TransType = If(lCredit, TransTypeEnum.DebtorLedgerCredit, TransTypeEnum.DebtorLedgerDebit), .Debtor = lInvoice.Debtor,
            .InvoiceTransID = lInvoice.TransID, .AcademicYear = lInvoice.AcademicYear, .AcademicYearTerm = lInvoice.AcademicYearTerm,
            .TransDate = Date.Today, .CreatedBy = XperiosViewModel.CurrentUserModel.UserID,
            .Narrative = If(lCredit, "Credit re ", "Debit re ") & If(lLine?.Narrative, lInvoice.InvoiceHeading)})
        Dim lDialog As New PostDLAdjustmentViewModel(RootViewModel, If(lCredit, "Post Credit Adjustment", "Post Debit Adjustment")) With {
            .DLAdjustmentViewModel = lAdjustment, .DLInvoiceLineViewModel = lLine, .DebtorName = lInvoice.Debtor_DisplayName}
        ShowPostingDialog("ucPostDLAdjustment", lDialog, Sub()
                                                          VmList.Remove(lAdjustment)
                                                          DisplayContainerViewModel.FlyinPanelShow = False
                                                      End Sub,
                          Async Sub() Await PostDLAdjustmentFunction(lDialog))
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Post Receipt: PreparePostReceiptAsync's check of the schedule the receipt goes to, then the
    ''' receipt dialog for the current invoice, whose save posts the receipt on account
    ''' (PostDLReceiptAddAsync) and closes the dialog once it is posted.
    ''' </summary>
    Private Async Function PreparePostDLReceiptAsync() As Task(Of ServerReplyContext)
        Dim lSR = Await PreparePostReceiptAsync()
        If Not lSR.Success Then Return lSR
        Dim lInvoice = CType(CurrentListViewModel, DLInvoiceViewModel)
        Dim lDialog As New PostTransactionViewModel(RootViewModel, Me, TransTypeEnum.DebtorLedgerReceipt, Nothing) With {
            .DialogName = "Post Receipt", .DLInvoiceViewModel = lInvoice, .DebtorName = lInvoice.Debtor_DisplayName,
            .TransValue = lInvoice.Outstanding, .Narrative = "Receipt re Invoice " & lInvoice.TransNo, .ShowHeading = True}
        ShowPostingDialog("ucPostDLReceipt", lDialog, Sub() DisplayContainerViewModel.FlyinPanelShow = False,
                          Async Sub()
                              If lDialog.UpdateInProgress Then Return
                              lDialog.UpdateInProgress = True
                              Dim lReply = Await PostDLReceiptAddAsync(lDialog)
                              If lReply.Success Then
                                  DisplayContainerViewModel.FlyinPanelShow = False
                              Else
                                  DisplayErrorMessage("Post Receipt", lReply.ErrorContext, True, Nothing)
                              End If
                              lDialog.UpdateInProgress = False
                          End Sub)
        Return New ServerReplyContext
    End Function

    Private Sub ShowPostingDialog(ViewName As String, Dialog As DialogViewModel, CloseAction As Action, SaveAction As Action)
        Dim _view As Object = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView(ViewName, Dialog)
        Dim _dvm As New DisplayPanelViewModel() With {.View = _view, .ViewModel = Dialog}
        Dialog.Modified = True
        Dialog.CloseAction = CloseAction
        Dialog.SaveAction = SaveAction
        DisplayContainerViewModel.FlyinPanel = _dvm
        DisplayContainerViewModel.FlyinPanelShow = True
        Dialog.ToolbarCoordinator.RefreshToolbarInline()
    End Sub

#End Region

#Region "Posting steps"

    ''' <summary>
    ''' The ledger a posting goes into: this contact's ledger.
    ''' </summary>
    Public ReadOnly Property ParentLedgerViewModel As ContactLedgerViewModelCollection
        Get
            Return Me
        End Get
    End Property

    Private m_ContactLedgerModel As ContactLedgerModel
    ''' <summary>
    ''' The ledger's posting steps.
    ''' </summary>
    Public ReadOnly Property ContactLedgerModel As ContactLedgerModel
        Get
            If m_ContactLedgerModel Is Nothing Then m_ContactLedgerModel = New ContactLedgerModel(Me)
            Return m_ContactLedgerModel
        End Get
    End Property

    ''' <summary>
    ''' Another ledger list to show a posting in, where one shows this ledger's entries; Nothing
    ''' for this one.
    ''' </summary>
    Public Property RefreshViewModel As ContactLedgerViewModelCollection

    ''' <summary>
    ''' Shows the ledger's entries again after a posting: its lists and the debtor's summary values.
    ''' </summary>
    Public Function GetChildrenAsync() As Task
        RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.RetainCurrent)
        RefreshDebtorSummaryValues()
        RaisePropertyChanged("FilteredLedgerList")
        RaisePropertyChanged("UnallocatedAmount_Formatted")
        RaisePropertyChanged("OutstandingAmount_Formatted")
        Return Task.CompletedTask
    End Function

    ''' <summary>
    ''' Saves the receipts a posting added to the ledger, with its other changes.
    ''' </summary>
    Private Async Function UpdateDLInvoiceReceiptBatch() As Task
        Await UpdateListAsync()
    End Function

    ''' <summary>
    ''' Puts a refund request's details on the refund.
    ''' </summary>
    Private Function PostDLRefund(Refund As DLRefundViewModel, Narrative As String, TransDate As Date, RefundValue As Decimal) As ServerReplyContext
        Refund.Narrative = Narrative
        Refund.TransDate = TransDate
        Refund.TransValue = RefundValue
        Return New ServerReplyContext
    End Function

#End Region

End Class
