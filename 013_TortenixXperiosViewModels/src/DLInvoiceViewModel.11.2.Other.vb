Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLInvoiceViewModel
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

End Class
