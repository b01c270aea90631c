Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModel
                Task.Run(Async Function()
                             Await DebtorLoader.Load(Me.Debtor, Me.LoggedInDataProxy, AddressOf LoadDebtorLKAsync, AddressOf ClearDebtorLK)
                         End Function)

End Class
