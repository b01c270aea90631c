' Holds one invoice line as plain settable properties: line and transaction keys, line number,
' VAT, cost, optional bursary, remission and discount references with their amounts, ledger,
' authorisation and source details. It meets the ILKRowBaseModel contract through Archive and a
' read-only ID.
Imports Tortenix.Core

Public Class LKDLInvoiceLineModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property TransLineID As Guid
    Public Property TransID As Guid
    Public Property TransLineNo As Integer
    Public Property TransDate As Date
    Public Property Status As String
    Public Property VATCode As Guid
    Public Property VATRate As Single
    Public Property Cost As Decimal
    ''' <summary>
    ''' Reference properties here are nullable Guid, but their paired amounts are plain Decimal, so
    ''' a line with no reference still carries an amount, 0 unless set.
    ''' </summary>
    Public Property Bursary1 As Guid?
    Public Property Bursary2 As Guid?
    Public Property Bursary1Amt As Decimal
    Public Property Bursary2Amt As Decimal
    Public Property Remission As Guid?
    Public Property RemissionAmt As Decimal
    Public Property DiscountCodeID As Guid?
    Public Property DiscountCodeAmt As Decimal
    Public Property DiscountDsc As String
    Public Property Discount As Decimal
    Public Property GoodsValue As Decimal
    Public Property VATValue As Decimal
    Public Property Narrative As String
    Public Property LedgerCode As Guid

    Public Property CreatedBy As Guid

    Public Property AuthorisedDate As Date?

    Public Property AuthorisedBy As Guid?

    Public Property AdjReason As String

    Public Property ServiceType As Guid
    Public Property SourceType As Byte
    Public Property SourceID As Guid?

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Derived on each read rather than stored, so it always equals TransLineID and follows any
    ''' change to it.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.TransLineID
        End Get
    End Property


End Class
