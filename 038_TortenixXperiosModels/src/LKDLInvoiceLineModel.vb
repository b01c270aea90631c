' Holds the data for one invoice line, built on the shared ledger transaction base and exposed to
' row-level code through ILKRowBaseModel. It is a plain property bag with no logic. The properties
' marked with DataMember carry the line's charges, discounts, funding amounts, VAT and source
' links. ID simply mirrors TransLineID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKDLInvoiceLineModel
    Inherits LKLedgerTransactionModel
    Implements ILKRowBaseModel

#Region "Properties"

    ''' <summary>
    ''' Unique Identifier.
    ''' </summary>
    ''' <remarks>Supplied by the SQL DB on any updates or inserts. Calling objects MUST NOT rely on an ID being present unless it has been passed back from the view</remarks>
    <DataMember()>
    Public Property TransLineID As Guid
    ''' <summary>
    ''' Number to be used as a key type to identify the record from users.
    ''' </summary>
    <DataMember()>
    Public Property TransLineNo As Integer
    <DataMember()>
    Public Property VATCode As Guid
    <DataMember()>
    Public Property VATRate As Decimal
    <DataMember()>
    Public Property Cost As Decimal
    ''' <summary>
    ''' Each funding or discount reference below is a nullable Guid, while its matching amount is a
    ''' non-nullable Decimal. When no reference is set, the amount stays at its default of 0 unless
    ''' it is assigned.
    ''' </summary>
    <DataMember()>
    Public Property Subsidy As Guid?
    <DataMember()>
    Public Property SubsidyAmt As Decimal

    <DataMember()>
    Public Property SubsidyTransLineID As Guid?
    <DataMember()>
    Public Property Bursary1 As Guid?
    <DataMember()>
    Public Property Bursary2 As Guid?
    <DataMember()>
    Public Property Bursary1Amt As Decimal
    <DataMember()>
    Public Property Bursary2Amt As Decimal
    <DataMember()>
    Public Property Remission As Guid?
    <DataMember()>
    Public Property RemissionAmt As Decimal
    <DataMember()>
    Public Property DiscountCodeID As Guid?
    <DataMember()>
    Public Property DiscountCodeAmt As Decimal

    <DataMember()>
    Public Property DiscountDsc As String
    <DataMember()>
    Public Property SiblingDiscount As Decimal
    <DataMember()>
    Public Property MultiDiscount As Decimal
    <DataMember()>
    Public Property SiblingDiscountType As String
    ''' <summary>
    ''' These discount values are Single while the amounts they relate to are Decimal, so any
    ''' calculation mixing them needs an explicit conversion.
    ''' </summary>
    <DataMember()>
    Public Property SiblingDiscountValue As Single
    <DataMember()>
    Public Property MultiDiscountType As String
    <DataMember()>
    Public Property MultiDiscountValue As Single
    <DataMember()>
    Public Property UnitCharge As Decimal
    <DataMember()>
    Public Property PaidValue As Decimal
    <DataMember()>
    Public Property Discount As Decimal


    <DataMember()>
    Public Property DeliveryCharge As Decimal
    <DataMember()>
    Public Property GoodsValue As Decimal
    <DataMember()>
    Public Property VATValue As Decimal
    <DataMember()>
    Public Property LedgerCode As Guid

    <DataMember()>
    Public Property ServiceType As Guid

    <DataMember()>
    Public Property SourceType As Byte
    <DataMember()>
    Public Property SourceID As Guid?
    <DataMember()>
    Public Property ActivityRate As Guid?
    <DataMember()>
    Public Property PupilID As Guid?

    <DataMember()>
    Public Property Reference As String
    <DataMember()>
    Public Property CalculationDsc As String

#End Region

#Region "Methods"

#End Region

    ''' <summary>
    ''' Unlike the properties above, Archive has no DataMember attribute.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' ID just returns TransLineID. On a line whose TransLineID was never assigned, it reads
    ''' Guid.Empty, the Guid default.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TransLineID
        End Get
    End Property
End Class
