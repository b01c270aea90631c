Imports System.IO
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports LocalDatabase = Tortenix.Xperios.Shared.DataProxy.LocalDatabase
Imports Xunit

' The console's start as winSplash runs it with one database: the database manager signs in (the
' sign-in stand-in, stubs/SignIn) and opens the user's database against the data server's stand-in
' (stubs/DataServer, in process on 127.0.0.1), then ConsoleViewModel.InitialiseConsoleViewModelAsync
' starts the console. The local cache is new, so the console's start-up work (the menu from 013's
' Menu.xml with the user's rights, then the desktop tasks and the assistants) runs once the first pass of
' its sync loop has filled the cache.
<Collection("LocalDatabase")>
Public Class ConsoleStartTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-console-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Server As StandInServer
    Private ReadOnly Platform As New TestPlatform
    Private ReadOnly ZendevioID As Guid = Guid.NewGuid
    Private ReadOnly WasDesignMode As Boolean = Bootstrapper.IsDesignMode
    Private ReadOnly RanBackgroundThreads As Boolean = Bootstrapper.RunBackgroundThreads

    Public Sub New()
        Server = New StandInServer(Path.Combine(Folder, "server"))
        ' As App_Startup binds them, with the sign-in and the platform standing in.
        Bootstrapper.IsDesignMode = False
        Bootstrapper.Bind(Of IErrorLogProxy, ErrorLogProxy)()
        Tortenix.Xperios.Shared.DataProxy.ProxyHelper.DataProxyAssembly = GetType(AcademicYearProxy).Assembly
        Platform.DataFolder = Path.Combine(Folder, "cache")
        Bootstrapper.PlatformHelper = CType(Platform.GetTransparentProxy(), IPlatformHelper)
        Bootstrapper.ZendevioAuthentication = New SignIn.ZendevioAuthentication With {
            .SignInUser = New SignIn.ZendevioClaim With {.ZendevioID = ZendevioID, .Email = "j.hart@riverside.example", .FirstName = "Jo", .Surname = "Hart", .ZendevioRole = "User"}}
        ' Nothing is open yet, as at the program's start.
        XperiosViewModel.CurrentCustomerModel = Nothing
        XperiosViewModel.CurrentUserModel = Nothing
        XperiosViewModel.CurrentConfiguration = Nothing
        ' Set by ConsoleView, which the program makes before the splash.
        XperiosViewModel.WebView2Version = "130.0.0.0"
        ' As under the "notasks" switch: the console starts no input watch, sync loop or task monitor.
        Bootstrapper.RunBackgroundThreads = False
        XperiosViewModel.DatabaseManagerViewModel = New DatabaseManagerViewModel
        XperiosViewModel.ConsoleViewModel = New ConsoleViewModel
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        LocalDatabase.CloseConnections().Wait(10000)
        Server.Dispose()
        Bootstrapper.PlatformHelper = Nothing
        Bootstrapper.ZendevioAuthentication = Nothing
        Bootstrapper.IsDesignMode = WasDesignMode
        Bootstrapper.RunBackgroundThreads = RanBackgroundThreads
    End Sub

    ''' <summary>
    ''' A customer in the master database with the user's association to it, and in the customer's
    ''' database the user (found by the Zendevio ID) in a group that may read contacts and service
    ''' requests.
    ''' </summary>
    Private Async Function StoreCustomerAndUserAsync(CustomerNo As Integer) As Task
        Dim Customer As New CustomerModel With {.CustomerNo = CustomerNo, .APIKey0 = Guid.NewGuid, .DatabaseMinorVersion = 12, .Status = CustomerModel.StatusEnum.Configured}
        Customer.ContactModel.ContactID = Customer.CustomerID
        Customer.ContactModel.ContactName = "Riverside Music Service"
        Dim CustomerKey = Customer.APIKey0.ToString.ToUpper
        Dim User As New UserModel With {.LicenceAllocated = True}
        User.ContactModel.ContactName = "Jo Hart"
        User.ContactModel.ZendevioContactID = ZendevioID
        Dim Group As Guid = Guid.NewGuid
        Dim Replies As New List(Of ServerReplyContext)
        Using Proxy As New ContactProxy(True)
            Replies.Add(Await Proxy.UpdateContactModelAsync(Customer.ContactModel))
        End Using
        Using Proxy As New CustomerProxy(True)
            Replies.Add(Await Proxy.UpdateCustomerModelAsync(Customer))
        End Using
        Using Proxy As New CustomerAssociationProxy(True)
            Replies.Add(Await Proxy.UpdateCustomerAssociationModelAsync(New CustomerAssociationModel With {.CustomerID = Customer.CustomerID, .ZendevioID = ZendevioID}))
        End Using
        Using Proxy As New ContactProxy(CustomerKey)
            Replies.Add(Await Proxy.UpdateContactModelAsync(User.ContactModel))
        End Using
        Using Proxy As New UserProxy(CustomerKey)
            Replies.Add(Await Proxy.UpdateUserModelAsync(User))
        End Using
        Using Proxy As New UserRightProxy(CustomerKey)
            Replies.Add(Await Proxy.UpdateUserRightModelAsync(New UserRightModel With {.UserID = User.UserID, .UserGroup = Group}))
        End Using
        Using Proxy As New UserGroupRightProxy(CustomerKey)
            Replies.Add(Await Proxy.UpdateUserGroupRightModelAsync(New UserGroupRightModel With {.UserGroup = Group, .FunctionKey = "Contact", .ReadAccess = True}))
            Replies.Add(Await Proxy.UpdateUserGroupRightModelAsync(New UserGroupRightModel With {.UserGroup = Group, .FunctionKey = "ServiceRequest", .ReadAccess = True}))
        End Using
        Assert.All(Replies, Sub(Reply) Assert.True(Reply.Success, Reply.ErrorContext?.Message))
    End Function

    <Fact>
    Public Async Function ConsoleStartsWithTheUsersMenuOnceTheNewCacheHasSynced() As Task
        Await StoreCustomerAndUserAsync(200801)
        Dim Manager = XperiosViewModel.DatabaseManagerViewModel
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
