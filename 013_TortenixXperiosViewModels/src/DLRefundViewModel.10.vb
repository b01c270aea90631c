' Declares a refund view model whose behavior comes entirely from ContactLedgerViewModel, adding
' no members.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class DLRefundViewModel
    Inherits ContactLedgerViewModel
End Class
