' Holds one invoice line as a plain data object: identifiers, amounts, VAT details and optional
' links to bursaries, a remission, a discount code and an authoriser. The constructor fills the
' backing field of each auto-property, so a new instance gets its own fresh line ID, an empty
' parent transaction ID, the current local time, zero amounts, empty strings and unset nullable
' references. Each property is marked DataMember for serialization.
Imports System.Runtime.Serialization

Public Class DLInvoiceLineModel
    Inherits Xperios.Core.ListBaseModel

#Region "Constructor"
    ''' <summary>
    ''' Assigns the underscore-prefixed fields that VB generates behind the auto-properties, so no
    ''' property setter code runs during construction.
    ''' </summary>
    Sub New()
        ' A new Guid per instance means two lines built here never share a TransLineID unless one
        ' is overwritten.
        _TransLineID = Guid.NewGuid
        ' Stays Guid.Empty until a caller assigns the parent transaction.
        _TransID = Guid.Empty
        _TransLineNo = 0
        ' Date.Now is local time, not UTC.
        _TransDate = Date.Now
        _Status = ""
        _VATCode = Guid.Empty
        _VATRate = 0
        _Cost = 0
        ' Nothing on a Guid? leaves HasValue False, which differs from the Guid.Empty default used
        ' for the non-nullable IDs.
        _Bursary1 = Nothing
        _Bursary2 = Nothing
        _Bursary1Amt = 0
        _Bursary2Amt = 0
        _Remission = Nothing
        _RemissionAmt = 0
        _DiscountCodeID = Nothing
        _DiscountCodeAmt = 0
        _DiscountDsc = ""
        _Discount = 0
        _GoodsValue = 0
        _VATValue = 0
        _Narrative = ""
        _LedgerCode = Guid.Empty
        _CreatedBy = Guid.Empty
        _AuthorisedDate = Nothing
        _AuthorisedBy = Nothing
        _AdjReason = ""
        _ServiceType = Guid.Empty
        _SourceType = 0
        _SourceID = Nothing

    End Sub

#End Region

#Region "Members"

    <DataMember()> Public Property TransLineID As System.Guid
    <DataMember()> Public Property TransID As System.Guid
    <DataMember()> Public Property TransLineNo As System.Int32
    <DataMember()> Public Property TransDate As System.DateTime
    <DataMember()> Public Property Status As System.String
    <DataMember()> Public Property VATCode As System.Guid
    <DataMember()> Public Property VATRate As System.Single
    <DataMember()> Public Property Cost As System.Decimal
    <DataMember()> Public Property Bursary1 As System.Guid?
    <DataMember()> Public Property Bursary2 As System.Guid?
    <DataMember()> Public Property Bursary1Amt As System.Decimal
    <DataMember()> Public Property Bursary2Amt As System.Decimal
    <DataMember()> Public Property Remission As System.Guid?
    <DataMember()> Public Property RemissionAmt As System.Decimal
    <DataMember()> Public Property DiscountCodeID As System.Guid?
    <DataMember()> Public Property DiscountCodeAmt As System.Decimal
    <DataMember()> Public Property DiscountDsc As System.String
    <DataMember()> Public Property Discount As System.Decimal
    <DataMember()> Public Property GoodsValue As System.Decimal
    <DataMember()> Public Property VATValue As System.Decimal
    <DataMember()> Public Property Narrative As System.String
    <DataMember()> Public Property LedgerCode As System.Guid
    <DataMember()> Public Property CreatedBy As System.Guid
    <DataMember()> Public Property AuthorisedDate As System.DateTime?
    <DataMember()> Public Property AuthorisedBy As System.Guid?
    <DataMember()> Public Property AdjReason As System.String
    <DataMember()> Public Property ServiceType As System.Guid
    ''' <summary>
    ''' As a Byte, SourceType can only hold 0 to 255.
    ''' </summary>
    <DataMember()> Public Property SourceType As System.Byte
    <DataMember()> Public Property SourceID As System.Guid?


#End Region

End Class
