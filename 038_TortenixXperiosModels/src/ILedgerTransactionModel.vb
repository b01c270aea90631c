''' <summary>
''' Contract for a ledger transaction's type, ID, date, status and narrative.
''' </summary>
Public Interface ILedgerTransactionModel
#Region "Properties"
    Property TransType As Integer
    Property TransID As Guid
    Property TransDate As Date
    Property Status As String
    Property Narrative As String
#End Region

End Interface
