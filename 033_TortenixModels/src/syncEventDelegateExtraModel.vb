' Carries the cost, VAT and goods fields of LKEventDelegateExtraModel, each marked DataMember, but
' has no Archive flag or ID property and does not implement ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

Public Class syncEventDelegateExtraModel
  Inherits Tortenix.Xperios.Core.BaseModel

  <DataMember()> Public Property EventDelegateExtra() As Guid
  <DataMember()> Public Property EventExtra() As Guid
  <DataMember()> Public Property EventDelegate() As Guid
  <DataMember()> Public Property Cost() As Decimal
  ''' <summary>
  ''' Nullable, so a row may hold a VAT rate and value while its VAT code is Nothing.
  ''' </summary>
  <DataMember()> Public Property VATCode() As Nullable(Of Guid)
  <DataMember()> Public Property VATRate() As Single
  <DataMember()> Public Property VATValue() As Decimal
  <DataMember()> Public Property GoodsValue() As Decimal
  <DataMember()> Public Property Notes() As String

End Class
