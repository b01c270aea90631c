Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLRefundLineViewModel
        ' LKDLRefundLineViewModel must be set. A failure is shown to the user rather than
        ' returned, so callers cannot tell whether the load worked.
        Dim SR = Await LKDLRefundLineViewModel.EnsureCardTransaction_CardTransactionLKLoadedAsync(ItemModel)

        If Not SR.Success Then
            DisplayErrorMessage("LoadLookupsAsync Card Transaction", SR)
        End If

End Class
