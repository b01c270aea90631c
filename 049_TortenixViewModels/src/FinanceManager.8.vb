' Manages posting of receipts and refunds against a debtor ledger invoice, each shown in a dialog
' panel. Each Prepare method first loads the invoice detail and shows nothing if that load fails.
' Otherwise it builds a dialog panel and wires CloseAction and SaveAction closures that share that
' panel instance, defines the toolbar, then adds and selects the panel. The receipt save runs
' PostDLReceiptAsync and PostDLReceiptAddAsync, which create the receipt, adjust the card
' schedule, append a payment line to the invoice ledger and raise PaidValue. UpdateInProgress
' stops a second save from starting while one is still awaiting.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class FinanceManager


#Region "Post DL Receipt..."


#Region "Prepare..."

  ''' <summary>
  ''' Returns the reply from loading the invoice detail, so a failed load reaches the caller with no
  ''' dialog added.
  ''' </summary>
  Public Async Function PreparePostDLReceiptAsync(ByVal PostTransactionViewModel As PostTransactionViewModel) As Task(Of ServerReplyContext)
    With PostTransactionViewModel
      Dim ServerReply = Await LoadDLInvoiceDetail(PostTransactionViewModel.DLInvoiceViewModel)
      If ServerReply.Success Then

        ' Runs only after the detail has loaded and before the dialog view is created from this
        ' view model.
        PostTransactionViewModel.CreateFromDLInvoiceLine()
        ' Display Dialog.
        Dim dialogView = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucPostDLReceipt", PostTransactionViewModel)
        ' Both closures below capture this same panel, so Remove takes off exactly the panel added
        ' at the end of this method.
        Dim dialogPanel = New DisplayPanelViewModel With {.View = dialogView, .ViewModel = PostTransactionViewModel}

        ' Set up Actions.

        PostTransactionViewModel.CloseAction = Sub() ' Close Dialog...
                                                 ' Panel 0 is selected before the removal, so the
                                                 ' selection no longer refers to the dialog being
                                                 ' removed.
                                                 PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = 0
                                                 PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels.Remove(dialogPanel)
                                               End Sub

        ' The flag is set before the await and cleared after either outcome, so repeated Save
        ' clicks during a post are ignored.
        PostTransactionViewModel.SaveAction = Async Sub()
                                                If Not PostTransactionViewModel.UpdateInProgress Then
                                                  PostTransactionViewModel.UpdateInProgress = True
                                                  Dim SaveReply = Await PostDLReceiptAsync(PostTransactionViewModel)
                                                  ' On success the dialog closes the same way
                                                  ' CloseAction does; on failure the error is shown
                                                  ' and the dialog stays open for another try.
                                                  If SaveReply.Success Then
                                                    PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = 0
                                                    PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels.Remove(dialogPanel)
                                                  Else
                                                    Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Post Receipt", SaveReply.ErrorContext, Nothing)
                                                  End If
                                                  PostTransactionViewModel.UpdateInProgress = False
                                                End If
                                              End Sub

        ' Define ToolBar...
        PostTransactionViewModel.DefineMenuToolBar()

        ' Display Dialog.
        PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels.Add(dialogPanel)
        ' The new panel is last, so Count - 1 selects it: with two panels present, the add makes
        ' three and index 2 is selected.
        PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels.Count - 1
      End If
      Return ServerReply
    End With
  End Function

#End Region

