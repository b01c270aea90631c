Imports System.IO
Imports System.Net.Http
Imports System.Reflection
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.ViewModels
Imports Tortenix.Xperios.Core
Imports Xunit
Imports Zendevio.DataProxy
Imports Zendevio.Models

' V5 against the data server's stand-in (stubs/DataServer, started in process on a free 127.0.0.1
' port), wired as Startup.Main and V5's winSplash wire it, the WPF windows aside: the proxies'
' defaults and V5's settings (its DataServerAddress points them at the stand-in), the sign-in
' stand-in (stubs/SignIn), then the database manager and the console. Customers, the directory's
' user, the user and the rights are stored in the stand-in first, through V5's own proxies.
<Collection("LocalDatabase")>
Public Class V5DataServerTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-v5-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Server As StandInServer
    Private ReadOnly Platform As New TestPlatform
    Private ReadOnly ZendevioClient As New HttpClient
    Private ReadOnly ZendevioID As Guid = Guid.NewGuid
    Private ReadOnly WasDesignMode As Boolean = Bootstrapper.IsDesignMode
    Private ReadOnly RanBackgroundThreads As Boolean = Bootstrapper.RunBackgroundThreads
    Private ReadOnly HadInternet As Boolean = Tortenix.Core.BaseProxy.InternetConnection
    Private ReadOnly WasLive As Boolean = Tortenix.Core.BaseProxy.LiveConnection
    Private ReadOnly WasConsole As ConsoleViewModel = EnsembleViewModel.ConsoleViewModel
    Private ReadOnly WasDatabaseManager As DatabaseManagerViewModel = EnsembleViewModel.DatabaseManagerViewModel

    Public Sub New()
        Server = New StandInServer(Path.Combine(Folder, "server"))
        Platform.DataFolder = Path.Combine(Folder, "cache")
        Platform.Config = New TortenixConfigViewModel With {.DataServerAddress = Server.Address}

        ' As Startup.Main: the proxies' web defaults, a machine on a network, the bindings and V5's
        ' settings; the platform, the views and the sign-in stand in.
        DataProxy.TortenixBaseProxy.SetWebAccessDefaults(False)
        ZendevioBaseProxy.SetWebAccessDefaults(Function() Task.FromResult(ZendevioClient), False)
        Tortenix.Core.BaseProxy.InternetConnection = True
        Tortenix.Core.BaseProxy.LiveConnection = True
        ProxyHelper.CustomerAPIKey = ""   ' no customer is picked yet
        Bootstrapper.IsDesignMode = False
        Bootstrapper.RunBackgroundThreads = False
        Bootstrapper.Bind(Of Tortenix.Core.ICommandFactory, Tortenix.Core.WPF.GenericCommand)()
        Bootstrapper.Bind(Of IViewLoader)(CType(New TestViews().GetTransparentProxy(), IViewLoader))
        Bootstrapper.PlatformHelper = CType(Platform.GetTransparentProxy(), IPlatformHelper)
        Assembly.Load("Tortenix.V5").GetType("Tortenix.Startup", True).GetMethod("LoadSettings", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, {ZendevioClient})
        Bootstrapper.ZendevioAuthentication = New SignIn.ZendevioAuthentication With {
            .SignInUser = New SignIn.ZendevioClaim With {.ZendevioID = ZendevioID, .Email = "j.hart@riverside.example", .FirstName = "Jo", .Surname = "Hart"}}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EnsembleViewModel.DatabaseManagerViewModel?.CloseDatabase()
        LocalDatabase.CloseLocalDatabase()
        Server.Dispose()
        DataProxy.TortenixBaseProxy.DataServerAddress = ""
        ProxyHelper.CustomerAPIKey = ""
        DataProxy.TortenixBaseProxy.SetWebAccessDefaults(False)
        Tortenix.Core.BaseProxy.InternetConnection = HadInternet
        Tortenix.Core.BaseProxy.LiveConnection = WasLive
        EnsembleViewModel.ConsoleViewModel = WasConsole
        EnsembleViewModel.DatabaseManagerViewModel = WasDatabaseManager
        Bootstrapper.PlatformHelper = Nothing
        Bootstrapper.ZendevioAuthentication = Nothing
        Bootstrapper.IsDesignMode = WasDesignMode
        Bootstrapper.RunBackgroundThreads = RanBackgroundThreads
    End Sub

    ''' <summary>
    ''' The directory's user; and a customer in the master database with its contact and the user's
    ''' association, and in its own database the user (on its contact), its group's rights, the
    ''' configuration and a department.
    ''' </summary>
    Private Async Function StoreCustomerAsync(CustomerNo As Integer, Name As String, ParamArray Rights As String()) As Task(Of CustomerModel)
        Dim Customer As New CustomerModel With {.CustomerID = Guid.NewGuid, .CustomerNo = CustomerNo, .APIKey0 = Guid.NewGuid, .DatabaseMinorVersion = 12}
        Customer.ContactModel.ContactID = Customer.CustomerID
        Customer.ContactModel.ContactName = Name
        Assert.True((Await New ContactProxy().UpdateContactAsync(Customer.ContactModel, True)).Success)
        Assert.True((Await New CustomerProxy().UpdateCustomerAsync(Customer, True)).Success)
        Assert.True((Await New CustomerAssociationProxy().UpdateCustomerAssociationAsync(New CustomerAssociationModel With {.CustomerAssociation = Guid.NewGuid, .CustomerID = Customer.CustomerID, .ZendevioID = ZendevioID}, True)).Success)

        Dim Key = Customer.APIKey0.ToString.ToUpper
        Dim User As New UserModel With {.UserID = Guid.NewGuid, .LicenceAllocated = True}
        User.ContactModel.ContactID = User.UserID
        User.ContactModel.FirstName = "Jo"
        User.ContactModel.LastName = "Hart"
        User.ContactModel.ContactName = "Jo Hart"
        User.ContactModel.ZendevioContactID = ZendevioID
        Assert.True((Await New ContactProxy(Key).UpdateContactAsync(User.ContactModel)).Success)
        Assert.True((Await New UserProxy(Key).UpdateUserAsync(User)).Success)
        Dim Group = Guid.NewGuid
        Assert.True((Await New Tortenix.Xperios.DataProxy.UserRightProxy(Key).UpdateUserRightModelAsync(New Tortenix.Xperios.Models.UserRightModel With {.UserID = User.UserID, .UserGroup = Group})).Success)
        For Each FunctionKey In Rights
            Assert.True((Await New UserGroupRightProxy(Key).UpdateUserGroupRightAsync(New UserGroupRightModel With {.UserGroupRight = Guid.NewGuid, .UserGroup = Group, .FunctionKey = FunctionKey, .ReadAccess = True, .WriteAccess = True})).Success)
        Next
        Assert.True((Await New ConfigurationProxy(Key).UpdateConfigurationAsync(New ConfigurationModel With {.BusinessName = Name & " Ltd", .UseDepartment = True})).Success)
        Assert.True((Await New DepartmentProxy(Key).UpdateDepartmentAsync(New DepartmentModel With {.DepartmentDsc = "Strings"})).Success)
        Return Customer
    End Function

    ''' <summary>
    ''' The directory's user and two customers stored; then V5 starts as winSplash starts it: the
    ''' database manager signs in and lists the databases, the chosen one opens, the console starts
    ''' and, the database being new, its menu waits for the first sync, run here as the console's
    ''' thread runs it, whose loop then stops. Stored runs on the server's data before the start.
    ''' </summary>
    Private Async Function FirstStartAsync(Optional Stored As Action = Nothing) As Task(Of DatabaseManagerViewModel)
        Dim Directory = Await New ZendevioADProxy().CreateUserAsync(New ZendevioContactModel With {.ZendevioID = ZendevioID, .GivenName = "Jo", .Surname = "Hart"})
        Assert.True(Directory.Success, Directory.ErrorContext?.Message)
        Await StoreCustomerAsync(300201, "Riverside Music Service", "Contact")
        Await StoreCustomerAsync(300202, "Hillside Music Hub", "Contact", "Department")
        Stored?.Invoke()

        Dim Manager As New DatabaseManagerViewModel
        EnsembleViewModel.DatabaseManagerViewModel = Manager
        EnsembleViewModel.ConsoleViewModel = New ConsoleViewModel
        Dim Console = EnsembleViewModel.ConsoleViewModel

        Dim Listed = Await Manager.InitialiseDatabaseManagerViewModel()
        Assert.True(Listed.Success, Listed.ErrorContext?.Message)
        Assert.Equal({"Riverside Music Service (300201)", "Hillside Music Hub (300202)"}, Manager.DatabaseConnections.Select(Function(x) x.ConnectionName).ToArray())
        Manager.SelectedDataConnection = Manager.DatabaseConnections(1)
        Dim Opened = Await Manager.ValidateDataConnection()
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)
        Dim Started = Await Console.InitialiseConsoleViewModel()
        Assert.True(Started.Success, Started.ErrorContext?.Message)

        Dim Built As New TaskCompletionSource(Of Boolean)
        AddHandler Console.PropertyChanged, Sub(Sender, e) If e.PropertyName = "HamburgerMenuItems" Then Built.TrySetResult(True)
        Dim Syncing = Manager.ManageDatabaseSyncAsync()
        Dim Finished = Await Task.WhenAny(Built.Task, Syncing, Task.Delay(TimeSpan.FromSeconds(90)))
        Assert.True(Finished Is Built.Task, "The menu was not built: " & Console.CurrentProcess & " | " & String.Join("; ", Platform.Errors.Concat(Console.ListNotifications.Select(Function(n) n.NotificationDsc))))
        ' The sync's first pass ends and its loop stops before the user works, as the local
        ' database's one connection is not shared across threads.
        Manager.AbortWorkerProcesses = True
        Await Syncing
        Return Manager
    End Function

    Private Async Function WaitUntilAsync(Condition As Func(Of Boolean), What As String) As Task
        Dim Until = Date.Now.AddSeconds(30)
        While Not Condition()
            If Date.Now > Until Then Assert.Fail("Waited in vain for " & What & ": " & String.Join("; ", Platform.Errors))
            Await Task.Delay(50)
        End While
    End Function

    <Fact>
    Public Async Function FirstStartShowsThePickedDatabasesMenuByTheUsersRightsAndASecondStartListsItLocally() As Task
        Dim Manager = Await FirstStartAsync()
        Dim Console = EnsembleViewModel.ConsoleViewModel

        ' The user's group may open contacts and departments, which stand under these headings.
        Assert.Equal({"Contacts", "Setup"}, Console.HamburgerMenuItems.Select(Function(x) x.ToolBarItemKey).ToArray())
        Assert.Equal({"Contacts", "Setup"}, Console.HamburgerMenuItems.Select(Function(x) x.ToolBarDsc).ToArray())
        Assert.Empty(Platform.Errors)

        ' The next start finds the synced database on this machine, under its business name.
        Assert.True(Manager.CloseDatabase())
        Manager = New DatabaseManagerViewModel
        EnsembleViewModel.DatabaseManagerViewModel = Manager
        EnsembleViewModel.ConsoleViewModel = New ConsoleViewModel
        Dim Listed = Await Manager.InitialiseDatabaseManagerViewModel()
        Assert.True(Listed.Success, Listed.ErrorContext?.Message)
        Assert.Equal({"Hillside Music Hub Ltd (300202)", "Riverside Music Service (300201)"}, Manager.DatabaseConnections.Select(Function(x) x.ConnectionName).ToArray())
        Assert.Equal(300202, Manager.SelectedDataConnection.CustomerNo)
        Assert.Empty(Platform.Errors)
    End Function

    <Fact>
    Public Async Function DepartmentOpenedFromTheConsolesMenuIsSavedWithTheToolbar() As Task
        Await FirstStartAsync()
        Dim Console = EnsembleViewModel.ConsoleViewModel
        Dim MenuButton = Console.MenuBarButtonCommand

        MenuButton.Execute("Setup")
        Dim Settings = Assert.Single(Console.CurrentMenuSubItems)
        Assert.Equal("Department", Assert.Single(Settings.ChildToolBarItems).ToolBarItemKey)
        MenuButton.Execute("Department")
        Await WaitUntilAsync(Function() Console.DisplayMode = ConsoleViewModel.DisplayModeEnum.RecordCardDataDisplay, "the department list")
        Dim Container = Console.CollectionDisplayContainerViewModel
        Dim List = CType(Container.LKViewModelCollection, LKDepartmentViewModelCollection)
        Dim Row = Assert.Single(List.vmLK)
        Assert.Equal("Strings", Row.DepartmentDsc)

        List.CurrentLKModel = Row
        ' The card shows the list row's description before its own record has loaded (in the background).
        Await WaitUntilAsync(Function() TryCast(Container.RecordCardViewModel, DepartmentViewModel)?.ItemModel?.DepartmentDsc = "Strings", "the department card")
        Dim Card = CType(Container.RecordCardViewModel, DepartmentViewModel)
        Card.DepartmentDsc = "Strings and Brass"
        Card.MenuBarButtonCommand.Execute("SaveRecord")
        Await WaitUntilAsync(Function() Not Card.Modified AndAlso Not Card.ExecutingCommand, "the save")

        Dim Read = Await New DepartmentProxy(EnsembleViewModel.CurrentCustomer.APIKey0.ToString.ToUpper).GetDepartmentAsync(Row.ID)
        Assert.True(Read.Success, Read.ErrorContext?.Message)
        Assert.Equal("Strings and Brass", Read.Model.DepartmentDsc)
        Assert.Empty(Platform.Errors)
    End Function

    ''' <summary>
    ''' A table larger than one batch (2000 rows) is read from offsets 0 and 2000, and every row
    ''' reaches the local database.
    ''' </summary>
    <Fact>
    Public Async Function FirstSyncKeepsEveryRowOfATableLargerThanOneBatch() As Task
        Await FirstStartAsync(
            Sub()
                ' 2000 copies of the customer's one department on the server, under keys of their own.
                Using Db As New Microsoft.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(Folder, "server", "Customer300202.db"))
                    Db.Open()
                    Dim Columns As New List(Of String)
                    Using Cmd As New Microsoft.Data.Sqlite.SqliteCommand("PRAGMA table_info(tblDepartment)", Db), Reader = Cmd.ExecuteReader()
                        While Reader.Read()
                            Columns.Add("[" & Reader.GetString(1) & "]")
                        End While
                    End Using
                    Dim Values = Columns.Select(Function(c) If(c = "[Department]", "printf('%08x-0000-4000-8000-000000000000', n.i)", c))
                    Using Cmd As New Microsoft.Data.Sqlite.SqliteCommand($"with recursive n(i) as (select 1 union all select i + 1 from n where i < 2000) insert into tblDepartment ({String.Join(", ", Columns)}) select {String.Join(", ", Values)} from tblDepartment, n", Db)
                        Assert.Equal(2000, Cmd.ExecuteNonQuery())
                    End Using
                End Using
            End Sub)
        Using Cmd As New Microsoft.Data.Sqlite.SqliteCommand("select count(*) from tblDepartment", LocalDatabase.LocalDatabaseConnection)
            Assert.Equal(2001L, CLng(Cmd.ExecuteScalar()))
        End Using
        Assert.Empty(Platform.Errors)
    End Function

    ''' <summary>
    ''' The platform's calls (026's WPF PlatformHelper in the program): V5's settings, the
    ''' application data folder, UI calls run at once and error messages kept; any other call throws
    ''' NotSupportedException.
    ''' </summary>
    Private Class TestPlatform
        Inherits RealProxy

        Public DataFolder As String
        Public Config As TortenixConfigViewModel
        Public ReadOnly Errors As New List(Of String)

        Public Sub New()
            MyBase.New(GetType(IPlatformHelper))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Dim Result As Object = Nothing
            Select Case Method.MethodName
                Case "LoadConfig"
                    Assert.Equal("Ensemble", Method.Args(0))
                Case "get_TortenixConfigViewModel"
                    Result = Config
                Case NameOf(IPlatformHelper.ApplicationDataFolder)
                    Result = DataFolder
                Case NameOf(IPlatformHelper.InvokeUI)
                    CType(Method.Args(0), Action).Invoke()
                Case NameOf(IPlatformHelper.DisplayErrorMessage)
                    Errors.Add(Method.Args(0) & ": " & If(TryCast(Method.Args(1), IErrorContext)?.Message, If(TryCast(Method.Args(1), Exception)?.Message, Method.Args(1))))
                Case NameOf(IPlatformHelper.DisplayMessage)
                Case Else
                    Return New ReturnMessage(New NotSupportedException(Method.MethodName), Method)
            End Select
            Return New ReturnMessage(Result, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

    ''' <summary>
    ''' V5's ViewLoader (050) makes WPF views; these stand in for the record card's and its list's,
    ''' and the loader's other calls do nothing.
    ''' </summary>
    Private Class TestViews
        Inherits RealProxy

        Public Sub New()
            MyBase.New(GetType(IViewLoader))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Dim Result As Object = If(Method.MethodName.StartsWith("GetMenuItem"), New View, Nothing)
            Return New ReturnMessage(Result, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

    Public Class View
        Implements IDisplayPanelChild
        Public Property DataContext As Object
        Public Sub SetDataContext(ViewModel As Object) Implements IDisplayPanelChild.SetDataContext
            DataContext = ViewModel
        End Sub
    End Class

End Class
