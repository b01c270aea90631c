' Applies the result of an invoice recalculation dialog to the pupil activity row it was opened
' from, once the user saves. There are eight entry points, one per line kind (invoice, waterfall,
' credit waterfall, write-off) for tuition and for extras. Each finds the activity whose
' ActivityID equals the line's SourceID and passes it to one of two async processors. Both
' processors run the same sequence: set a re-entry flag, copy CalculationOutput onto the row,
' close the flyin panel, optionally send the fees email, reconcile payment schedule changes for
' _postTransactionViewModel, then reset the row's display and mark the root modified.
Imports Microsoft.SqlServer.Management.SqlParser.Parser
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Data
Imports Tortenix.Xperios.Core.Logging
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosEnums

Partial Public Class ContactLedgerViewModelCollection
    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)
    Implements IContactLedgerViewModelCollection,
                   IExcelViewModel

#Region "Ledger Functions"

#Region "Invoicing - Recalculation"

#Region "Tuition Recalc"
    'these function are replicated for each view mode so waterfall, e.g. DLInvoiceWaterfall is replicated with same code but different viewmodel
    Private Sub RecalculateOnSaveDLInvoicingTuition(ByVal viewModel As DLInvoiceRecalculateViewModel, ByVal invoiceLineViewModel As DLInvoiceLineViewModel)

        'get linked invoice line view model
        'find the viewmodel with the source id for the invoice line
        Dim _dlLine As IPupilActivityViewModel = viewModel.TransactionView.PupilActivityViewModels.
                                                    FirstOrDefault(Function(x) x.ActivityID = invoiceLineViewModel.SourceID)
        ' The lookup result is passed on unchecked, so an activity whose ActivityID matches
        ' SourceID must already be in the transaction view's PupilActivityViewModels.
        ProcessTransactionViewTuitionRecalc(_dlLine, viewModel)

    End Sub

    ''' <summary>
    ''' The lookup is the same as in the invoice-line version and only the line type differs, so any
    ''' change to the matching rule must be repeated in all eight entry points.
    ''' </summary>
    Private Sub RecalculateOnSaveDLWaterfallTuition(ByVal viewModel As DLInvoiceRecalculateViewModel, ByVal invoiceLineViewModel As DLWaterfallLineViewModel)

        Dim _dlLine As IPupilActivityViewModel = viewModel.TransactionView.PupilActivityViewModels.
                                                    FirstOrDefault(Function(x) x.ActivityID = invoiceLineViewModel.SourceID)
        ProcessTransactionViewTuitionRecalc(_dlLine, viewModel)

    End Sub

    Private Sub RecalculateOnSaveDLCreditWaterfallTuition(ByVal viewModel As DLInvoiceRecalculateViewModel, ByVal invoiceLineViewModel As DLCreditWaterfallLineViewModel)

        Dim _dlLine As IPupilActivityViewModel = viewModel.TransactionView.PupilActivityViewModels.
                                                    FirstOrDefault(Function(x) x.ActivityID = invoiceLineViewModel.SourceID)
        ProcessTransactionViewTuitionRecalc(_dlLine, viewModel)

    End Sub

    Private Sub RecalculateOnSaveDLWriteOffTuition(ByVal viewModel As DLInvoiceRecalculateViewModel, ByVal invoiceLineViewModel As DLWriteOffLineViewModel)

        Dim _dlLine As IPupilActivityViewModel = viewModel.TransactionView.PupilActivityViewModels.
                                                    FirstOrDefault(Function(x) x.ActivityID = invoiceLineViewModel.SourceID)
        ProcessTransactionViewTuitionRecalc(_dlLine, viewModel)

    End Sub

    ''' <summary>
    ''' Because this is an Async Sub it cannot be awaited. The calling RecalculateOnSave method
    ''' returns at the first Await, while the email and schedule work finish later.
    ''' </summary>
    Private Async Sub ProcessTransactionViewTuitionRecalc(ByVal dlLine As IPupilActivityViewModel, ByVal viewModel As DLInvoiceRecalculateViewModel)

        ' Blocks a second save on the same recalculation view model while the awaits below are
        ' pending; a repeat call in that window is dropped, not queued.
        If viewModel.UpdateInProgress Then Return
        viewModel.UpdateInProgress = True

        dlLine.SetInvoiceLineValues(viewModel.CalculationOutput)
        ' The row values and the panel close are applied before the first Await, so the UI changes
        ' at once even while server work is still running.
        Me.DisplayContainerViewModel.FlyinPanelShow = False

        'send a email if the resident is set as so
        If XperiosViewModel.CurrentConfiguration.SendEmailOnInvRecalc Then
            ' Uses the class's _postTransactionViewModel rather than dlLine or viewModel. Awaiting
            ' it means the schedule check only starts after the send completes.
            Await Me.SendFeesAppliedEmailAsync(_postTransactionViewModel)
        End If

        'handle changes to schedule records
        'refund deserves special treatment - it will return a refund context error when the amount refunded is more than the amount paid
        Dim serverReplyContext = Await Me.CheckForSchedulePaymentChangesAsync(_postTransactionViewModel,
                                                                                  TransTypeEnum.TuitionFees,
                                                                                  DLInvoiceViewModelCollection.PaymentScheduleAllocationEnum.AllocateAcrossList)
        ' A Nothing reply is passed over silently. Only an explicit failed reply shows an error,
        ' using the server's ErrorContext.
        If serverReplyContext IsNot Nothing Then
            If Not serverReplyContext.Success Then
                BaseViewModel.DisplayErrorMessage("Save Tuition Transfer", serverReplyContext.ErrorContext, True, Nothing)
            End If
        End If

        ' Cleared only after both awaits, so the re-entry guard covers the whole window of pending
        ' server work.
        viewModel.UpdateInProgress = False

        ' Returns the row to its pupil context view and redraws its figures from the values set
        ' above. The row is then detached from the edit view model.
        dlLine.DisplayMode = IPupilActivityViewModel.DisplayModeEnum.DisplayPupilContextView
        dlLine.RefreshFinancialDisplay()
        dlLine.ProcessPupilActivityViewModel = Nothing

        ' Marks the root dirty so the amended activity is included in the next save.
        Me.RootViewModel.Modified = True
    End Sub
