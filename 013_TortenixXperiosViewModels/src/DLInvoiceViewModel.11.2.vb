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
