Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.ViewModels
Imports Xunit

' V5's event card: a delegate added on a saved event and saved with the card, on the data server's
' stand-in, V5 started as V5JobsTests starts it.
<Collection("LocalDatabase")>
Public Class V5EventDelegateTests
    Implements IDisposable

    Private ReadOnly V5 As New V5JobsTests

    Public Sub Dispose() Implements IDisposable.Dispose
        V5.Dispose()
    End Sub

    <Fact>
    Public Async Function DelegateIsStoredWithItsValues() As Task
        Dim Console = Await V5.StartAsync("Event")
        Dim Pupil As New PupilModel
        Pupil.ContactModel.ContactID = Pupil.PupilID
        Pupil.ContactModel.FirstName = "Sam"
        Pupil.ContactModel.LastName = "Reed"
        V5JobsTests.Stored(Await New ContactProxy(V5.Key).UpdateContactAsync(Pupil.ContactModel))
        V5JobsTests.Stored(Await New PupilProxy(V5.Key).UpdatePupilAsync(Pupil))
        Await V5.OpenAsync(Console, "Events", "Event")
        ' A save refreshes the events list, so the list is read first, as the console shows it.
        Await V5.WaitUntilAsync(Function() TryCast(Console.CollectionDisplayContainerViewModel.LKViewModelCollection, LKEventViewModelCollection)?.vmLK IsNot Nothing, "the events list read")
        Dim Card = CType(Console.CollectionDisplayContainerViewModel.RecordCardViewModel, EventViewModel)
        Card.MenuBarButtonCommand.Execute("AddRecord")
        ' Each step waits for the card's command to end too: Add clears Modified after the new event shows its service type, and Save goes on after it clears Modified.
        Await V5.WaitUntilAsync(Function() Not Card.ExecutingCommand AndAlso Card.ItemModel IsNot Nothing AndAlso Card.ItemModel.IsAdded AndAlso Card.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Events, "the new event")
        Card.EventDsc = "Summer Concert"
        Card.MenuBarButtonCommand.Execute("SaveRecord")
        Await V5.WaitUntilAsync(Function() Not Card.Modified AndAlso Not Card.ExecutingCommand, "the event saved")

        ' The delegate as the card sets it: the event, the pupil who books and pays, the event's VAT code.
        Dim Added = Card.EventDelegateViewModelCollection.Add(New Tortenix.Xperios.Models.EventDelegateModel With {
            .EventID = Card.ItemModel.EventID, .PupilID = Pupil.PupilID, .Debtor = Pupil.PupilID, .Booker = Pupil.PupilID,
            .Status = Tortenix.Xperios.Models.PupilActivityModel.PupilActivityStatusEnum.Active, .StartDate = New Date(2026, 7, 4), .ApplicationRef = "EV-0042",
            .LeadDelegateQty = 1, .DelegateQty = 3, .VATCode = Card.ItemModel.VATCode})
        ' The card saves its delegates with a change of the event (an unchanged event saves nothing).
        Card.EventDsc = "Summer Concert, Evening"
        Card.MenuBarButtonCommand.Execute("SaveRecord")
        Await V5.WaitUntilAsync(Function() Not Card.Modified AndAlso Not Card.ExecutingCommand, "the delegate saved")
        Assert.Empty(V5.Platform.Errors)

        Dim Read = Await New EventDelegateProxy(V5.Key).GetEventDelegateAsync(Added.EventDelegate)
        Assert.True(Read.Success, Read.ErrorContext?.Message)
        Dim Stored = Read.Model
        Assert.NotNull(Stored)
        Assert.Equal(Card.ItemModel.EventID, Stored.EventID)
        Assert.Equal(Pupil.PupilID, Stored.PupilID)
        Assert.Equal(Pupil.PupilID, Stored.Debtor)
        Assert.Equal(Pupil.PupilID, Stored.Booker)
        Assert.Equal("A", Stored.Status)
        Assert.Equal(New Date(2026, 7, 4), Stored.StartDate.Value)
        Assert.Equal("EV-0042", Stored.ApplicationRef)
        Assert.Equal(1, Stored.LeadDelegateQty)
        Assert.Equal(3, Stored.DelegateQty)
        Assert.Equal(Card.ItemModel.VATCode, Stored.VATCode)
        Assert.NotEqual(Guid.Empty, Stored.VATCode)
    End Function

End Class