#Region "Post..."

  ''' <summary>
  ''' Passes the add step's reply through unchanged.
  ''' </summary>
  Private Async Function PostDLReceiptAsync(ByVal PostTransactionViewModel As PostTransactionViewModel) As Task(Of ServerReplyContext)

    ' Add Payment...
    Dim ServerReply = Await PostDLReceiptAddAsync(PostTransactionViewModel)

    Return ServerReply

  End Function

  Private Async Function PostDLReceiptAddAsync(ByVal PostTransactionViewModel As PostTransactionViewModel) As Task(Of ServerReplyContext)
    ' A zero amount skips all posting and falls through to the default reply at the end, as does a
    ' failed CreateInstance.
    If PostTransactionViewModel.TransValue <> 0 Then
      With PostTransactionViewModel
        ' Check if there is an existing DLReceiptViewModelCollection...
        If DLReceiptViewModelCollection Is Nothing Then

          ' Create a new DLReceiptViewModelCollection...
          DLReceiptViewModelCollection = New DLReceiptViewModelCollection(ContainingUpdateableViewModel, ParentContainerViewModel, .PupilActivityViewModel, True)
        End If

        ' Create new DLReceiptModel...

        Dim NewDLReceiptViewModel As New DLReceiptViewModel(DLReceiptViewModelCollection, True)
        ' Nothing is posted unless the receipt model instance is created.
        If NewDLReceiptViewModel.CreateInstance(Of DLReceiptModel) Then

          ' DefineReceiptViewModel...
          With NewDLReceiptViewModel
            ' TransNo starts at 0 and TransID is a new Guid; the same TransID is given to the
            ' ledger line below, so both refer to one transaction.
            .TransNo = 0
            .Debtor = PostTransactionViewModel.DLInvoiceViewModel.Debtor
            .TransID = Guid.NewGuid
            .TransDate = PostTransactionViewModel.TransDate
            .TransValue = PostTransactionViewModel.TransValue
            .ReceiptType = CType(PostTransactionViewModel.ReceiptType, Byte) ' TypeCasting an enumeration (ReceiptTypeEnum) is not infered. Need thios to remove synax error.
            .Narrative = PostTransactionViewModel.Narrative
            .ChequeNo = PostTransactionViewModel.ChequeNo
            .InvoiceTransID = PostTransactionViewModel.DLInvoiceViewModel.TransID
            .CardTransaction = Nothing ' Card Transaction NOT created here.
            .PaySlipNo = "" : .PaySlipDate = Nothing
          End With

          ' Update CardSchedule...
          If PostTransactionViewModel.DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel IsNot Nothing Then
            Dim ServerReply = Await LoadCardSchedule(PostTransactionViewModel.DLInvoiceViewModel) ' Load Card Schedule.
            If ServerReply.Success Then
              ServerReply = Await ChangePaymentScheduleAsync(PostTransactionViewModel.PupilActivityViewModel,
                                                           PostTransactionViewModel.DLInvoiceViewModel.CardScheduleViewModelCollection.CurrentListViewModel,
                                                           -PostTransactionViewModel.TransValue, PostTransactionViewModel.OutstandingAmount, PostTransactionViewModel.CardScheduleAllocation,
                                                           PostTransactionViewModel.PupilActivityViewModel.ActivityDebtor_Email, PostTransactionViewModel.DebtorEmailName)
              If Not ServerReply.Success Then
                Return ServerReply
              End If
            Else
              Return ServerReply
            End If
          End If

          ' Update Invoice Ledger...
          Dim ServerReply2 = Await PostTransactionViewModel.DLInvoiceViewModel.LoadAssociatedTransactionsAsync()
          If ServerReply2.Success Then
            ' Finds the ledger row for this invoice by its TransID and adds the receipt value to
            ' that row's PaidValue.
            Dim CurrentDebtor_SelectLedgerViewModel = PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.vmList.Where(Function(x) (x.TransID = PostTransactionViewModel.DLInvoiceViewModel.TransID)).FirstOrDefault
            CurrentDebtor_SelectLedgerViewModel.PaidValue += NewDLReceiptViewModel.TransValue

            ' Create new Debtor_SelectLedgerModel...
            Dim NewDebtor_SelectLedgerModel As New Debtor_SelectLedgerModel
            ' The new ledger line is a Payment tagged "PSL" and stored with a negative value, so a
            ' receipt of 50 appears as -50. It is credited to the current user by ID and by first
            ' and last name.
            With NewDebtor_SelectLedgerModel
              .AdjReason = ""
              .StatusDetail = "Manual"
              .TransDate = NewDLReceiptViewModel.TransDate
              .TransTypeAbbr = "PSL"
              .TransValue = -NewDLReceiptViewModel.TransValue
              .CreatedBy = EnsembleViewModel.CurrentUser.ContactModel.ContactID
              .CreatedByName = EnsembleViewModel.CurrentUser.ContactModel.FirstName & " " & EnsembleViewModel.CurrentUser.ContactModel.LastName
              .TransType = TransTypeEnum.Payment
              .TransID = NewDLReceiptViewModel.TransID
              .Narrative1 = NewDLReceiptViewModel.Narrative
            End With

            ' Add Transaction to Debtor_SelectLedgerModelCollection.
            PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.Add(NewDebtor_SelectLedgerModel)
            ' After the add, the allocated transactions are turned on and vmFilteredList change is
            ' raised, so the grid refreshes to show the new line.
            PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.SetSelected(-1, True)
            PostTransactionViewModel.DLInvoiceViewModel.ShowAllocatedTransactions = True

            ' Update Grid...
            PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.RaisePropertyChanged("vmFilteredList")
          Else
            ' Display error message...
            Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Load Associated Transactions", ServerReply2.ErrorContext, Nothing)
            ' This error is shown here, and the receipt SaveAction then also shows the returned
            ' ErrorContext.
            Return ServerReply2
          End If
          ' update PaidValue...
          PostTransactionViewModel.DLInvoiceViewModel.PaidValue += PostTransactionViewModel.TransValue

          ' Update PupilActivityViewModel.
          ContainingUpdateableViewModel.Modified = True

        End If
      End With
    End If

    ' Returned for a zero amount, a failed CreateInstance and a completed posting alike; the
    ' SaveAction closes the dialog based on its Success.
    Return New ServerReplyContext

  End Function


#End Region


#End Region


#Region "Post DL Refund..."

#Region "Prepare..."
  ''' <summary>
  ''' Follows the receipt flow but skips CreateFromDLInvoiceLine and takes the amount from the
  ''' currently selected ledger line.
  ''' </summary>
  Public Async Function PreparePostDLRefundAsync(ByVal PostTransactionViewModel As PostTransactionViewModel) As Task(Of ServerReplyContext)
    With PostTransactionViewModel
      Dim ServerReply = Await LoadDLInvoiceDetail(PostTransactionViewModel.DLInvoiceViewModel)
      If ServerReply.Success Then

        ' Display Dialog.
        Dim dialogView = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucPostDLRefund", PostTransactionViewModel)
        Dim dialogPanel = New DisplayPanelViewModel With {.View = dialogView, .ViewModel = PostTransactionViewModel}

        Dim NewDebitor_SelectLedgerViewModel = PostTransactionViewModel.DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.CurrentListViewModel
        ' The amount is the negated value of the selected line, so a payment line stored as -50
        ' gives a refund of 50.
        PostTransactionViewModel.TransValue = -NewDebitor_SelectLedgerViewModel.TransValue

        ' Set up Actions.
        PostTransactionViewModel.CloseAction = Sub() ' Close Dialog...
                                                 PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = 0
                                                 PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels.Remove(dialogPanel)
                                               End Sub

        PostTransactionViewModel.SaveAction = Async Sub()
                                                If Not PostTransactionViewModel.UpdateInProgress Then
                                                  PostTransactionViewModel.UpdateInProgress = True
                                                  ' TransValue is read at save time, so any change
                                                  ' made in the dialog is posted. On failure no
                                                  ' message is shown here and the dialog stays open.
                                                  Dim RefundReply = Await PostDLRefundAsync(PostTransactionViewModel, PostTransactionViewModel.TransValue)
                                                  If RefundReply.Success Then
                                                    PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = 0
                                                    PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels.Remove(dialogPanel)
                                                  End If
                                                  PostTransactionViewModel.UpdateInProgress = False
                                                End If
                                              End Sub

        ' Define ToolBar...
        PostTransactionViewModel.DefineMenuToolBar()

        ' Display Dialog.
        PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels.Add(dialogPanel)
        ' Selects the newly added dialog panel, which is the last one in the collection.
        PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels.Count - 1
      End If
      ' Returned whether or not the dialog was shown, so the caller can act on a failed detail
      ' load.
      Return ServerReply
    End With
  End Function

#End Region

#End Region

End Class
