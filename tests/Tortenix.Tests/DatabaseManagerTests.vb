Imports System.IO
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' Picking a database as the program does at its start (winSplash): 013's DatabaseManagerViewModel
' signs in (through the sign-in stand-in, stubs/SignIn), lists the databases the user is associated
' with, and opens the chosen one: the customer and user look-ups go through 039's proxies to the
' data server's stand-in (stubs/DataServer, started in process on a free 127.0.0.1 port), the local
' cache through 054's LocalDatabase. Customers, users and licences are rows stored in the stand-in
' first. Then ConsoleViewModel.InitialiseConsoleViewModelAsync starts the console as winSplash
' does with one database. The program's view models and proxies keep shared state, hence the
' collection.
<Collection("LocalDatabase")>
Public Class DatabaseManagerTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-dbmanager-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Server As StandInServer
    Private ReadOnly Platform As New TestPlatform
    Private ReadOnly ZendevioID As Guid = Guid.NewGuid
    Private ReadOnly Manager As DatabaseManagerViewModel
    Private ReadOnly WasDesignMode As Boolean = Bootstrapper.IsDesignMode
    Private ReadOnly RanBackgroundThreads As Boolean = Bootstrapper.RunBackgroundThreads

    Public Sub New()
        Server = New StandInServer(Path.Combine(Folder, "server"))

        ' As winSplash and App_Startup set them up, with the sign-in and the platform standing in.
        Bootstrapper.IsDesignMode = False
        Bootstrapper.RunBackgroundThreads = False
        Bootstrapper.Bind(Of Tortenix.Xperios.DataProxy.IErrorLogProxy, ErrorLogProxy)()
        ProxyHelper.DataProxyAssembly = GetType(AcademicYearProxy).Assembly
        Platform.DataFolder = Path.Combine(Folder, "cache")
        Bootstrapper.PlatformHelper = CType(Platform.GetTransparentProxy(), IPlatformHelper)
        Bootstrapper.ZendevioAuthentication = New SignIn.ZendevioAuthentication With {
            .SignInUser = New SignIn.ZendevioClaim With {.ZendevioID = ZendevioID, .Email = "j.hart@riverside.example",
                .FirstName = "Jo", .Surname = "Hart", .ZendevioRole = "User"}}
        XperiosViewModel.CurrentCustomerModel = Nothing
        XperiosViewModel.CurrentUserModel = Nothing
        XperiosViewModel.CurrentConfiguration = Nothing
        ' Set by ConsoleView, which the program makes before the splash.
        XperiosViewModel.WebView2Version = "130.0.0.0"
        Manager = New DatabaseManagerViewModel
        XperiosViewModel.DatabaseManagerViewModel = Manager
        XperiosViewModel.ConsoleViewModel = New ConsoleViewModel
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        LocalDatabase.CloseConnections().Wait()
        Server.Dispose()
        Bootstrapper.PlatformHelper = Nothing
        Bootstrapper.ZendevioAuthentication = Nothing
        Bootstrapper.IsDesignMode = WasDesignMode
        Bootstrapper.RunBackgroundThreads = RanBackgroundThreads
    End Sub

    ''' <summary>
    ''' A customer in the master database, with its contact and the user's association to it, and
    ''' in the customer's own database the user (on its contact, found by the Zendevio ID), holding
    ''' the user group of Right when one is given, and the customer's configuration.
    ''' </summary>
    Private Async Function StoreCustomerAndUserAsync(CustomerNo As Integer, LicenceAllocated As Boolean, ParamArray Rights As UserGroupRightModel()) As Task(Of CustomerModel)
        Dim Customer As New CustomerModel With {.CustomerNo = CustomerNo, .APIKey0 = Guid.NewGuid, .DatabaseMinorVersion = 12,
            .Status = CustomerModel.StatusEnum.Configured}
        Customer.ContactModel.ContactID = Customer.CustomerID
        Customer.ContactModel.ContactName = "Riverside Music Service"
        Using Proxy As New ContactProxy(True)
            Dim Saved = Await Proxy.UpdateContactModelAsync(Customer.ContactModel)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Using Proxy As New CustomerProxy(True)
            Dim Saved = Await Proxy.UpdateCustomerModelAsync(Customer)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Using Proxy As New CustomerAssociationProxy(True)
            Dim Saved = Await Proxy.UpdateCustomerAssociationModelAsync(New CustomerAssociationModel With {.CustomerID = Customer.CustomerID, .ZendevioID = ZendevioID})
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using

        Dim CustomerKey = Customer.APIKey0.ToString.ToUpper
        Dim User As New UserModel With {.LicenceAllocated = LicenceAllocated, .Theme = "Blue"}
        User.ContactModel.FirstName = "Jo"
        User.ContactModel.LastName = "Hart"
        User.ContactModel.ContactName = "Jo Hart"
        User.ContactModel.ZendevioContactID = ZendevioID
        Using Proxy As New ContactProxy(CustomerKey)
            Dim Saved = Await Proxy.UpdateContactModelAsync(User.ContactModel)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Using Proxy As New UserProxy(CustomerKey)
            Dim Saved = Await Proxy.UpdateUserModelAsync(User)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Using Proxy As New ConfigurationProxy(CustomerKey)
            Dim Saved = Await Proxy.UpdateConfigurationModelAsync(New ConfigurationModel With {.BusinessName = "Riverside Music Service Ltd",
                .UseGroups = True, .WriteOffLimit = 2.5D})
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        If Rights.Length = 0 Then Return Customer
        Using Proxy As New UserRightProxy(CustomerKey)
            Dim Saved = Await Proxy.UpdateUserRightModelAsync(New UserRightModel With {.UserID = User.UserID, .UserGroup = Rights(0).UserGroup})
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Using Proxy As New UserGroupRightProxy(CustomerKey)
            For Each GroupRight In Rights
                Dim Saved = Await Proxy.UpdateUserGroupRightModelAsync(GroupRight)
                Assert.True(Saved.Success, Saved.ErrorContext?.Message)
            Next
        End Using
        Return Customer
    End Function

    <Fact>
    Public Async Function SignedInUserPicksTheirDatabaseAndItsLocalCacheOpens() As Task
        Dim Customer = Await StoreCustomerAndUserAsync(200701, True,
            New UserGroupRightModel With {.UserGroup = Guid.NewGuid, .FunctionKey = "Pupils", .ReadAccess = True, .WriteAccess = True})

        Dim Listed = Await Manager.InitialiseDatabaseManagerViewModelAsync()
        Assert.True(Listed.Success, Listed.ErrorContext?.Message)
        Assert.True(XperiosViewModel.ConsoleViewModel.LoggedIn)
        Assert.Equal(ZendevioID, XperiosViewModel.ZendevioContactViewModel.ZendevioID)
        Assert.Equal("Riverside Music Service (200701)", Assert.Single(Manager.DatabaseConnections).ConnectionName)
        Assert.Same(Manager.DatabaseConnections(0), Manager.SelectedDataConnection)

        Dim Opened = Await Manager.ValidateDataConnectionAsync()
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)
        Assert.Equal(Customer.CustomerID, XperiosViewModel.CurrentCustomerModel.CustomerID)
        Assert.Equal(200701, ProxyHelper.CustomerNo)
        Assert.Equal(Customer.APIKey0.ToString.ToUpper, ProxyHelper.CustomerAPIKey)
        Assert.True(File.Exists(Path.Combine(Folder, "cache", "TortenixLocal_200701.sync")))
        Assert.Equal(ZendevioID, XperiosViewModel.CurrentUserModel.ContactModel.ZendevioContactID)
        ' The customer's configuration, as its summary.
        Assert.Equal("Riverside Music Service Ltd", XperiosViewModel.CurrentConfiguration.BusinessName)
        Assert.True(XperiosViewModel.CurrentConfiguration.UseGroups)
        Assert.Equal(2.5D, XperiosViewModel.CurrentConfiguration.WriteOffLimit)
        ' The user's group gives read and write on its function.
        Assert.Equal(3, CInt(MenuManager.UserFunctionRights("Pupils")))
        Assert.False(MenuManager.UserIsAnAdministrator)
        Assert.Empty(Platform.Errors)
    End Function

    <Fact>
    Public Async Function UserWithoutAnAllocatedLicenceIsRefused() As Task
        Await StoreCustomerAndUserAsync(200702, False)

        Assert.True((Await Manager.InitialiseDatabaseManagerViewModelAsync()).Success)
        Dim Opened = Await Manager.ValidateDataConnectionAsync()

        Assert.False(Opened.Success)
        Assert.Contains("do not currently have an allocated Xperios Licence", Opened.ErrorContext.Message)
        Assert.Null(XperiosViewModel.CurrentUserModel)
    End Function

    <Fact>
    Public Async Function ConsoleStartsWithTheUsersMenuOnceTheNewCacheHasSynced() As Task
        Dim Group = Guid.NewGuid
        Await StoreCustomerAndUserAsync(200801, True, New UserGroupRightModel With {.UserGroup = Group, .FunctionKey = "Contact", .ReadAccess = True},
            New UserGroupRightModel With {.UserGroup = Group, .FunctionKey = "ServiceRequest", .ReadAccess = True})
        Dim Console = CType(XperiosViewModel.ConsoleViewModel, ConsoleViewModel)
        Assert.True((Await Manager.InitialiseDatabaseManagerViewModelAsync()).Success)
        Dim Opened = Await Manager.ValidateDataConnectionAsync()
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)

        Dim Started = Await Console.InitialiseConsoleViewModelAsync()

        Assert.True(Started.Success, Started.ErrorContext?.Message)
        Assert.Equal(ConsoleViewDisplayModeEnum.Home, Console.DisplayMode)
        Assert.True(Console.DatabaseIsOpen)
        ' The cache is new, so the menu waits for the first sync; the sync loop, which the console
        ' starts itself when background tasks are on, runs here until the menu is built.
        Assert.Null(Console.HamburgerMenuItems)
        Dim Built As New TaskCompletionSource(Of Boolean)
        AddHandler Console.PropertyChanged, Sub(Sender, e) If e.PropertyName = NameOf(Console.HamburgerMenuItems) Then Built.TrySetResult(True)
        LocalDatabase.CancellationTokenSource = New Threading.CancellationTokenSource
        Dim Syncing = Manager.ManageDatabaseSyncAsync(Sub(TableName, TableProgress, SyncProgress, Complete)
                                                      End Sub)
        Dim Finished = Await Task.WhenAny(Built.Task, Syncing, Task.Delay(TimeSpan.FromSeconds(90)))
        Assert.True(Finished Is Built.Task, "The console's menu was not built: " & Console.CurrentProcess & " | " & String.Join("; ", Platform.Errors.Concat(Console.ListNotifications.Select(Function(n) n.NotificationDsc))))
        ' Stopped as CloseDatabaseAsync stops it. The start-up work goes on to the desktop tasks,
        ' whose scan of every loaded assembly's types fails under Mono once an assembly with WPF
        ' types is loaded (other tests load some), so its end is not awaited for a result.
        LocalDatabase.CancellationTokenSource.Cancel()
        Manager.AbortWorkerProcesses = True
        Await Task.WhenAny(Syncing)

        ' Of Menu.xml's headings the user may open entries under Tasks and Contacts only.
        Assert.Equal({"Tasks_Band", "Contacts", "Training", "OnlineResource"}, Console.HamburgerMenuItems.Select(Function(x) x.ToolBarItemKey).ToArray())
        Assert.True(Console.ShowMenuItems)
    End Function

    <Fact>
    Public Async Function ImportWizardExportsTheTeacherTemplateToTheDataFolder() As Task
        Directory.CreateDirectory(Platform.DataFolder)
        Dim Wizard As New DataImportViewModel

        Await Wizard.ProcessCommandAsync("TeacherExport")

        Assert.Empty(Platform.Errors)
        Assert.True(Wizard.TeacherTemplateExportedVisible)
        Assert.Equal("Exported to " & Platform.DataFolder, Wizard.TeacherTemplateExported)
        Assert.True(File.Exists(Path.Combine(Platform.DataFolder, "TeacherTemplate.xlsx")))
    End Function

    ''' <summary>
    ''' The platform's UI calls (the WPF PlatformHelper of 030 in the program): the application
    ''' data folder is the test's cache folder and error messages are kept; no other call is made
    ''' on this path (any other throws NotSupportedException).
    ''' </summary>
    Private Class TestPlatform
        Inherits RealProxy

        Public DataFolder As String
        Public ReadOnly Errors As New List(Of String)

        Public Sub New()
            MyBase.New(GetType(IPlatformHelper))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Dim Result As Object = Nothing
            Select Case Method.MethodName
                Case NameOf(IPlatformHelper.ApplicationDataFolder)
                    Result = DataFolder
                Case NameOf(IPlatformHelper.DisplayErrorMessage)
                    Errors.Add(Method.Args(0) & ": " & If(TryCast(Method.Args(1), IErrorContext)?.Message, If(TryCast(Method.Args(1), Exception)?.Message, Method.Args(1))))
                Case NameOf(IPlatformHelper.DisplayMessage)
                Case Else
                    Return New ReturnMessage(New NotSupportedException(Method.MethodName), Method)
            End Select
            Return New ReturnMessage(Result, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

End Class
