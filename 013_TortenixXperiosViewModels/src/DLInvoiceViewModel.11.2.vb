Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLInvoiceViewModel

	Inherits ContactLedgerViewModel

	''' <summary>
	''' Cycles N to D to R and back to N. Any other status is left unchanged. The item is loaded
	''' first so the switch reads the stored status.
	''' </summary>
	Public Async Function ToggleStatusAsync() As Task

		Await EnsureItemLoadedAsync()

		Select Case Status

			Case "N"

				Status = "D"

			Case "D"

				Status = "R"

			Case "R"

				Status = "N"

		End Select

	End Function

	Public Async Function EnsureAssociatedTransactionsLoadedAsync() As Task

		If AssociatedTransactionsLoaded = False Then

			Await LoadAssociatedTransactionsAsync()

		End If

	End Function

	''' <summary>
	''' The loaded flag is set before the await, so a call made while the lookup is running
	''' skips it.
	''' </summary>
	Private Async Function LoadAssociatedTransactionsAsync() As Task

		If AssociatedTransactionsLoaded = False Then

			AssociatedTransactionsLoaded = True

			Dim server_reply_context = Await ParentCollection.LoadLookupAssociatedTransactionsAsync(Debtor, TransID)

			If server_reply_context.Success = False Then

				DisplayErrorMessage("Load Ledger Transactions", server_reply_context.ErrorContext, Nothing)

				' A failed lookup returns here, so the invoice lines are not loaded on this
				' call.
				Return

			End If

		End If

		' This runs even when the associated transactions were already loaded.
		' LoadChildInvoiceLinesAsync keeps its own loaded guard.
		Dim reply_context = Await LoadChildInvoiceLinesAsync()

		If reply_context.Success = False Then

			DisplayErrorMessage("Load Ledger Transactions", reply_context.ErrorContext, Nothing)

		End If


	End Function


	Public Async Function LoadChildInvoiceLinesAsync() As Task(Of ServerReplyContext)

		' Once the lines are loaded, this skips the fetch so they are not added twice. It
		' still raises RelatedTransactions and returns success.
		If ChildInvoiceLinesLoaded = True Then GoTo SuccessResponse

		Using child_invoice_line_proxy As New DLInvoiceLineProxy

			Dim context = Await child_invoice_line_proxy.DLInvoiceLineLookupByTransIDAsync(TransID)

			If context.Success = False Then

				Return context

			End If

			For Each item In context.ModelList

				' Each line gets a back-reference to this invoice.
				Dim new_child_vm As New DLInvoiceLineViewModel(ParentCollection, False, Nothing, LKDLInvoiceLineViewModel:=New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = item}, True) With {.DLInvoiceViewModel = Me}

				ContactLedgerViewModelCollection.VmList.Add(new_child_vm)

			Next

		End Using

		' The flag is set only after every line is added. A failed lookup returns before this
		' point, so a later call fetches again.
		ChildInvoiceLinesLoaded = True

		ShowRelatedTransactions = True

		RefreshInvoiceSummaryValues()

		RaisePropertyChanged(NameOf(ShowRejected_Visible))

SuccessResponse:

		RaisePropertyChanged(NameOf(RelatedTransactions))

		Return New ServerReplyContext


	End Function

	''' <summary>
	''' There is no loaded flag here, so every call appends another set of schedule entries.
	''' </summary>
	Public Async Function LoadPaymentScheduleAsync() As Task(Of ServerReplyContext)

		Dim paymentSchedule_proxy As New DLPaymentScheduleProxy

		Dim context = Await paymentSchedule_proxy.PaymentScheduleLookupByTransIDAsync(TransID, TransType)

		If context.Success = False Then

			Return context

		End If

		For Each item In context.ModelList

			Dim LK = New LKPaymentScheduleViewModel With {.LKPaymentScheduleModel = item}

			Dim newPS_vm = New PaymentScheduleViewModel(ParentCollection, False, Nothing, LK)

			newPS_vm.CanDelete = True

			ContactLedgerViewModelCollection.VmList.Add(newPS_vm)

		Next

		RaisePropertyChanged(NameOf(RelatedPaymentSchedule))

		Return New ServerReplyContext


	End Function

	Public Async Function LoadPaymentScheduleLinesAsync(PaymentScheduleViewModel As PaymentScheduleViewModel) As Task(Of ServerReplyContext)

		Dim paymentSchedule_line_proxy As New DLPaymentScheduleLineProxy


		Dim context = Await paymentSchedule_line_proxy.PaymentScheduleLineLookupByPaymentScheduleAsync(PaymentScheduleViewModel.PaymentSchedule, TransType)

		If context.Success = False Then

			Return context

		End If

		For Each item In context.ModelList

			Dim LK = New LKPaymentScheduleViewModel With {.LKPaymentScheduleLineModel = item}

			Dim newPSL_vm = New PaymentScheduleLineViewModel(ParentCollection, False, Nothing, LK)


			ParentCollection.VmList.Add(newPSL_vm)

		Next

		RaisePropertyChanged(NameOf(RelatedPaymentSchedule))

		Return New ServerReplyContext


	End Function

	Public Async Function LoadCardTransactionsAsync() As Task(Of ServerReplyContext)

		Dim server_reply_context As New ServerReplyContext

		Dim DLInvoiceCardTransLinkProxy As New DLInvoiceCardTransLinkProxy

		Dim LKContactLedgerViewModel As LKContactLedgerViewModel

		Dim context = Await DLInvoiceCardTransLinkProxy.DLInvoiceCardTransLinkLookupByInvoiceIDAsync(TransID)

		If context.Success = False Then

			Return context

		End If

		' Card transactions are fetched one at a time. The first failed fetch stops the loop
		' and its reply is returned.
		For Each CardTransLink In context.ModelList

			Dim LkContactLedgerViewModelContext = Await LKContactLedgerViewModel.GetItemLKAsync(CardTransLink.CardTransID)

			If LkContactLedgerViewModelContext.Success = False Then

				Return LkContactLedgerViewModelContext

			End If

			LKContactLedgerViewModel = LkContactLedgerViewModelContext.Model

		Next

		Return server_reply_context

	End Function


	''' <summary>
	''' Shadows hides the base member, so a call made through a base-typed reference runs the
	''' base version, not this one.
	''' </summary>
	Public Shadows Sub RefreshInvoiceSummaryValues()

		' Trans Value

		RaisePropertyChanged(NameOf(TransValue_Formatted))

		' Payments

		RaisePropertyChanged(NameOf(Payments_Formatted))

		' Refund Due

		RaisePropertyChanged(NameOf(RefundDue_Formatted))

		RaisePropertyChanged(NameOf(RefundDue_ToolTip))

		RaisePropertyChanged(NameOf(RefundDue_Visible))

		' Outstanding

		RaisePropertyChanged(NameOf(Outstanding_Formatted))

		RaisePropertyChanged(NameOf(InvoicedValue_Formatted))

		RaisePropertyChanged(NameOf(RelatedTransactions))

		RaisePropertyChanged(NameOf(RelatedPaymentSchedule))

		RaisePropertyChanged(NameOf(InvoiceTransValue_Formatted))

	End Sub

End Class
