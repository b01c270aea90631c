Imports Tortenix.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceViewModel
			DebtorViewModel = New DebtorViewModel(True, syncParentUpdateableViewModel:=ParentUpdateableViewModel, syncContainerViewModel:=ParentContainerViewModel, syncChildModel:=Me, False)

End Class
