' Maps toolbar command keys to handlers on the contact ledger collection, and sends any key it
' does not handle to the base class. Most handlers take the selected row from CurrentListViewModel
' and cast it to DLInvoiceViewModel. The dialog commands in this part (re-allocate, refund and
' calculation) build a dialog view model, resolve its view by name through IViewLoader, place the
' pair in DisplayContainerViewModel's flyin panel and show it. Their save actions run later and
' read back the dialog or the selected invoice, post the change and refresh totals.
' ExportStatement writes the filtered ledger rows to an Excel workbook through IExcelManager.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Constants
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosEnums
Imports Tortenix.Xperios.Models.Constants

Partial Public Class ContactLedgerViewModelCollection
    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)

#Region "Process Command"

    ''' <summary>
    ''' Runs the ledger toolbar commands of DefineMenuToolBar; any other command goes to the base.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        ' NewCommand keeps the raw parameter object, so PrepareAdjustmentAsync receives it
        ' unchanged rather than in its string form.
        Dim NewCommand = Param

        ' Each key is compared as a string, so the parameter must convert with CStr; an unmatched
        ' key falls through to Case Else and the base class.
        Select Case CStr(Param)

            Case "ReAllocate"
                Return PrepareReAllocate().ToCommandReplyContext(True)

            Case "PostRefund"
                Return PreparePostDLRefund().ToCommandReplyContext(True)

            Case "PostInvoice"
                Return PreparePostDLInvoice().ToCommandReplyContext(True)

            Case "PostAdjustmentDebit", "PostAdjustmentCredit"
                Return PreparePostDLAdjustment(CStr(Param)).ToCommandReplyContext(True)

            Case "PostReceipt"
                Return (Await PreparePostDLReceiptAsync()).ToCommandReplyContext(True)

            Case "PostReturnedReceipt"
                ' This and the other invoice commands cast CurrentListViewModel with CType, so
                ' they assume the selected row is a DLInvoiceViewModel; CType raises
                ' InvalidCastException for any other row type.
                Return (Await PostDelegateReturnedReceiptAsync(CType(CurrentListViewModel, DLInvoiceViewModel))).ToCommandReplyContext(True)

            Case "ToggleInvoiceStatus"
                ' The status is read and toggled on the invoice's own record.
                Dim lInvoice = CType(CurrentListViewModel, DLInvoiceViewModel)
                ' The invoice is loaded before its status is toggled; a failed load returns the
                ' load reply and nothing is toggled.
                Dim lLoaded = Await lInvoice.EnsureItemLoadedAsync()
                If Not lLoaded.Success Then Return lLoaded.ToCommandReplyContext(True)
                Await lInvoice.ToggleInvoiceStatusAsync()
                Return New CommandReplyContext(True)

            Case "ExportStatement"
                Return ExportStatement().ToCommandReplyContext(True)

            Case "ShowCalculation"
                ' The invoice line passed here is the collection's own CurrentRelatedTransaction,
                ' not the invoice's.
                ShowCalculateDsc(CType(CurrentListViewModel, DLInvoiceViewModel), CType(CurrentRelatedTransaction, DLInvoiceLineViewModel))
                Return New CommandReplyContext(True)

            Case "ViewInvoice"
                Return (Await ViewInvoiceAsync(CType(CurrentListViewModel, DLInvoiceViewModel))).ToCommandReplyContext(True)

            Case "EmailCreditLink"
                Return (Await SendPrintCreditEmailAsync(CType(CurrentListViewModel, DLInvoiceViewModel))).ToCommandReplyContext(True)

            Case "ViewCredit"
                Return (Await ViewCreditAsync(CType(CurrentListViewModel, DLInvoiceViewModel))).ToCommandReplyContext(True)

            Case "EmailInvoiceLink"
                Return (Await SendPrintInvoiceEmailAsync(CType(CurrentListViewModel, DLInvoiceViewModel))).ToCommandReplyContext(True)

            Case "DeleteTransaction"
                ' DeleteAdjustmentAsync deletes an invoice's related adjustment; other rows go to the base.
                If TypeOf CurrentListViewModel Is DLInvoiceViewModel AndAlso TypeOf CType(CurrentListViewModel, DLInvoiceViewModel).CurrentRelatedTransaction Is DLAdjustmentViewModel Then
                    Return (Await DeleteAdjustmentAsync()).ToCommandReplyContext(True)
                End If
                Return Await MyBase.ProcessCommandAsync(Param)

            Case "ResetItem"
                Return (Await ResetItemAsync()).ToCommandReplyContext(True)

            Case "ResetLedger"
                Return (Await ResetLedgerAsync()).ToCommandReplyContext(True)

            Case "AdvanceSchedule", "RetreatSchedule"
                Return (Await AdvanceRetreatPaymentScheduleAsync(CStr(Param), CType(CurrentListViewModel, DLInvoiceViewModel))).ToCommandReplyContext(True)

            Case "EvenSchedule"
                Return (Await ApplyActionToPaymentScheduleAsync(CType(CurrentListViewModel, DLInvoiceViewModel), DLInvoiceViewModelCollection.ScheduleActionEnum.EvenOutPaymentSchedule)).ToCommandReplyContext(True)

            Case "ExtendSchedule"
                Return (Await ApplyActionToPaymentScheduleAsync(CType(CurrentListViewModel, DLInvoiceViewModel), DLInvoiceViewModelCollection.ScheduleActionEnum.ExtendNoOfPayments)).ToCommandReplyContext(True)

            Case "ReduceSchedule"
                Return (Await ApplyActionToPaymentScheduleAsync(CType(CurrentListViewModel, DLInvoiceViewModel), DLInvoiceViewModelCollection.ScheduleActionEnum.ReduceNoOfPayments)).ToCommandReplyContext(True)

            Case "MonthlySchedule"
                Return (Await ApplyActionToPaymentScheduleAsync(CType(CurrentListViewModel, DLInvoiceViewModel), DLInvoiceViewModelCollection.ScheduleActionEnum.ChangeToMonthlyPayments)).ToCommandReplyContext(True)

            Case "TermlySchedule"
                Return (Await ApplyActionToPaymentScheduleAsync(CType(CurrentListViewModel, DLInvoiceViewModel), DLInvoiceViewModelCollection.ScheduleActionEnum.ChangeToTermlyPayments)).ToCommandReplyContext(True)

            Case "HoldSchedule", "ReleaseSchedule"
                ' The schedule ShowToolBarTool offers the tool for: the payment schedule view's current
                ' one, else the current invoice's.
                Dim lPS As PaymentScheduleViewModel = If(IsOnPaymentScheduleView, PaymentScheduleViewModelCollection.CurrentListViewModel, CType(CurrentListViewModel, DLInvoiceViewModel).PaymentScheduleViewModel)
                ' Hold and release share one case because they act on the same schedule; only the
                ' key string decides which call runs.
                If CStr(Param) = "HoldSchedule" Then Return (Await HoldPaymentScheduleAsync(lPS)).ToCommandReplyContext(True)
                Return (Await ReleasePaymentScheduleAsync(lPS)).ToCommandReplyContext(True)

            Case "ResetSchedule"
                ' Unlike hold and release, this always takes the current line of the current
                ' invoice's schedule, even when the payment schedule view is showing.
                Return (Await ResetPaymentScheduleLineAsync(CType(CurrentListViewModel, DLInvoiceViewModel).PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.CurrentListViewModel)).ToCommandReplyContext(True)

            'Prepare Invoice
            Case "PrepareInvoice"

                'Create the Invoice
                Dim ServerReply = Await PreparePostInvoiceAsync()
                ' On success, every invoice in VmList whose ExternalKey contains "Prepared" is
                ' rekeyed as "Approve-" plus its document reference number, e.g. reference 1042
                ' gives "Approve-1042". The reply then sets CollectionUpdate as well as Success.
                If ServerReply.Success Then

                    ' GetType Is requires the exact type, so types derived from DLInvoiceViewModel
                    ' are not rekeyed.
                    VmList.Where(Function(x) x.GetType Is GetType(DLInvoiceViewModel) AndAlso
            CType(x, DLInvoiceViewModel).ExternalKey.Contains("Prepared")
           ).ForEach(Sub(x) CType(x, DLInvoiceViewModel).ExternalKey = "Approve-" & CType(x, DLInvoiceViewModel).Invoice.DocumentReferenceNumber)

                    'Otherwise
                    Return New CommandReplyContext With {
                .CollectionUpdate = True, .Success = True
            }
                Else
                    ' A failed preparation returns the server reply through ToCommandReplyContext
                    ' without the True argument that the other cases pass.
                    Return ServerReply.ToCommandReplyContext
                End If

            Case "PrepareAdjustment"

                ' The original parameter object, not its string, is passed on, and the reply is
                ' converted without the True argument.
                Return (Await PrepareAdjustmentAsync(NewCommand)).ToCommandReplyContext

            Case "BestAllocate"
                Return (Await BestAllocateAsync()).ToCommandReplyContext(True)

            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)

        End Select

    End Function

