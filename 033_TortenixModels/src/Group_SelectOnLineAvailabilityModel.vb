' Describes one group shown for online availability, with its descriptions, contact name, age
' range and optional level and section keys, on top of ListBaseModel.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class Group_SelectOnLineAvailabilityModel
  Inherits ListBaseModel

  <DataMember()> _
  Public Property GroupID As Guid

  <DataMember()> _
  Public Property GroupDsc As String

  <DataMember()> _
  Public Property ContactName As String

  <DataMember()> _
  Public Property FullDsc As String

  <DataMember()> _
  Public Property AgeFrom As Byte

  <DataMember()> _
  Public Property AgeTo As Byte

  <DataMember()> _
  Public Property ActivityLevel As Guid?

  <DataMember()> _
  Public Property ActivitySection As Guid?

  Public Sub New()
    Me.GroupID = Guid.NewGuid() 'Primary Key
    Me.GroupDsc = ""
    Me.ContactName = ""
    Me.FullDsc = ""
    ' The ages are Byte, so each holds 0 to 255; both start at 0.
    Me.AgeFrom = 0
    Me.AgeTo = 0
    Me.ActivityLevel = Nothing
    Me.ActivitySection = Nothing
  End Sub

End Class
