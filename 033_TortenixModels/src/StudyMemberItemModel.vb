''' <summary>
''' Model for tblStudyMemberItem
''' </summary>
Public Class StudyMemberItemModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

  ''' <summary>
  ''' Each new instance gets a fresh Guid as its own key, while StudyMember and StudyItem start as
  ''' Guid.Empty until linked.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property StudyMemberItem As Guid = Guid.NewGuid
  <Runtime.Serialization.DataMember()> Public Property StudyMember As Guid = Guid.Empty
  <Runtime.Serialization.DataMember()> Public Property StudyItem As Guid = Guid.Empty
  <Runtime.Serialization.DataMember()> Public Property Narrative As String = ""
  ''' <summary>
  ''' All amounts start at zero, and none is computed here from the others, so GoodsValue and
  ''' VATValue must be set by the caller.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property Cost As Decimal = 0
  <Runtime.Serialization.DataMember()> Public Property Bursary1Amt As Decimal = 0
  <Runtime.Serialization.DataMember()> Public Property Bursary2Amt As Decimal = 0
  ''' <summary>
  ''' Text describing OtherDiscount; empty by default.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property OtherDiscountDsc As String = ""
  <Runtime.Serialization.DataMember()> Public Property OtherDiscount As Decimal = 0
  <Runtime.Serialization.DataMember()> Public Property GoodsValue As Decimal = 0
  <Runtime.Serialization.DataMember()> Public Property VATValue As Decimal = 0
End Class
