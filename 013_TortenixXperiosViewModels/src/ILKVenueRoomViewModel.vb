' View-model contract over a settable LKVenueRoomModel, giving a room's venue and description.
Imports Tortenix.Xperios.Models
Public Interface ILKVenueRoomViewModel
    Inherits ILKBaseViewModel


    Property LKVenueRoomModel As LKVenueRoomModel

    ReadOnly Property VenueID As Guid
    ReadOnly Property RoomDsc As String

End Interface
