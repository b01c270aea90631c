Imports System.IO
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Bootstrapper = Tortenix.Core.ViewModels.Bootstrapper
Imports LocalDatabase = Tortenix.Xperios.Shared.DataProxy.LocalDatabase
Imports Xunit

''' <summary>
''' A pupil's record card as a new user keeps it: the console started against the data server's
''' stand-in (stubs/DataServer), Contacts > Contact opened, a new contact added through the card's
''' toolbar and made a pupil (PupilViewModel, the card's pupil tab), saved, and opened again from the
''' list. The views are stand-ins that take their data context (WPF does not run here).
''' </summary>
<Collection("LocalDatabase")>
Public Class PupilCardTests
    Inherits XperiosConsoleStandInTests

    Public Sub New()
        MyBase.New("pupil", 800000, "j.hale@birch.example", "Jo", "Hale")
    End Sub

    ''' <summary>
    ''' The console started with the user's read and write on the contact card, the configuration and
    ''' two genders, and the cache's every table made.
    ''' </summary>
    Private Overloads Function StartConsoleAsync() As Task(Of ConsoleViewModel)
        Return StartConsoleAsync(New ConfigurationModel With {.BusinessName = "Birch Music Service"},
            Async Function(Key)
                Using Proxy As New GenderProxy(Key)
                    Assert.True((Await Proxy.UpdateGenderModelListAsync(New List(Of GenderModel) From {New GenderModel With {.GenderDsc = "Female"}, New GenderModel With {.GenderDsc = "Male"}})).Success)
                End Using
            End Function, True, "Contact")
    End Function

    ''' <summary>
    ''' Contacts, then its Contact entry: the list stays empty until a name is typed, and its card
    ''' offers Add. A contact is added there, named, made a pupil (the card's MakePupil) and given a
    ''' date of birth and a gender from the pupil's list.
    ''' </summary>
    Private Async Function AddPupilAsync(Console As ConsoleViewModel, FirstName As String, LastName As String) As Task(Of ContactViewModel)
        CType(Console.MenuBarButtonCommand, Action(Of Object))("Contacts")
        CType(Console.MenuBarButtonCommand, Action(Of Object))("Contact")
        Await UntilAsync(Function() Console.DisplayMode = ConsoleViewDisplayModeEnum.RecordCardDataDisplay, "The contact list did not open: " & String.Join("; ", Answers.Errors))
        Dim Card = CType(Console.DisplayContainerViewModel.RecordCardViewModel, ContactViewModel)
        Await ToolbarAsync(Card, "AddRecord")
        Card.FirstName = FirstName
        Card.LastName = LastName
        Await ToolbarAsync(Card, "MakePupil")
        Card.PupilViewModel.DOB = New Date(2015, 3, 14)
        Card.PupilViewModel.Gender_GenderLK = Card.PupilViewModel.AvailableGenderLK.Single(Function(x) x.GenderDsc = "Female")
        Return Card
    End Function

    <Fact>
    Public Async Function NewPupilSavedFromItsCardReadsBackWhenChosenFromTheList() As Task
        Dim Console = Await StartConsoleAsync()
        Dim Added = Await AddPupilAsync(Console, "Isla", "Moss")
        Await ToolbarAsync(Added, "SaveRecord")
        Assert.Empty(Answers.Errors)

        ' The name typed in the list and the pupil's row chosen: a new card reads the contact, and its
        ' pupil tab the pupil's record.
        Dim List = CType(Console.DisplayContainerViewModel.LKViewModelCollection, LKContactViewModelCollection)
        List.LKFilterText = "Moss"
        Await UntilAsync(Function() If(List.VMFilteredLK, {}).Any(Function(x) x.DisplayName = "Isla Moss"), "The pupil is not listed: " & String.Join("; ", Answers.Errors))
        Await List.SetCurrentLKViewModelAsync(List.VMFilteredLK.Single(Function(x) x.DisplayName = "Isla Moss"))
        ' The card is shown (its view takes it) once it has loaded.
        Await UntilAsync(Function() TryCast(CType(Console.DisplayContainerViewModel.MainDisplayPanel.View, XperiosConsoleTests.TestView).DataContext, ContactViewModel) IsNot Added, "The pupil's card did not load")
        Dim Card = CType(Console.DisplayContainerViewModel.RecordCardViewModel, ContactViewModel)
        Assert.Equal(Added.ContactID, Card.ContactID)
        Card.SelectedTabIndex = ContactViewModel.TabIndexEnum.Pupil
        Await Card.TabIndexChangedAsync(ContactViewModel.TabIndexEnum.Pupil)
        Assert.Equal(New Date?(New Date(2015, 3, 14)), Card.PupilViewModel.DOB)
        Assert.Equal("Female", Card.PupilViewModel.Gender_GenderDsc)
        Assert.Empty(Answers.Errors)
    End Function

    <Fact>
    Public Async Function PupilWithNoLastNameIsRefusedAtSave() As Task
        Dim Console = Await StartConsoleAsync()
        Dim Card = Await AddPupilAsync(Console, "Isla", "")

        Await ToolbarAsync(Card, "SaveRecord")

        Assert.Equal({"Validate Contact: A Contact must have a name"}, Answers.Errors)
        Assert.True(Card.Modified)
        Using Proxy As New PupilProxy
            Assert.Empty((Await Proxy.GetPupilModelListAsync()).ModelList)
        End Using
    End Function

End Class
