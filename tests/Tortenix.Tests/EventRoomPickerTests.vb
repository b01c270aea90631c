Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Bootstrapper = Tortenix.Core.ViewModels.Bootstrapper
Imports Xunit

' An event's room picker (EventViewModel.17 GetAvailableLK, its room branch) offers the unarchived
' rooms of the event's own venue only; ticking the room box takes the first of them.
<Collection("LocalDatabase")>
Public Class EventRoomPickerTests

    <Fact>
    Public Sub AnEventsRoomPickerOffersTheUnarchivedRoomsOfItsVenue()
        Dim IsDesignMode = Bootstrapper.IsDesignMode
        Bootstrapper.IsDesignMode = False
        Try
            Dim Venue = Guid.NewGuid
            Dim Hall As New LKVenueRoomModel With {.VenueRoom = Guid.NewGuid, .VenueID = Venue, .RoomDsc = "Hall"}
            Dim Closed As New LKVenueRoomModel With {.VenueRoom = Guid.NewGuid, .VenueID = Venue, .RoomDsc = "Old hall", .Archive = True}
            Dim Elsewhere As New LKVenueRoomModel With {.VenueRoom = Guid.NewGuid, .VenueID = Guid.NewGuid, .RoomDsc = "Studio"}
            Dim Card As New EventViewModel
            Card.ItemModel = New EventModel With {.CentreID = Venue}
            Card.VenueRoomLK = {Hall, Closed, Elsewhere}.Select(Function(x) New LKVenueRoomViewModel With {.LKVenueRoomModel = x}).ToList()

            Dim Offered = Card.GetAvailableLK(Of LKVenueRoomViewModel)().Select(Function(x) x.ID).ToArray()

            Assert.Equal({Hall.VenueRoom}, Offered)
        Finally
            Bootstrapper.IsDesignMode = IsDesignMode
        End Try
    End Sub

    <Fact>
    Public Sub TickingAnEventsRoomBoxTakesTheFirstRoomItsPickerOffers()
        Dim IsDesignMode = Bootstrapper.IsDesignMode
        Bootstrapper.IsDesignMode = False
        Try
            Dim Venue = Guid.NewGuid
            Dim Elsewhere As New LKVenueRoomModel With {.VenueRoom = Guid.NewGuid, .VenueID = Guid.NewGuid, .RoomDsc = "Studio"}
            Dim Hall As New LKVenueRoomModel With {.VenueRoom = Guid.NewGuid, .VenueID = Venue, .RoomDsc = "Hall"}
            Dim Card As New EventViewModel
            Card.ItemModel = New EventModel With {.CentreID = Venue}
            Card.VenueRoomLK = {Elsewhere, Hall}.Select(Function(x) New LKVenueRoomViewModel With {.LKVenueRoomModel = x}).ToList()

            Card.VenueRoom_IsChecked = True

            Assert.Equal(New Guid?(Hall.VenueRoom), Card.VenueRoom)
            Assert.True(Card.VenueRoom_IsChecked)
        Finally
            Bootstrapper.IsDesignMode = IsDesignMode
        End Try
    End Sub

End Class