#End Region

#Region "Reallocation"
    ''' <summary>
    ''' True only when the root is exactly a ContactViewModel and the inner view of the selected
    ''' outer tab is on its invoices tab. Each outer tab checks a different child view model's
    ''' SelectedTabIndex, and any other root type or tab gives False.
    ''' </summary>
    Private Function OnInvoicesTab() As Boolean

        If RootViewModel.GetType Is GetType(ContactViewModel) Then
            Dim _rootvm As ContactViewModel = CType(RootViewModel, ContactViewModel)
            Select Case _rootvm.SelectedTabIndex
                Case TabsEnum.TabPosts
                    If _rootvm.DebtorViewModel.SelectedTabIndex = DebtorViewModel.TabIndexEnum.TabInvoices Then Return True
                Case TabsEnum.TeacherTab
                    If _rootvm.TeacherViewModel.SelectedTabIndex = TeacherTabsEnum.Invoices Then Return True
                Case TabsEnum.SchoolTab
                    If _rootvm.SchoolViewModel.SelectedTabIndex = SectionTabsEnum.Invoices Then Return True
                Case TabsEnum.SocietyTab
                    If _rootvm.CentreViewModel.SelectedTabIndex = SectionTabsEnum.Invoices Then Return True
            End Select
        End If

        Return False

    End Function

    ''' <summary>
    ''' Only the posts tab with the debtor's ledger tab selected counts; every other combination
    ''' returns False.
    ''' </summary>
    Private Function OnLedgerTab() As Boolean

        If RootViewModel.GetType Is GetType(ContactViewModel) Then
            Dim _rootvm As ContactViewModel = CType(RootViewModel, ContactViewModel)
            Select Case _rootvm.SelectedTabIndex
                Case TabsEnum.TabPosts
                    If _rootvm.DebtorViewModel.SelectedTabIndex = DebtorViewModel.TabIndexEnum.TabLedger Then Return True
            End Select
        End If

        Return False

    End Function

    ''' <summary>
    ''' On the invoices tab, the posting to re-allocate is the selected invoice's current related
    ''' transaction, and the debtor name comes from that invoice. Elsewhere it is the selected
    ''' ledger row itself and _tcvm stays Nothing. The returned reply is empty because posting
    ''' happens later in the dialog's save action.
    ''' </summary>
    Private Function PrepareReAllocate() As ServerReplyContext

        Dim _schrct As New ServerReplyContext
        Dim _selctvm = CurrentListViewModel
        Dim _tcvm As DLInvoiceViewModel = Nothing
        Dim _debtorname As String

        If OnInvoicesTab() Then
            _tcvm = CType(CurrentListViewModel, DLInvoiceViewModel)
            _selctvm = _tcvm.CurrentRelatedTransaction
            _debtorname = _tcvm.Debtor_DisplayName
        Else
            _selctvm = CurrentListViewModel
            ' The debtor name comes from the first invoice; an empty InvoiceList leaves the name
            ' empty.
            _debtorname = If(CType(InvoiceList.FirstOrDefault, DLInvoiceViewModel)?.Debtor_DisplayName, "")
        End If

        'Set up initial object
        Dim _tempvm As New PostTransactionViewModel(RootViewModel, Me, _selctvm.TransType, Nothing) With _
                    {.DebtorName = _debtorname _
                    , .DialogName = "Re-allocate Posting" _
                    , .DLInvoiceViewModel = _tcvm _
                    , .Narrative = "Reallocate: " & _selctvm.TransNo _
                    , .TransValue = _selctvm.TransValue _
                    , .IconPath = RootViewModel.ToolBarItems.
                    Where(Function(x) x.ToolBarItemKey = "ReAllocate").FirstOrDefault.ButtonPath}

        'Add new specific components
        _tempvm.ShowHeading = True
        ' The target is the first non-deleted invoice in InvoiceList whose InvoiceTransID equals
        ' the selected row's TransID, or Nothing if none matches. It is keyed on
        ' CurrentListViewModel, not on _selctvm.
        _tempvm.AllocateFromContactLedgerViewModel = _selctvm
        _tempvm.AllocateToDLInvoiceViewModel = CType(InvoiceList.
        Where(Function(x) x.InvoiceTransID = CurrentListViewModel.TransID AndAlso Not x.IsDeleted).FirstOrDefault,  _
            DLInvoiceViewModel)


        ' The dialog view is resolved by name through IViewLoader and paired with its view model
        ' in a DisplayPanelViewModel for the flyin panel.
        Dim _view As Object = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucReAllocate", _tempvm)
        Dim _dvm As New DisplayPanelViewModel() With {.View = _view, .ViewModel = _tempvm}

        _tempvm.Modified = True
        ' Closing only hides the panel; FlyinPanel keeps the dialog, which is where
        ' ProcessReAllocateAction reads it back from on save.
        _tempvm.CloseAction = Sub()
                                  DisplayContainerViewModel.FlyinPanelShow = False
                              End Sub

        'Save action
        _tempvm.SaveAction = AddressOf ProcessReAllocateAction

        ' The panel content is assigned before FlyinPanelShow is set, so the panel opens with this
        ' dialog already in place.
        DisplayContainerViewModel.FlyinPanel = _dvm
        DisplayContainerViewModel.FlyinPanelShow = True
        _tempvm.ToolbarCoordinator.RefreshToolbarInline()

        Return _schrct

    End Function

    ''' <summary>
    ''' The re-allocate dialog's save: hands the dialog shown in the flyin panel to
    ''' PostReallocationFunction, which posts the reallocation and closes the panel once it is saved.
    ''' </summary>
    Private Async Sub ProcessReAllocateAction()
        Await PostReallocationFunction(CType(DisplayContainerViewModel.FlyinPanel.ViewModel, PostTransactionViewModel))
    End Sub

#End Region

#Region "Post DL Refund"

    ''' <summary>
    ''' The refund defaults to the invoice's RefundDue and today's date, and both texts name the
    ''' related transaction, e.g. TransNo R15 gives "Refund re Receipt R15". The selected row must
    ''' be an invoice that has a CurrentRelatedTransaction.
    ''' </summary>
    Private Function PreparePostDLRefund() As ServerReplyContext

        Dim _dlinvvm As DLInvoiceViewModel = CType(CurrentListViewModel, DLInvoiceViewModel)
        Dim _receipt As IContactLedgerViewModel = _dlinvvm.CurrentRelatedTransaction

        Dim _tempvm As PostDLRefundViewModel = New PostDLRefundViewModel(RootViewModel, "Post Refund Request") With {
            .RefundValue = _dlinvvm.RefundDue,
            .TransDate = System.DateTime.Now.Date,
            .RefundDsc = "Refund re Receipt " & _receipt.TransNo,
            .Narrative = "Refund re Receipt " & _receipt.TransNo
        }

        'Initialise the refund object 
        _tempvm.InitialiseViewModel()

        Dim _view As Object = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucPostDLRefund", _tempvm)
        Dim _dvm As New DisplayPanelViewModel() With {.View = _view, .ViewModel = _tempvm}

        _tempvm.Modified = True
        _tempvm.CloseAction = Sub()
                                  DisplayContainerViewModel.FlyinPanelShow = False
                              End Sub

        ' The save lambda captures _tempvm, so it reads this dialog's values directly rather than
        ' looking them up in the flyin panel.
        _tempvm.SaveAction = Sub() ProcessPostDLRefundRequest(_tempvm)
        DisplayContainerViewModel.FlyinPanel = _dvm
        DisplayContainerViewModel.FlyinPanelShow = True
        _tempvm.ToolbarCoordinator.RefreshToolbarInline()

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' The refund dialog's save: posts a pending refund request ("P") for the selected invoice through
    ''' DLRefundProxy, adds it to the ledger, refreshes the invoice and debtor totals and closes the dialog.
    ''' </summary>
    Private Async Sub ProcessPostDLRefundRequest(PostDLRefundViewModel As PostDLRefundViewModel)
        ' The invoice is read again from CurrentListViewModel at save time, so the refund is
        ' attached to whichever invoice is selected when Save runs.
        Dim _dlinvvm As DLInvoiceViewModel = CType(CurrentListViewModel, DLInvoiceViewModel)
        ' Each save creates a new TransID, so saving twice posts two separate refund requests.
        Dim _refund As New DLRefundModel With {.TransID = Guid.NewGuid, .Debtor = _dlinvvm.Debtor, .InvoiceTransID = _dlinvvm.TransID,
            .TransType = TransTypeEnum.DebtorLedgerRefund, .TransDate = PostDLRefundViewModel.TransDate, .TransValue = PostDLRefundViewModel.RefundValue,
            .Narrative = PostDLRefundViewModel.Narrative, .CreatedBy = XperiosViewModel.CurrentUserModel.UserID, .Status = "P"}
        Dim _reply = Await New DataProxy.DLRefundProxy().UpdateDLRefundModelListAsync(New List(Of DLRefundModel) From {_refund})
        ' On failure the error is shown and the method returns before the panel is hidden, so the
        ' dialog stays open with its values.
        If Not _reply.Success Then
            DisplayErrorMessage("Post Refund Request", _reply.ErrorContext, True, Nothing)
            Return
        End If
        ' After the server accepts the refund, a view model is built for it against this
        ' collection, and then the invoice's related transactions, the invoice and debtor totals
        ' and FilteredLedgerList are refreshed in that order.
        Dim _refundvm As New DLRefundViewModel(Me, True, _refund)
        _dlinvvm.RaisePropertyChanged("RelatedTransactions")
        _dlinvvm.RefreshInvoiceSummaryValues()
        RefreshDebtorSummaryValues()
        RaisePropertyChanged("FilteredLedgerList")
        DisplayContainerViewModel.FlyinPanelShow = False
    End Sub

