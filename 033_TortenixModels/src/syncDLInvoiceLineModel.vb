' Carries the same invoice line fields as LKDLInvoiceLineModel, with matching names and types,
' each marked DataMember for data-contract serialization. It has no Archive or ID and does not
' implement ILKRowBaseModel, so the archive flag is not part of this shape.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncDLInvoiceLineModel
    Inherits BaseModel

    ''' <summary>
    ''' With no ID property here, code that needs the row key reads TransLineID directly.
    ''' </summary>
    <DataMember> Public Property TransLineID As Guid
    <DataMember> Public Property TransID As Guid
    <DataMember> Public Property TransLineNo As Integer
    <DataMember> Public Property TransDate As Date
    <DataMember> Public Property Status As String
    <DataMember> Public Property VATCode As Guid
    <DataMember> Public Property VATRate As Single
    <DataMember> Public Property Cost As Decimal
    ''' <summary>
    ''' Nullable references may serialize as null, while the Decimal amounts always hold a value, 0
    ''' unless set.
    ''' </summary>
    <DataMember> Public Property Bursary1 As Guid?
    <DataMember> Public Property Bursary2 As Guid?
    <DataMember> Public Property Bursary1Amt As Decimal
    <DataMember> Public Property Bursary2Amt As Decimal
    <DataMember> Public Property Remission As Guid?
    <DataMember> Public Property RemissionAmt As Decimal
    <DataMember> Public Property DiscountCodeID As Guid?
    <DataMember> Public Property DiscountCodeAmt As Decimal
    <DataMember> Public Property DiscountDsc As String
    <DataMember> Public Property Discount As Decimal
    <DataMember> Public Property GoodsValue As Decimal
    <DataMember> Public Property VATValue As Decimal
    <DataMember> Public Property Narrative As String
    <DataMember> Public Property LedgerCode As Guid

    <DataMember> Public Property CreatedBy As Guid

    ''' <summary>
    ''' AuthorisedDate and AuthorisedBy are separate nullable members, so nothing here stops one
    ''' being set without the other.
    ''' </summary>
    <DataMember> Public Property AuthorisedDate As Date?

    <DataMember> Public Property AuthorisedBy As Guid?

    <DataMember> Public Property AdjReason As String

    <DataMember> Public Property ServiceType As Guid
    <DataMember> Public Property SourceType As Byte
    <DataMember> Public Property SourceID As Guid?

End Class
