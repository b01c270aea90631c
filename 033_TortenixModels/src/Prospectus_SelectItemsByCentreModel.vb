' Describes one prospectus item listed for a centre, with its options, text details, venue key,
' contact name and town, on top of ListBaseModel. The constructor gives every field a non-null
' default.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class Prospectus_SelectItemsByCentreModel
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

  <DataMember()> _
  Public Property VenueID As Guid

  <DataMember()> _
  Public Property ContactName As String

  <DataMember()> _
  Public Property Town As String

  Public Sub New()
    ' The prospectus key gets a fresh random Guid, while the item and venue keys start at
    ' Guid.Empty.
    Me.Prospectus = Guid.NewGuid() 'Primary Key
    Me.ProspectusItem = Guid.Empty
    Me.StartDateOption = 0
    Me.HireAvailable = False
    Me.RequestCurrentLevel = False
    Me.Title = ""
    Me.DescriptionDetail = ""
    Me.PriceDetail = ""
    Me.VenueID = Guid.Empty
    Me.ContactName = ""
    Me.Town = ""
  End Sub

End Class
