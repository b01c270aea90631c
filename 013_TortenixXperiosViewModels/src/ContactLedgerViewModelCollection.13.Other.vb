Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ContactLedgerViewModelCollection
        For Each invoice As DLInvoiceViewModel In InvoiceList.Where(AddressOf CreditOrInvoiceProvision)
        For Each schedule As PaymentScheduleViewModel In PaymentScheduleViewModelCollection.VmList.Where(AddressOf DeferredOrRecurring)
                value += schedule.PaymentScheduleLineViewModelCollection.VmList.Where(AddressOf ExcludeSuspendedAndDisabled).Sum(AddressOf SumAmount)

End Class
