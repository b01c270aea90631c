' Holds a refund header as a serializable ledger transaction with its number, value, debtor, the
' related invoice, and who created and authorised it.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKDLRefundModel
    Inherits LKLedgerTransactionModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property TransNo As Integer

    <DataMember>
    Public Property TransValue As Decimal

    <DataMember>
    Public Property Debtor As Guid

    <DataMember>
    Public Property InvoiceTransID As Guid

    <DataMember>
    Public Property CreatedBy As Guid

    ''' <summary>
    ''' Both authorisation fields are nullable and can stay empty while no authorisation is
    ''' recorded.
    ''' </summary>
    <DataMember>
    Public Property AuthorisedDate As Date?

    <DataMember>
    Public Property AuthorisedBy As Guid?

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' TransID is not declared in this class, so the key comes from the inherited ledger
    ''' transaction members.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TransID
        End Get
    End Property

End Class
