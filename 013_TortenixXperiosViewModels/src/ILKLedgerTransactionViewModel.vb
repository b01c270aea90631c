' Exposes a ledger transaction over a settable LKLedgerTransactionModel. TransType is an Integer
' code and TransID is a required Guid, with Status and Narrative held as text.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the LKLedgerTransaction View Model
''' </summary>
Public Interface ILKLedgerTransactionViewModel
    Inherits ILKBaseViewModel

    Property LKLedgerTransactionModel As LKLedgerTransactionModel

    ReadOnly Property TransType As Integer

    ReadOnly Property TransID As Guid

    ReadOnly Property TransDate As DateTime

    ReadOnly Property Status As String

    ReadOnly Property Narrative As String

End Interface
