' Holds one delegate's booking on an event as a flat set of values with no behaviour beyond what
' BaseModel supplies. The values are identifiers linking event, pupil, debtor and booker, plus
' status and dates, delegate counts, and money split into a deposit group and a full-fee group.
' Every property carries DataMember.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncEventDelegateModel
    Inherits BaseModel

#Region " Properties "
    <DataMember>
    Public Property EventDelegate As Guid
    <DataMember>
    Public Property EventID As Guid
    <DataMember>
    Public Property PupilID As Guid
    <DataMember>
    Public Property Debtor As Guid
    <DataMember>
    Public Property Booker As Guid
    <DataMember>
    Public Property Status As String
    <DataMember>
    Public Property StartDate As DateTime
    ''' <summary>
    ''' The nullable DateTime and Guid fields can be Nothing for unset, while non-nullable ones such
    ''' as StartDate fall back to DateTime.MinValue or Guid.Empty when never assigned.
    ''' </summary>
    <DataMember>
    Public Property FinishDate As DateTime?
    <DataMember>
    Public Property LeaveRequestDate As DateTime?
    <DataMember>
    Public Property LeaveRequestInfo As String
    <DataMember>
    Public Property LeaveReasonInfo As String
    <DataMember>
    Public Property LeaveReason As Guid?
    <DataMember>
    Public Property ApplicationDateTime As DateTime
    <DataMember>
    Public Property ApplicationRef As String
    ''' <summary>
    ''' These counts are plain Integers defaulting to zero; nothing here ties DelegateQty to the
    ''' per-type quantities, so callers keep them consistent.
    ''' </summary>
    <DataMember>
    Public Property LeadDelegateQty As Integer
    <DataMember>
    Public Property DelegateQty As Integer
    <DataMember>
    Public Property DelegateType1Qty As Integer
    <DataMember>
    Public Property DelegateType2Qty As Integer
    <DataMember>
    Public Property DelegateType3Qty As Integer
    <DataMember>
    Public Property DelegateType4Qty As Integer
    <DataMember>
    Public Property DiscountCodeID As Guid?
    <DataMember>
    Public Property Bursary1 As Guid?
    <DataMember>
    Public Property Bursary2 As Guid?
    <DataMember>
    Public Property VATCode As Guid
    ''' <summary>
    ''' VATRate is Single while amounts are Decimal, so in Visual Basic a Decimal times VATRate
    ''' yields Single unless converted back.
    ''' </summary>
    <DataMember>
    Public Property VATRate As Single
    ''' <summary>
    ''' The deposit fields mirror the full-fee fields below them, including their own invoice
    ''' transaction.
    ''' </summary>
    <DataMember>
    Public Property DepositAmt As Decimal
    <DataMember>
    Public Property DepositDiscountCodeAmt As Decimal
    <DataMember>
    Public Property DepositBursary1Amt As Decimal
    <DataMember>
    Public Property DepositBursary2Amt As Decimal
    <DataMember>
    Public Property DepositGoodsValue As Decimal
    <DataMember>
    Public Property DepositVATValue As Decimal
    <DataMember>
    Public Property DepositInvoiceTransID As Guid?
    <DataMember>
    Public Property Fee As Decimal
    <DataMember>
    Public Property DiscountCodeAmt As Decimal
    <DataMember>
    Public Property Bursary1Amt As Decimal
    <DataMember>
    Public Property Bursary2Amt As Decimal
    <DataMember>
    Public Property GoodsValue As Decimal
    <DataMember>
    Public Property VATValue As Decimal
    <DataMember>
    Public Property InvoiceTransID As Guid?
    <DataMember>
    Public Property InterestSource As Guid?
    <DataMember>
    Public Property AdditionalInformationForm As Guid?
    ''' <summary>
    ''' The XML is kept as an unparsed String.
    ''' </summary>
    <DataMember>
    Public Property AdditionalInformationXML As String
    <DataMember>
    Public Property OfferDate As DateTime?
    <DataMember>
    Public Property InviteDate As DateTime?
    <DataMember>
    Public Property Experience As String
    <DataMember>
    Public Property Reason As String
    <DataMember>
    Public Property ChangeRequestDate As DateTime?
    <DataMember>
    Public Property ChangeRequestInfo As String
    <DataMember>
    Public Property Tags As String
#End Region
End Class
