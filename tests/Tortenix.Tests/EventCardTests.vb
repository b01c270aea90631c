Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' An event's record card (EventViewModel) against the data server's stand-in and the local store.
<Collection("LocalDatabase")>
Public Class EventCardTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("eventcard", 720000)
    End Sub

    ''' <summary>
    ''' An event deleted on its card while the console's event list has not loaded its entries yet:
    ''' the delete reaches the server and the local store.
    ''' </summary>
    <Fact>
    Public Async Function EventDeletedOnItsCardLeavesTheLocalStoreWhileTheEventListIsNotLoaded() As Task
        Await PickDatabaseAsync()
        Dim Stored As New EventModel With {.EventDsc = "Summer concert", .StartDate = New Date(2026, 7, 1), .EndDate = New Date(2026, 7, 1)}
        Using Proxy As New EventProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
            Assert.True((Await Proxy.UpdateEventToSyncAsync(True, Stored)).Success)
            Assert.True((Await Proxy.UpdateEventModelAsync(Stored)).Success)
        End Using
        XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel = New DisplayContainerViewModel With {.LKViewModelCollection = New LKEventViewModelCollection}
        Dim Card As New EventViewModel
        Card.RecordCardViewModelCreate(New LKEventViewModel With {.LKEventModel = New LKEventModel With {.EventID = Stored.EventID, .EventDsc = Stored.EventDsc}},
                                       New Tortenix.Core.ViewModels.MenuItem With {.ItemKey = "Event", .ItemClass = "Event", .ItemType = Tortenix.Core.ViewModels.MenuCommandType.RecordCard})
        Assert.True((Await Card.LoadSelectedRecordCardAsync()).Success)

        Dim Deleted = Await Card.DeleteAsync("Summer concert", False)

        Assert.True(Deleted.Success, Deleted.ErrorContext?.Message)
        Using Conn As New Tortenix.Xperios.Shared.DataProxy.DatabaseConnection
            Using Read As New Microsoft.Data.Sqlite.SqliteCommand("select count(*) from tblEvent where EventID = @EventID", Conn.Connection)
                Read.Parameters.AddWithValue("@EventID", Stored.EventID.ToString)
                Assert.Equal(0L, CLng(Read.ExecuteScalar()))
            End Using
        End Using
    End Function

End Class