#End Region

#Region "Extras Recalc"
    ''' <summary>
    ''' Extras counterpart of the tuition entry points, with the same SourceID-to-ActivityID lookup,
    ''' routed to the extras processor.
    ''' </summary>
    Private Sub RecalculateOnSaveDLInvoicingExtras(ByVal viewModel As DLInvoiceRecalculateViewModel,
                                                   ByVal invoiceLineViewModel As DLInvoiceLineViewModel)
        Dim _dlLine As IPupilActivityViewModel = viewModel.TransactionView.PupilActivityViewModels.
                                            FirstOrDefault(Function(x) x.ActivityID = invoiceLineViewModel.SourceID)

        ProcessTransactionViewExtrasRecalc(_dlLine, viewModel)
    End Sub
    Private Sub RecalculateOnSaveDLWaterfallExtras(ByVal viewModel As DLInvoiceRecalculateViewModel,
                                                   ByVal invoiceLineViewModel As DLWaterfallLineViewModel)
        Dim _dlLine As IPupilActivityViewModel = viewModel.TransactionView.PupilActivityViewModels.
                                            FirstOrDefault(Function(x) x.ActivityID = invoiceLineViewModel.SourceID)

        ProcessTransactionViewExtrasRecalc(_dlLine, viewModel)
    End Sub

    Private Sub RecalculateOnSaveDLCreditWaterfallExtras(ByVal viewModel As DLInvoiceRecalculateViewModel,
                                                         ByVal invoiceLineViewModel As DLCreditWaterfallLineViewModel)
        Dim _dlLine As IPupilActivityViewModel = viewModel.TransactionView.PupilActivityViewModels.
                                    FirstOrDefault(Function(x) x.ActivityID = invoiceLineViewModel.SourceID)

        ProcessTransactionViewExtrasRecalc(_dlLine, viewModel)
    End Sub

    Private Sub RecalculateOnSaveDLWriteOffExtras(ByVal viewModel As DLInvoiceRecalculateViewModel,
                                                ByVal invoiceLineViewModel As DLWriteOffLineViewModel)
        Dim _dlLine As IPupilActivityViewModel = viewModel.TransactionView.PupilActivityViewModels.
                            FirstOrDefault(Function(x) x.ActivityID = invoiceLineViewModel.SourceID)

        ProcessTransactionViewExtrasRecalc(_dlLine, viewModel)
    End Sub


    ''' <summary>
    ''' Uses the same guard, email condition and schedule allocation arguments as the tuition
    ''' processor. The only difference in order is that ProcessPupilActivityViewModel is cleared
    ''' before the display reset rather than after.
    ''' </summary>
    Private Async Sub ProcessTransactionViewExtrasRecalc(ByVal dlLine As IPupilActivityViewModel, ByVal viewModel As DLInvoiceRecalculateViewModel)

        If viewModel.UpdateInProgress Then Return
        viewModel.UpdateInProgress = True

        dlLine.SetInvoiceLineValues(viewModel.CalculationOutput)
        Me.DisplayContainerViewModel.FlyinPanelShow = False
        'send a email if the resident is set as so
        If XperiosViewModel.CurrentConfiguration.SendEmailOnInvRecalc Then
            Await Me.SendFeesAppliedEmailAsync(_postTransactionViewModel)
        End If

        'handle changes to schedule records
        'refund deserves special treatment - it will return a refund context error when the amount refunded is more than the amount paid
        Dim serverReplyContext = Await Me.CheckForSchedulePaymentChangesAsync(_postTransactionViewModel,
                                                                                  TransTypeEnum.TuitionFees,
                                                                                  DLInvoiceViewModelCollection.PaymentScheduleAllocationEnum.AllocateAcrossList)
        ' Reply handling matches the tuition path: Nothing or a successful reply passes without a
        ' message.
        If serverReplyContext IsNot Nothing Then
            If Not serverReplyContext.Success Then
                BaseViewModel.DisplayErrorMessage("Save Tuition Transfer", serverReplyContext.ErrorContext, True, Nothing)
            End If
        End If

        ' Until this line runs, further saves on this view model return at the guard above.
        viewModel.UpdateInProgress = False

        dlLine.ProcessPupilActivityViewModel = Nothing
        dlLine.DisplayMode = IPupilActivityViewModel.DisplayModeEnum.DisplayPupilContextView
        dlLine.RefreshFinancialDisplay()
        'if something is amended make it dirty - this also flags it as Create when saved the first time
        Me.RootViewModel.Modified = True
    End Sub
#End Region

#End Region

#End Region

End Class
