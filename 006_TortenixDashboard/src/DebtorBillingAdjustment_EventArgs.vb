' Event arguments that carry one debtor billing adjustment record from the code raising the event
' to its handlers.
Imports Tortenix.DataObject.Models
Public Class DebtorBillingAdjustment_EventArgs
    Inherits EventArgs
    Public Property m_tblDebtorBillingAdjustment As tblDebtorBillingAdjustment

    Public Sub New(tblDebtorBillingAdjustment As tblDebtorBillingAdjustment)
        ' No null check is made, so handlers may receive Nothing.
        Me.m_tblDebtorBillingAdjustment = tblDebtorBillingAdjustment
    End Sub
End Class
