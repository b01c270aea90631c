' Loads the invoice item and builds the debtor view model on first use. The order matters: the
' debtor lookup is loaded before it is assigned and before the debtor's own lookups load. A
' contact lookup is then fetched for Debtor and attached to the debtor's contact view model.
Imports Tortenix.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceViewModel

	Public Async Function LoadInvoiceAsync() As Task(Of ServerReplyContext)

		Return Await EnsureItemLoadedAsync()

	End Function

	Protected Async Function LoadDebtorViewModelAsync() As Task

		' Load Debtor

		If DebtorViewModel Is Nothing = True Then

			' Runs only while DebtorViewModel is Nothing, so later calls reuse the same instance
			' and its wiring.
			DebtorViewModel = New DebtorViewModel(True, syncParentUpdateableViewModel:=ParentUpdateableViewModel, syncContainerViewModel:=ParentContainerViewModel, syncChildModel:=Me, False)

			Await EnsureDebtor_DebtorLKLoadedAsync()

			DebtorViewModel.LKViewModel = Debtor_DebtorLK

			Await DebtorViewModel.LoadLookupsAsync()


			Dim DebtorLKViewModel = New LKContactViewModel

			Dim LKContactViewModelContext = Await DebtorLKViewModel.GetLookupItemAsync(Debtor)

			DebtorViewModel.ContactViewModel.LKViewModel = DebtorLKViewModel

			' Raised only on first creation, so bindings see the new debtor view model once it is
			' fully wired.
			RaisePropertyChanged(NameOf(DebtorViewModel))

		End If

	End Function

End Class
