' Holds one serializable billing line for a group member in an academic year, charged to a debtor.
' It records cost, a described discount, up to two bursaries and a remission, each with its own
' amount, plus goods value, VAT and an optional package. All references start empty and all
' amounts start at zero.
Imports System.Runtime.Serialization

Public Class GroupMemberBillingModel
  Inherits Xperios.Core.ListBaseModel

  <DataMember>
  Public Property GroupMemberBilling As Guid

  <DataMember>
  Public Property GroupMemberID As Guid

  <DataMember>
  Public Property AcademicYear As Guid

  <DataMember>
  Public Property Debtor As Guid

  <DataMember>
  Public Property Cost As Decimal

  <DataMember>
  Public Property DiscountDsc As String

  <DataMember>
  Public Property Discount As Decimal

  <DataMember>
  Public Property Bursary1 As Guid?

  <DataMember>
  Public Property Bursary1Amt As Decimal

  <DataMember>
  Public Property Bursary2 As Guid?

  <DataMember>
  Public Property Bursary2Amt As Decimal

  <DataMember>
  Public Property Remission As Guid?

  <DataMember>
  Public Property RemissionAmt As Decimal

  <DataMember>
  Public Property GoodsValue As Decimal

  <DataMember>
  Public Property VATRate As Single

  <DataMember>
  Public Property VATValue As Decimal

  <DataMember>
  Public Property Package As Guid?

#Region "Constructors..."

  Public Sub New()
    Me.GroupMemberBilling = Guid.NewGuid
    Me.GroupMemberID = Guid.Empty
    Me.AcademicYear = Guid.Empty
    Me.Debtor = Guid.Empty
    Me.Cost = 0.00
    Me.DiscountDsc = ""
    Me.Discount = 0.00
    ' Each bursary and the remission pair a nullable Guid with a Decimal amount. An unused slot
    ' therefore holds Nothing and an amount of 0.
    Me.Bursary1 = Nothing
    Me.Bursary1Amt = 0.00
    Me.Bursary2 = Nothing
    Me.Bursary2Amt = 0.00
    Me.Remission = Nothing
    Me.RemissionAmt = 0.00
    Me.GoodsValue = 0.00
    ' VATRate is a Single, while the money amounts beside it are Decimal.
    Me.VATRate = 0
    Me.VATValue = 0.00
    Me.Package = Nothing
  End Sub

#End Region

End Class
