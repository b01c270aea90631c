' Serializable room lookup row linking a room description to its venue through VenueId, alongside
' the overridden ID, all as data-contract members.
Option Explicit On
Option Strict On
Option Infer Off

<Serializable()>
<Runtime.Serialization.DataContract()>
Public Class dtoVenueRoomLookup
  Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase


  <Runtime.Serialization.DataMember()> _
  Public Overrides Property ID As Guid?

  <Runtime.Serialization.DataMember()> _
  Public Property VenueId As Guid

  <Runtime.Serialization.DataMember()> _
  <ComponentModel.DisplayName("Room Description")> _
  Public Property RoomDsc As String

End Class
