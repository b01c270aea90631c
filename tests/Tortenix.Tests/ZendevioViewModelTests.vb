Imports Tortenix.Xperios.Core
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Xunit

' 059's view models without a server: a room loaded into its view model and renamed there.
Public Class ZendevioViewModelTests

    <Fact>
    Public Sub RenamingARoomMarksItAndItsListModified()
        Dim Rooms As New RoomViewModelCollection
        Dim Model As New RoomModel With {.RoomName = "Music Room"}
        Model.AcceptAllChanges()
        Dim Room As New RoomViewModel(Rooms, True, Model)
        Assert.False(Room.Modified)

        Room.RoomName = "Drama Studio"

        Assert.Equal("Drama Studio", Model.RoomName)
        Assert.Equal(DataEnums.ObjectStateEnum.Modified, Model.ObjectState)
        Assert.True(Room.Modified)
        Assert.True(Rooms.Modified)
        ' The collection's default save picks the renamed room.
        Assert.True(Room.ItemModelBase.IsUpdateRequired(DataEnums.ObjectStateActionEnum.Default))
    End Sub

End Class
