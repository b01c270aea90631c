' Holds a ledger transaction's type, identifier, date, status and narrative as plain properties,
' with no defaults or attributes.
Imports Tortenix.Xperios.Core

Public Class LKLedgerTransactionModel
    Inherits BaseModel

    Public Property TransType As Integer
    Public Property TransID As Guid
    Public Property TransDate As Date
    Public Property Status As String
    Public Property Narrative As String

End Class
