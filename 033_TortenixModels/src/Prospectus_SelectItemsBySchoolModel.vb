' Describes one prospectus item listed for a school, with the same option and text fields as the
' centre model but without venue, contact name or town.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class Prospectus_SelectItemsBySchoolModel
  Inherits ListBaseModel

  <DataMember()> _
  Public Property Prospectus As Guid

  <DataMember()> _
  Public Property ProspectusItem As Guid

  <DataMember()> _
  Public Property StartDateOption As Byte

  <DataMember()> _
  Public Property HireAvailable As Boolean

  <DataMember()> _
  Public Property RequestCurrentLevel As Boolean

  <DataMember()> _
  Public Property Title As String

  <DataMember()> _
  Public Property DescriptionDetail As String

  <DataMember()> _
  Public Property PriceDetail As String

  Public Sub New()
    ' Only the prospectus key gets a random Guid; the item key starts at Guid.Empty and the flags
    ' at False.
    Me.Prospectus = Guid.NewGuid() 'Primary Key
    Me.ProspectusItem = Guid.Empty
    Me.StartDateOption = 0
    Me.HireAvailable = False
    Me.RequestCurrentLevel = False
    Me.Title = ""
    Me.DescriptionDetail = ""
    Me.PriceDetail = ""
  End Sub

End Class
