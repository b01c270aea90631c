' Part of the refund view model: it exposes the linked invoice's date and number as display
' strings and provides a private routine that manually accepts a refund, records a single refund
' line for the full value, closes the view, and retires any associated task.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLRefundViewModel
    Inherits ContactLedgerViewModel



















    Public ReadOnly Property InvoiceTransDate_Formatted As String
        Get
            ' The date is shown as two-digit day, abbreviated month and two-digit year, joined by
            ' hyphens.
            If LinkedDLInvoiceViewModel IsNot Nothing Then Return String.Format("{0:dd-MMM-yy}", LinkedDLInvoiceViewModel.TransDate)
            Return ""
        End Get
    End Property

    Public ReadOnly Property InvoiceTransNo_Formatted As String
        Get
            ' Empty when no invoice is linked.
            Return If(LinkedDLInvoiceViewModel Is Nothing, "", LinkedDLInvoiceViewModel.TransNo)
        End Get
    End Property












    Private Sub AcceptRefund()
        Status = "A"
        ' The new line carries the whole TransValue, with no card transaction.
        Dim DLRefundLineViewModel As DLRefundLineViewModel = AddDLRefundLine()
        DLRefundLineViewModel.CardTransaction = Nothing
        DLRefundLineViewModel.TransValue = TransValue
        DLRefundLineViewModel.ManualRef = "Manually Refunded"
        DLRefundLineViewModel.RefundType = DLRefundLineModel.RefundTypeEnum.Other
        CloseAction.Invoke()
        ' Hides the task and raises change notifications so bound task lists refresh, then lowers
        ' the task count by one.
        If CommonTaskViewModel IsNot Nothing Then
            CommonTaskViewModel.Visible = False
            CommonTaskViewModel.ParentCollection.RaisePropertyChanged("TaskList")
            CommonTaskViewModel.ParentCollection.RaisePropertyChanged("CollectionVisible")
            DirectCast(XperiosViewModel.DatabaseManagerViewModel, DatabaseManagerViewModel).AlterTaskCount(CommonTaskViewModel.ParentCollection, -1)
        End If
    End Sub


End Class
