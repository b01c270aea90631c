' Read-only view of one room: its description and the non-nullable key of its venue.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKVenueRoomViewModel "

Public Interface ILKVenueRoomViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKVenueRoomModel As LKVenueRoomModel

    Overloads ReadOnly Property VenueID As System.Guid
    Overloads ReadOnly Property RoomDsc As String

#End Region


End Interface

#End Region
