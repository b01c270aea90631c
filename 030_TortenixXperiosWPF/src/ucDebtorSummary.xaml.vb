''' <summary>
''' No code-behind logic beyond what UserControlBaseView supplies.
''' </summary>
Public Class ucDebtorSummary
    Inherits UserControlBaseView

End Class
