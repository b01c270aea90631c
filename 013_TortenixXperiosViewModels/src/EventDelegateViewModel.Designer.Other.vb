Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModel
    Public Overrides Function GetDataDependencyMask() As UInteger
        Dim Mask As UInteger = MyBase.GetDataDependencyMask()

        Mask = Mask Or DataDependencyMask.Enterprise
        Mask = Mask Or DataDependencyMask.TicketRate
        Mask = Mask Or DataDependencyMask.TicketStatus

        Return Mask
    End Function

    Public Overrides Async Function EnsureInvoiceTransID_DLInvoiceLKLoadedAsync() As Task
        Await MyBase.EnsureInvoiceTransID_DLInvoiceLKLoadedAsync()
    End Function


End Class
