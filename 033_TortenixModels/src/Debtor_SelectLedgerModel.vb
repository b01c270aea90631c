' Holds one row of a debtor ledger listing as a serialisable model built on ListBaseModel, with
' each property marked as a data member. It groups transaction identity, charge breakdown (cost,
' bursaries, remission, discount codes, VAT), status and narrative, payment and card details,
' ledger coding, source and audit names. Defaults are set by property initialisers, as the class
' defines no constructor logic.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class Debtor_SelectLedgerModel
    Inherits ListBaseModel

#Region "Member variables"
#End Region

#Region "Properties"
    ''' <summary>
    ''' Debtor defaults to a fresh Guid.NewGuid for each instance, whereas TransID defaults to
    ''' Guid.Empty, so a new model carries a unique but unrelated debtor key until one is assigned.
    ''' </summary>
    <DataMember()> Public Property Debtor As Guid = Guid.NewGuid
    <DataMember()> Public Property TransType As Integer = 0
    <DataMember()> Public Property TransTypeAbbr As String = ""
    <DataMember()> Public Property TransID As Guid = Guid.Empty
    ''' <summary>
    ''' Optional links such as TransLineID and ServiceType are nullable Guids starting as Nothing,
    ''' so an absent reference stays distinct from Guid.Empty.
    ''' </summary>
    <DataMember()> Public Property TransLineID As Guid?
    <DataMember()> Public Property TransDate As Date = Date.Now
    <DataMember()> Public Property ServiceType As Guid?
    <DataMember()> Public Property Cost As Decimal = 0.0
    ''' <summary>
    ''' Each bursary, remission and discount code is a triple of an optional key, an amount
    ''' defaulting to zero and a description defaulting to Nothing, unlike DiscountDsc, which
    ''' defaults to an empty string.
    ''' </summary>
    <DataMember()> Public Property Bursary1 As Guid?
    <DataMember()> Public Property Bursary1Amt As Decimal = 0.0
    <DataMember()> Public Property BursaryDsc1 As String = Nothing
    <DataMember()> Public Property Bursary2 As Guid?
    <DataMember()> Public Property Bursary2Amt As Decimal = 0.0
    <DataMember()> Public Property BursaryDsc2 As String = Nothing
    <DataMember()> Public Property Remission As Guid?
    <DataMember()> Public Property RemissionAmt As Decimal = 0.0
    <DataMember()> Public Property RemissionDsc As String = Nothing
    <DataMember()> Public Property DiscountCodeID As Guid?
    <DataMember()> Public Property DiscountCodeAmt As Decimal = 0.0
    <DataMember()> Public Property DiscountCodeDsc As String = Nothing
    <DataMember()> Public Property DiscountDsc As String = ""
    <DataMember()> Public Property Discount As Decimal = 0.0
    <DataMember()> Public Property GoodsValue As Decimal = 0.0


    <DataMember()> Public Property VATCode As Guid?
    <DataMember()> Public Property VATRate As Single = 0.0
    <DataMember()> Public Property VATValue As Decimal = 0.0

    ''' <summary>
    ''' TransValue and RequestedValue are nullable with no initialiser, so Nothing means no value
    ''' has been supplied rather than zero.
    ''' </summary>
    <DataMember()> Public Property TransValue As Decimal?

    <DataMember()> Public Property RequestedValue As Decimal?
    <DataMember()> Public Property Status As String = ""
    <DataMember()> Public Property StatusDetail As String = ""
    <DataMember()> Public Property Narrative1 As String = ""
    <DataMember()> Public Property Narrative2 As String = ""

    <DataMember()> Public Property TransNo As Integer = 0
    <DataMember()> Public Property TransLineNo As Integer = 0
    <DataMember()> Public Property PaidValue As Integer = 0
    <DataMember()> Public Property ParentInvoiceTransID As Guid?
    <DataMember()> Public Property CreatedBy As Guid?
    <DataMember()> Public Property AuthorisedDate As Date?
    <DataMember()> Public Property AuthorisedBy As Guid?
    <DataMember()> Public Property AdjReason As String = Nothing
    <DataMember()> Public Property ReceiptType As Integer = 0
    <DataMember()> Public Property PaySlipNo As String = ""
    <DataMember()> Public Property PaySlipDate As Date?
    <DataMember()> Public Property Last4Digits As String = ""
    <DataMember()> Public Property CardType As String = ""
    <DataMember()> Public Property Expires As String = ""
    <DataMember()> Public Property CardTransRef As String = ""
    <DataMember()> Public Property LedgerCode As Guid?
    <DataMember()> Public Property LedgerCodeDsc As String = ""
    <DataMember()> Public Property LedgerCodeRef As String = ""

    <DataMember()> Public Property SourceType As Integer = 0
    <DataMember()> Public Property SourceID As Guid? = Nothing

    ''' <summary>
    ''' These names have no initialiser, so they start as Nothing rather than an empty string.
    ''' </summary>
    <DataMember()> Public Property CreatedByName As String
    <DataMember()> Public Property AuthorisedByName As String


#End Region

#Region "Constructors"
#End Region

End Class
