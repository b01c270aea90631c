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
    Inherits XperiosStandInTests
    Implements IDisposable

    Private ReadOnly ZendevioID As Guid = Guid.NewGuid
    Private ReadOnly UIThreadContext As Threading.SynchronizationContext = Bootstrapper.UIThread_Context
    Private ReadOnly Answers As New FolderPlatform

    Public Sub New()
        MyBase.New("pupil", 800000)
        Answers.DataFolder = Path.Combine(Folder, "cache")
        Directory.CreateDirectory(Answers.DataFolder)
        Bootstrapper.PlatformHelper = CType(Answers.GetTransparentProxy(), IPlatformHelper)
        Bootstrapper.Bind(Of Tortenix.Core.ICommandFactory)(New TestCommands)
        Bootstrapper.Bind(Of Tortenix.Xperios.Core.ICommandFactory)(New TestCommands)
        Bootstrapper.Bind(Of IViewLoader)(CType(New MenuItemViews().GetTransparentProxy(), IViewLoader))
        Bootstrapper.ZendevioAuthentication = New SignIn.ZendevioAuthentication With {
            .SignInUser = New SignIn.ZendevioClaim With {.ZendevioID = ZendevioID, .Email = "j.hale@birch.example", .FirstName = "Jo", .Surname = "Hale", .ZendevioRole = "User"}}
        XperiosViewModel.CurrentCustomerModel = Nothing
        XperiosViewModel.CurrentUserModel = Nothing
        XperiosViewModel.CurrentConfiguration = Nothing
        XperiosViewModel.WebView2Version = "130.0.0.0"
        ' The UI thread's context (WPF's dispatcher in the program), which the list's typed filter posts to.
        Bootstrapper.UIThread_Context = New Threading.SynchronizationContext
    End Sub

    Public Shadows Sub Dispose() Implements IDisposable.Dispose
        Bootstrapper.ZendevioAuthentication = Nothing
        Bootstrapper.UIThread_Context = UIThreadContext
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' The customer with the signed-in user's association, the user with read and write on the
    ''' contact card, its configuration and two genders; then winSplash's start with the one database
    ''' (the pick, the console, the first sync that builds the menu), the sync loop stopped after it.
    ''' </summary>
    Private Async Function StartConsoleAsync() As Task(Of ConsoleViewModel)
        Dim Stored As New CustomerModel With {.CustomerNo = 800101, .APIKey0 = Guid.NewGuid, .DatabaseMinorVersion = 12, .Status = CustomerModel.StatusEnum.Configured}
        Stored.ContactModel.ContactID = Stored.CustomerID
        Stored.ContactModel.ContactName = "Birch Music Service"
        Using Proxy As New ContactProxy(True)
            Assert.True((Await Proxy.UpdateContactModelAsync(Stored.ContactModel)).Success)
        End Using
        Using Proxy As New CustomerProxy(True)
            Assert.True((Await Proxy.UpdateCustomerModelAsync(Stored)).Success)
        End Using
        Using Proxy As New CustomerAssociationProxy(True)
            Assert.True((Await Proxy.UpdateCustomerAssociationModelAsync(New CustomerAssociationModel With {.CustomerID = Stored.CustomerID, .ZendevioID = ZendevioID})).Success)
        End Using
        Dim Key = Stored.APIKey0.ToString.ToUpper
        Dim User As New UserModel With {.LicenceAllocated = True, .Theme = "Blue"}
        User.ContactModel.ContactName = "Jo Hale"
        User.ContactModel.ZendevioContactID = ZendevioID
        Using Proxy As New ContactProxy(Key)
            Assert.True((Await Proxy.UpdateContactModelAsync(User.ContactModel)).Success)
        End Using
        Using Proxy As New UserProxy(Key)
            Assert.True((Await Proxy.UpdateUserModelAsync(User)).Success)
        End Using
        Using Proxy As New ConfigurationProxy(Key)
            Assert.True((Await Proxy.UpdateConfigurationModelAsync(New ConfigurationModel With {.BusinessName = "Birch Music Service"})).Success)
        End Using
        Dim Group = Guid.NewGuid
        Using Proxy As New UserRightProxy(Key)
            Assert.True((Await Proxy.UpdateUserRightModelAsync(New UserRightModel With {.UserID = User.UserID, .UserGroup = Group})).Success)
        End Using
        Using Proxy As New UserGroupRightProxy(Key)
            Assert.True((Await Proxy.UpdateUserGroupRightModelAsync(New UserGroupRightModel With {.UserGroup = Group, .FunctionKey = "Contact", .ReadAccess = True, .WriteAccess = True})).Success)
        End Using
        Using Proxy As New GenderProxy(Key)
            Assert.True((Await Proxy.UpdateGenderModelListAsync(New List(Of GenderModel) From {New GenderModel With {.GenderDsc = "Female"}, New GenderModel With {.GenderDsc = "Male"}})).Success)
        End Using

        Dim Manager = XperiosViewModel.DatabaseManagerViewModel
        Dim Console = CType(XperiosViewModel.ConsoleViewModel, ConsoleViewModel)
        Assert.True((Await Manager.InitialiseDatabaseManagerViewModelAsync()).Success)
        Assert.True((Await Manager.ValidateDataConnectionAsync()).Success)
        Assert.True((Await Console.InitialiseConsoleViewModelAsync()).Success)
        Dim Built As New TaskCompletionSource(Of Boolean)
        AddHandler Console.PropertyChanged, Sub(Sender, e) If e.PropertyName = NameOf(Console.HamburgerMenuItems) Then Built.TrySetResult(True)
        LocalDatabase.CancellationTokenSource = New Threading.CancellationTokenSource
        Dim Syncing = Manager.ManageDatabaseSyncAsync(Sub(TableName, TableProgress, SyncProgress, Complete)
                                                      End Sub)
        Assert.Same(Built.Task, Await Task.WhenAny(Built.Task, Syncing, Task.Delay(TimeSpan.FromSeconds(90))))
        LocalDatabase.CancellationTokenSource.Cancel()
        Manager.AbortWorkerProcesses = True
        Await Task.WhenAny(Syncing)
        ' A customer's database holds every table, empty ones too, and the first sync makes each in the
        ' cache from the server's full list; the stand-in makes a table only once it is used, so the
        ' cache's tables are made here as that sync makes them (DatabaseManagerViewModel.ValidateTable).
        For Each Proxy In GetType(ContactProxy).Assembly.GetTypes().Where(Function(t) t.GetMethod("ValidateLocalTable", Type.EmptyTypes) IsNot Nothing AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing)
            Dim Made = CType(Proxy.GetMethod("ValidateLocalTable", Type.EmptyTypes).Invoke(Activator.CreateInstance(Proxy), Nothing), ServerReplyContext)
            Assert.True(Made.Success, Proxy.Name & ": " & Made.ErrorContext?.Message)
        Next
        Return Console
    End Function

    Private Shared Async Function UntilAsync(Condition As Func(Of Boolean), What As String) As Task
        Dim Deadline = Date.Now.AddSeconds(30)
        Do Until Condition()
            Assert.True(Date.Now < Deadline, What)
            Await Task.Delay(50)
        Loop
    End Function

    ''' <summary>Presses a toolbar button of the card and waits until its command has run.</summary>
    Private Shared Async Function ToolbarAsync(Card As IRecordCardBaseViewModel, Key As String) As Task
        CType(Card.MenuBarButtonCommand, Action(Of Object))(Key)
        Await UntilAsync(Function() Not CType(Card, BaseViewModel).ExecutingCommand, Key & " did not finish")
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
        Card.SelectedTabIndex = 7
        Await Card.TabIndexChangedAsync(7)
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

    ''' <summary>The platform stand-in that also names the data folder.</summary>
    Private Class FolderPlatform
        Inherits TestPlatform

        Public DataFolder As String

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            If Method.MethodName = NameOf(IPlatformHelper.ApplicationDataFolder) Then Return New ReturnMessage(DataFolder, Nothing, 0, Method.LogicalCallContext, Method)
            Return MyBase.Invoke(Message)
        End Function
    End Class

End Class
