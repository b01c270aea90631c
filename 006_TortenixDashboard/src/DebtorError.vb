''' <summary>
''' A debtor whose ledger allocation failed: its position in the run, the debtor and the error.
''' </summary>
Public Class DebtorError
    Public Property Number As Integer
    Public Property Debtor As Guid
    Public Property ErrorMessage As String
End Class
