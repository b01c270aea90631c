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

End Class