#End Region

#Region "Invoice calcuulator"

    ''' <summary>
    ''' Shows an invoice line's calculation in the flyin panel. Only a CloseAction is set, so the
    ''' dialog has no save step, and its toolbar is refreshed through RefreshToolBar before the
    ''' panel is shown.
    ''' </summary>
    Private Sub ShowCalculateDsc(DLInvoiceViewModel As DLInvoiceViewModel, _
                                 DLInvoiceLineViewModel As DLInvoiceLineViewModel)


        'Set up and load the dialog
        Dim _tempvm As New DLInvoiceShowCalculate(RootViewModel, ParentViewModel) With {
            .DLInvoiceLineViewModel = DLInvoiceLineViewModel,
            .DLInvoiceViewModel = DLInvoiceViewModel
        }

        'Initialise the dialog object 
        _tempvm.InitialiseViewModel()

        Dim _view As Object = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucDLInvoiceShowCalculate", _tempvm)
        Dim _dvm As New DisplayPanelViewModel() With {.View = _view, .ViewModel = _tempvm}

        _tempvm.CloseAction = Sub()
                                  DisplayContainerViewModel.FlyinPanelShow = False
                              End Sub

        _tempvm.RefreshToolBar()

        DisplayContainerViewModel.FlyinPanel = _dvm
        DisplayContainerViewModel.FlyinPanelShow = True

    End Sub

#End Region

#Region "Excel Export"

    ''' <summary>
    ''' _map names the view model properties taken from each row as workbook columns, in the order
    ''' listed. Only rows in VmFilteredList are exported, so rows hidden by the current filter are
    ''' left out. Each row is cast to BaseViewModel for the manager.
    ''' </summary>
    Private Function ExportStatement() As ServerReplyContext

        Dim _excel As IExcelManager = CType(Bootstrapper.Resolve(GetType(IExcelManager)), IExcelManager)
        Dim _map As New List(Of String) From {
            "TransDate",
            "TransTypeDsc",
            "TransNo",
            "TransLineNo",
            "Narrative",
            "DebitTransValue",
            "CreditTransValue",
            "Outstanding"}

        Dim _list As New List(Of BaseViewModel)
        For Each _x As IContactLedgerViewModel In Me.VmFilteredList
            _list.Add(CType(_x, BaseViewModel))
        Next

        ' The workbook is built from the list before it is opened; the method then returns a new
        ' reply without checking the export's outcome.
        _excel.CreateWorkbookFromListOfViewModels(_list, _map)
        _excel.OpenWorkbookInExcel()
        Return New ServerReplyContext

    End Function

#End Region

End Class
