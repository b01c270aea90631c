' Holds one receipt as a plain data object, with a value, a receipt type code, cheque or payslip
' details and links to a debtor, an invoice transaction and an optional card transaction. The
' constructor gives each new receipt its own ID, the current local time, zero amounts, empty
' strings and unset nullable fields.
Imports System.Runtime.Serialization

Public Class DLReceiptModel
    Inherits Xperios.Core.ListBaseModel

#Region "Constructor"
    Sub New()
        _TransID = Guid.NewGuid
        _TransNo = 0
        _TransDate = Date.Now
        _TransValue = 0
        _ReceiptType = 0
        _Narrative = ""
        _ChequeNo = ""
        _Debtor = Guid.Empty
        _InvoiceTransID = Guid.Empty
        _CardTransaction = Nothing
        _PaySlipNo = ""
        _PaySlipDate = Nothing
    End Sub

#End Region

#Region "Enums"

    ''' <summary>
    ''' Values run 0 to 5, then 8 and 9, with 6 and 7 unassigned; each fits in a Byte.
    ''' </summary>
    Public Enum ReceiptTypeEnum As Integer
        Cash = 0
        Cheque = 1
        Other = 2
        Card = 3
        Online = 4
        ExternalSystem = 5
        Returned = 8
        None = 9
    End Enum

#End Region

#Region "Members"

    <DataMember()> Public Property TransID As System.Guid
    <DataMember()> Public Property TransNo As System.Int32
    <DataMember()> Public Property TransDate As System.DateTime
    <DataMember()> Public Property TransValue As System.Decimal
    ''' <summary>
    ''' Stored as a Byte rather than ReceiptTypeEnum, so callers convert between them; the default 0
    ''' matches Cash.
    ''' </summary>
    <DataMember()> Public Property ReceiptType As System.Byte
    <DataMember()> Public Property Narrative As System.String
    <DataMember()> Public Property ChequeNo As System.String
    <DataMember()> Public Property Debtor As System.Guid
    <DataMember()> Public Property InvoiceTransID As System.Guid
    <DataMember()> Public Property CardTransaction As System.Guid?
    <DataMember()> Public Property PaySlipNo As System.String
    <DataMember()> Public Property PaySlipDate As System.DateTime?

#End Region

End Class
