Imports Tortenix.Xperios.Core

Partial Public Class DLInvoiceViewModel
        ' With no schedule ID there is nothing to load, so this returns without calling the ID
        ' overload.
        If Me.PaymentSchedule_PaymentScheduleID Is Nothing = True Then Exit Function
        Await Me.EnsurePaymentSchedule_PaymentScheduleLKLoadedAsync(Me.PaymentSchedule_PaymentScheduleID)

End Class
