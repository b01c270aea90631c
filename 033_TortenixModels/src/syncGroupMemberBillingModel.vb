' Carries one group member billing record for data contract serialization: member, academic year
' and debtor keys, cost and discount, optional bursary, remission and package references, and
' goods and VAT values.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class syncGroupMemberBillingModel
    Inherits BaseModel

    <DataMember> Public Property GroupMemberBilling() As System.Guid
    <DataMember> Public Property GroupMemberID() As System.Guid
    <DataMember> Public Property AcademicYear() As System.Guid
    <DataMember> Public Property Debtor() As System.Guid
    <DataMember> Public Property Cost() As System.Decimal
    <DataMember> Public Property DiscountDsc() As String
    <DataMember> Public Property Discount() As System.Decimal
    ''' <summary>
    ''' Each optional reference is paired with a non-nullable Decimal amount, so an amount is
    ''' present even when its reference is Nothing.
    ''' </summary>
    <DataMember> Public Property Bursary1() As Nullable(Of System.Guid)
    <DataMember> Public Property Bursary1Amt() As System.Decimal
    <DataMember> Public Property Bursary2() As Nullable(Of System.Guid)
    <DataMember> Public Property Bursary2Amt() As System.Decimal
    <DataMember> Public Property Remission() As Nullable(Of System.Guid)
    <DataMember> Public Property RemissionAmt() As System.Decimal
    <DataMember> Public Property GoodsValue() As System.Decimal
    <DataMember> Public Property VATRate() As System.Single
    <DataMember> Public Property VATValue() As System.Decimal
    <DataMember> Public Property Package() As Nullable(Of System.Guid)

End Class
