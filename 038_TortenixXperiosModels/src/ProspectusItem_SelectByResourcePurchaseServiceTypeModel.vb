' Describes one prospectus item with its service type, VAT code and rate, ledger code, an optional
' resource group and activity rate, and a charge, as a ListBaseModel item whose properties are all
' data members.
Imports System.Runtime.Serialization

Public Class ProspectusItem_SelectByResourcePurchaseServiceTypeModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

  ''' <summary>
  ''' This is the only key that defaults to Guid.NewGuid, so each new instance starts with its own
  ''' value instead of Guid.Empty.
  ''' </summary>
  <DataMember()>
  Public Property ProspectusItem As Guid = Guid.NewGuid
  <DataMember()>
  Public Property ServiceType As Guid = Guid.Empty
  <DataMember()>
  Public Property VATCode As Guid = Guid.Empty
  <DataMember()>
  Public Property VATRate As Single = 0.0F
  <DataMember()>
  Public Property Title As String = ""
  <DataMember()>
  Public Property DescriptionDetail As String = ""
  <DataMember()>
  Public Property ResourceGroup As Guid?
  <DataMember()>
  Public Property LedgerCode As Guid = Guid.Empty
  <DataMember()>
  Public Property ActivityRate1 As Guid?
  <DataMember()>
  Public Property ActivityRate1Dsc As String
  <DataMember()>
  Public Property Charge As Decimal = 0
End Class
