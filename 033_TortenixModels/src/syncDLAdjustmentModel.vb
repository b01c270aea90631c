' Carries one adjustment transaction for sync. It holds identifiers, number, date and status; VAT
' code and rate; cost; two optional bursaries, a remission and a discount code, each with an
' amount; and goods and VAT values, narrative, ledger code and authorisation details.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncDLAdjustmentModel
    Inherits BaseModel


    <DataMember()>
    Public Property [TransID] As Guid

    <DataMember()>
    Public Property [TransNo] As Integer

    <DataMember()>
    Public Property [InvoiceTransLineID] As Guid

    <DataMember()>
    Public Property [TransDate] As Date

    <DataMember()>
    Public Property [Status] As String

    <DataMember()>
    Public Property [VATCode] As Guid

    ''' <summary>
    ''' VATRate is a Single while every money field is a Decimal.
    ''' </summary>
    <DataMember()>
    Public Property [VATRate] As Single

    <DataMember()>
    Public Property [Cost] As Decimal

    ''' <summary>
    ''' Each bursary, remission and discount code reference is nullable, but its amount is a plain
    ''' Decimal. A missing reference still carries an amount, which defaults to zero.
    ''' </summary>
    <DataMember()>
    Public Property [Bursary1] As Guid?

    <DataMember()>
    Public Property [Bursary2] As Guid?

    <DataMember()>
    Public Property [Bursary1Amt] As Decimal

    <DataMember()>
    Public Property [Bursary2Amt] As Decimal

    <DataMember()>
    Public Property [Remission] As Guid?

    <DataMember()>
    Public Property [RemissionAmt] As Decimal

    <DataMember()>
    Public Property [DiscountCodeID] As Guid?

    <DataMember()>
    Public Property [DiscountCodeAmt] As Decimal

    <DataMember()>
    Public Property [DiscountDsc] As String

    <DataMember()>
    Public Property [Discount] As Decimal

    <DataMember()>
    Public Property [GoodsValue] As Decimal

    <DataMember()>
    Public Property [VATValue] As Decimal

    <DataMember()>
    Public Property [Narrative] As String

    <DataMember()>
    Public Property [LedgerCode] As Guid

    <DataMember()>
    Public Property [CreatedBy] As Guid

    ''' <summary>
    ''' AuthorisedDate and AuthorisedBy are nullable, so an adjustment may be unauthorised.
    ''' CreatedBy is always a required Guid.
    ''' </summary>
    <DataMember()>
    Public Property [AuthorisedDate] As DateTime?

    <DataMember()>
    Public Property [AuthorisedBy] As Guid?

    <DataMember()>
    Public Property [AdjReason] As String
End Class
