' Carries a hire billing record for sync, with hire and academic year keys, cost, discount,
' bursaries, remission, goods and VAT values and a package key, and marks each property as a data
' member.
Imports Tortenix.Core

Public Class syncHireBillingModel : Inherits BaseModel

    <Runtime.Serialization.DataMember()>
    Public Property HireBilling As Guid

    <Runtime.Serialization.DataMember()>
    Public Property HireID As Guid

    <Runtime.Serialization.DataMember()>
    Public Property AcademicYear As Guid?

    <Runtime.Serialization.DataMember()>
    Public Property Cost As Decimal

    ''' <summary>
    ''' Each bursary and the remission is a nullable Guid paired with a non-nullable Decimal, so an
    ''' unset amount stays zero.
    ''' </summary>
    <Runtime.Serialization.DataMember()>
    Public Property Bursary1 As Guid?

    <Runtime.Serialization.DataMember()>
    Public Property Bursary1Amt As Decimal

    <Runtime.Serialization.DataMember()>
    Public Property Bursary2 As Guid?

    <Runtime.Serialization.DataMember()>
    Public Property Bursary2Amt As Decimal

    <Runtime.Serialization.DataMember()>
    Public Property Remission As Guid?

    <Runtime.Serialization.DataMember()>
    Public Property RemissionAmt As Decimal

    <Runtime.Serialization.DataMember()>
    Public Property DiscountDsc As String

    <Runtime.Serialization.DataMember()>
    Public Property Discount As Decimal

    <Runtime.Serialization.DataMember()>
    Public Property GoodsValue As Decimal

    <Runtime.Serialization.DataMember()>
    Public Property VATRate As Single

    <Runtime.Serialization.DataMember()>
    Public Property VATValue As Decimal

    ''' <summary>
    ''' Package has no counterpart in LKHireBillingModel, which instead holds hirer, academic year
    ''' text and number, and transaction fields.
    ''' </summary>
    <Runtime.Serialization.DataMember()>
    Public Property Package As Guid?

End Class
