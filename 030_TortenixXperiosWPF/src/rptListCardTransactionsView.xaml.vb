''' <summary>
''' Print view for card transactions that adds a public field holding its
''' rptListCardTransactionsViewModel.
''' </summary>
Public Class rptListCardTransactionsView
    Inherits PrintBaseView

    Public CardPaymentsReportViewModel As ViewModels.rptListCardTransactionsViewModel

End Class
