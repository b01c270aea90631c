' Describes one prospectus item with its activity, activity rate, service type, VAT code and
' display text, as a ListBaseModel item whose properties are all data members.
Imports System.Runtime.Serialization

Public Class ProspectusItem_SelectBySchoolProspectusModel
  Inherits Tortenix.Xperios.Core.ListBaseModel

  <DataMember()>
  Public Property ActivityDsc As String = ""
  <DataMember()>
  Public Property Title As String = ""
  <DataMember()>
  Public Property DescriptionDetail As String = ""
  ''' <summary>
  ''' Only this text field starts as Nothing; the other descriptions start as "".
  ''' </summary>
  <DataMember()>
  Public Property ActivityRateDsc As String
  ''' <summary>
  ''' Here the item key defaults to Guid.Empty, not to a new Guid as in the resource-purchase model.
  ''' </summary>
  <DataMember()>
  Public Property ProspectusItem As Guid = Guid.Empty
  <DataMember()>
  Public Property ServiceType As Guid = Guid.Empty
  <DataMember()>
  Public Property Activity As Guid = Guid.Empty
  <DataMember()>
  Public Property ActivityRate1 As Guid?
  <DataMember()>
  Public Property VATCode As Guid = Guid.Empty
End Class
