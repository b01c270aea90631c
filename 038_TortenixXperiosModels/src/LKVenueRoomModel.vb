' Holds one room row tied to a venue by VenueID and exposes it through ILKRowBaseModel, with ID
' read from VenueRoom rather than VenueID.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKVenueRoomModel
  Inherits BaseModel

  Implements ILKRowBaseModel


  <DataMember()> Public Property VenueRoom As Guid

  <DataMember()> Public Property VenueID As Guid

  <DataMember()> Public Property RoomDsc As String


  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return VenueRoom
    End Get
  End Property

End Class
