' Gives DLInvoiceViewModel two private fields, one LKDebtorViewModel and one
' LKPaymentScheduleViewModel, both starting unset.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

    ''' <summary>
    ''' Starts as Nothing, so any code reading it must handle the unset case.
    ''' </summary>
    Private m_Debtor_DebtorLK As LKDebtorViewModel = Nothing 'DebtorLKViewModel
    Private m_PaymentSchedule_PaymentScheduleLK As LKPaymentScheduleViewModel = Nothing 'PaymentScheduleLKViewModel


End Class
