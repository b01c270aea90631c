' Holds an offer entry's activity, pricing, VAT, capacity, payment and bursary values as a
' ListBaseModel, plus one set of discount code fields; initialisers make unset numbers zero and
' unset flags False.
Imports System.Runtime.Serialization

Public Class EventDelegate_SelectForOfferModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember>
    Public Property [EntityID] As System.Guid = System.Guid.NewGuid
    <DataMember>
    Public Property [ParentID] As System.Guid = System.Guid.Empty
    <DataMember>
    Public Property [Debtor] As System.Guid? = Nothing
    <DataMember>
    Public Property [ActivityDsc] As String = ""
    <DataMember>
    Public Property [PupilName] As String = ""
    <DataMember>
    Public Property [ApplicationRef] As String = ""
    <DataMember>
    Public Property [Status] As String = ""

    <DataMember>
    Public Property [OfferDiscounts] As Boolean = False
    <DataMember>
    Public Property [VATCode] As System.Guid = System.Guid.Empty
    <DataMember>
    Public Property [VATRate] As Single = 0
    <DataMember>
    Public Property [ApplicantsRequireApproval] As Boolean = False
    <DataMember>
    Public Property [Capacity] As Integer = 0
    <DataMember>
    Public Property [Cost] As Decimal = 0
    ''' <summary>
    ''' Evaluated at construction, so an unset due date equals the instance's creation time.
    ''' </summary>
    <DataMember>
    Public Property [PaymentDueBy] As System.DateTime = DateTime.Now
    <DataMember>
    Public Property [Deposit] As Decimal = 0
    <DataMember>
    Public Property [OfferInstallments] As Boolean = False
    <DataMember>
    Public Property [Bursary1Dsc] As String = ""
    <DataMember>
    Public Property [Bursary2Dsc] As String = ""

#Region " Join discount codes as an array "
    ''' <summary>
    ''' Each discount field holds a single value; the identifier, value and code stay Nothing when
    ''' no discount is set, while type and description fall back to empty strings.
    ''' </summary>
    <DataMember>
    Public Property [DiscountCodeID] As System.Guid? = Nothing
    <DataMember>
    Public Property [DiscountCodeType] As String = ""
    <DataMember>
    Public Property [DiscountCodeValue] As Single? = Nothing
    <DataMember>
    Public Property [DiscountCode] As String = Nothing
    <DataMember>
    Public Property [DiscountCodeDsc] As String = ""
#End Region

End Class
