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
Imports ProxyHelper = Tortenix.Xperios.Shared.DataProxy.ProxyHelper
Imports Xunit

''' <summary>
''' The set-up the Xperios view-model tests share: the data server's stand-in (stubs/DataServer) in
''' process, the proxies and the platform bound as App_Startup binds them (the platform a stand-in
''' that keeps the errors), and a customer's database picked as DatabaseManagerViewModel leaves it.
''' </summary>
Public MustInherit Class XperiosStandInTests
    Implements IDisposable

    Protected ReadOnly Folder As String
    Protected ReadOnly Server As StandInServer
    Private ReadOnly RunBackgroundThreads As Boolean = Bootstrapper.RunBackgroundThreads
    Private ReadOnly IsDesignMode As Boolean = Bootstrapper.IsDesignMode
    Protected ReadOnly Customer As CustomerModel
    Protected ReadOnly Platform As New TestPlatform

    ''' <param name="FolderName">Names the test's folder under the temporary path.</param>
    ''' <param name="CustomerNoBase">The customer's number is drawn above it.</param>
    ''' <param name="Bind">The test's own bindings, made before the view models are.</param>
    Protected Sub New(FolderName As String, CustomerNoBase As Integer, Optional Bind As Action = Nothing)
        Folder = Path.Combine(Path.GetTempPath(), "tortenix-" & FolderName & "-" & Guid.NewGuid.ToString("N"))
        Customer = New CustomerModel With {.CustomerID = Guid.NewGuid, .CustomerNo = CustomerNoBase + New Random().Next(1, 99999), .APIKey0 = Guid.NewGuid}
        Server = New StandInServer(Path.Combine(Folder, "server"))
        Tortenix.Core.BaseProxy.InternetConnection = True
        ProxyHelper.DataProxyAssembly = GetType(CreditReasonProxy).Assembly
        Bootstrapper.IsDesignMode = False
        Bootstrapper.Bind(Of IErrorLogProxy, ErrorLogProxy)()
        Bootstrapper.RunBackgroundThreads = False
        Bootstrapper.PlatformHelper = CType(Platform.GetTransparentProxy(), IPlatformHelper)
        Bind?.Invoke()
        XperiosViewModel.DatabaseManagerViewModel = New DatabaseManagerViewModel
        XperiosViewModel.ConsoleViewModel = New ConsoleViewModel
        XperiosViewModel.CurrentConfiguration = New Configuration_SelectSummaryModel With {.StartAcademicYearMonth = 9, .EducationSystem = ConfigurationModel.EducationSystemEnum.English}
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        LocalDatabase.CloseConnections().Wait(10000)
        Bootstrapper.RunBackgroundThreads = RunBackgroundThreads
        Bootstrapper.IsDesignMode = IsDesignMode
        Bootstrapper.PlatformHelper = Nothing
        Server.Dispose()
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

    ''' <summary>
    ''' The customer's database picked: the customer stored in the master database, its key the
    ''' proxies send, the user (and, SignedIn, the directory's contact of the user signed in), the
    ''' local database opened; Syncing, the first sync of this session is still to come.
    ''' </summary>
    Protected Async Function PickDatabaseAsync(Optional SignedIn As Boolean = False, Optional Syncing As Boolean = False) As Task
        Using Master As New CustomerProxy(True)
            Dim Saved = Await Master.UpdateCustomerModelAsync(Customer)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        ProxyHelper.CustomerNo = Customer.CustomerNo
        ProxyHelper.CustomerAPIKey = Customer.APIKey0.ToString.ToUpper
        XperiosViewModel.CurrentCustomerModel = Customer
        XperiosViewModel.CurrentUserModel = New UserModel With {.UserID = Guid.NewGuid, .LicenceAllocated = True, .ContactModel = New ContactModel With {.ContactID = Guid.NewGuid}, .UserRightModels = New List(Of UserRightModel)}
        If SignedIn Then
            Dim Contact As New ZendevioContactViewModel With {.ZendevioContactModel = New ZendevioContactModel}
            Contact.ZendevioID = Guid.NewGuid
            XperiosViewModel.ZendevioContactViewModel = Contact
        End If
        LocalDatabase.LocalDatabasePath = Path.Combine(Folder, "cache")
        LocalDatabase.IsMobile = False
        LocalDatabase.ForceResync = False
        Dim Opened = Await LocalDatabase.OpenLocalDatabase(Customer.CustomerNo, False)
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)
        LocalDatabase.IsNewDatabase = False
        If Syncing Then XperiosViewModel.DatabaseManagerViewModel.FirstSyncOfThisSession = True
    End Function

    ''' <summary>
    ''' The cache's tables, as the first sync of a whole database leaves them (the stand-in holds
    ''' only the tables these tests write): each proxy of 039 makes its own local table.
    ''' </summary>
    Protected Shared Sub CreateLocalTables()
        For Each ProxyType In GetType(ContactProxy).Assembly.GetTypes().Where(Function(t) t.IsClass AndAlso Not t.IsAbstract AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing)
            Dim Validate = ProxyType.GetMethod("ValidateLocalTable", Type.EmptyTypes)
            If Validate Is Nothing Then Continue For
            Using Proxy = CType(Activator.CreateInstance(ProxyType), IDisposable)
                Dim Made = CType(Validate.Invoke(Proxy, Nothing), ServerReplyContext)
                Assert.True(Made.Success, ProxyType.Name & ": " & Made.ErrorContext?.Message)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' A report displayed as its screen's Display Report shows it (PreviewReportAsync), with no error shown
    ''' on Shown (the platform stand-in that takes the errors); each page's lines as the page shows them
    ''' (the labels of one line, left to right, joined by " | ").
    ''' </summary>
    Protected Shared Async Function DisplayAsync(Shown As TestPlatform, Report As ReportBaseViewModel) As Task(Of List(Of String))
        Assert.True(Await Report.PreviewReportAsync(), String.Join(" | ", Shown.Errors))
        Assert.True(Shown.Errors.IsEmpty, String.Join(" | ", Shown.Errors))
        Dim Workspace = Report.InsightViewModel.InsightWorkspaceViewModels.OfType(Of InsightWorkspaceDataViewModel).Single()
        Dim Document = Workspace.InsightDocumentViewModelList.OfType(Of InsightDocumentReportViewModel).Single()
        Return Document.InsightDocumentDataList.SelectMany(Function(d) d.InsightRenderDocument.Pages).
            SelectMany(Function(p) p.Children.OfType(Of InsightRenderLabel).Where(Function(l) Not String.IsNullOrEmpty(l.Text)).
                GroupBy(Function(l) l.Top).OrderBy(Function(g) g.Key).
                Select(Function(g) String.Join(" | ", g.OrderBy(Function(l) l.Left).Select(Function(l) l.Text)))).ToList()
    End Function

    ''' <summary>
    ''' A debtor contact and its debtor record, stored as the debtor card saves them.
    ''' </summary>
    Protected Shared Async Function StoreDebtorContactAsync(Name As String, Optional Email As String = "") As Task(Of ContactModel)
        Dim Debtor As New ContactModel With {.ContactName = Name, .Email = Email, .Individual = True, .ContactCategory = XperiosEnums.ContactCategoryEnum.ContactCategoryDebtor}
        Using Proxy As New ContactProxy
            Assert.True((Await Proxy.UpdateContactModelAsync(Debtor)).Success)
        End Using
        Using Proxy As New DebtorProxy
            Assert.True((Await Proxy.UpdateDebtorModelAsync(New DebtorModel With {.Debtor = Debtor.ContactID, .ContactModel = Debtor})).Success)
        End Using
        Return Debtor
    End Function

    ''' <summary>
    ''' The platform's UI calls (030's PlatformHelper in the program): the messages shown are kept
    ''' (errors also apart), UI work runs at once and questions are answered Yes; any other call
    ''' throws NotSupportedException.
    ''' </summary>
    Protected Class TestPlatform
        Inherits RealProxy

        Public ReadOnly Errors As New Concurrent.ConcurrentQueue(Of String)
        Public ReadOnly Messages As New Concurrent.ConcurrentQueue(Of String)

        Public Sub New()
            MyBase.New(GetType(IPlatformHelper))
        End Sub

        Public Sub Clear()
            Dim Shown As String = Nothing
            While Errors.TryDequeue(Shown)
            End While
            While Messages.TryDequeue(Shown)
            End While
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Dim Result As Object = Nothing
            Select Case Method.MethodName
                Case NameOf(IPlatformHelper.DisplayErrorMessage)
                    Dim Shown = Method.Args(0) & ": " & If(TryCast(Method.Args(1), IErrorContext)?.Message, If(TryCast(Method.Args(1), Exception)?.Message, Method.Args(1)))
                    Errors.Enqueue(Shown)
                    Messages.Enqueue(Shown)
                Case NameOf(IPlatformHelper.DisplayMessage)
                    Messages.Enqueue(Method.Args(0) & ": " & CStr(Method.Args(1)))
                Case NameOf(IPlatformHelper.InvokeUI)
                    CType(Method.Args(0), Action).Invoke()
                Case NameOf(IPlatformHelper.Question)
                    Result = If(Method.ArgCount = 2, CObj(True), CObj(1))
                Case NameOf(IPlatformHelper.QuestionAsync)
                    Result = If(Method.ArgCount = 2, CObj(Task.FromResult(True)), CObj(Task.FromResult(1)))
                Case Else
                    Return New ReturnMessage(New NotSupportedException(Method.MethodName), Method)
            End Select
            Return New ReturnMessage(Result, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

    ''' <summary>The views (030's ViewLoader in the program): a menu item's view is a stand-in that takes its data context.</summary>
    Protected Class MenuItemViews
        Inherits RealProxy

        Public Sub New()
            MyBase.New(GetType(IViewLoader))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Return New ReturnMessage(If(Method.MethodName.StartsWith("GetMenuItem"), New XperiosConsoleTests.TestView, Nothing), Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

    ''' <summary>
    ''' The command factory (030's GenericCommand in the program): a command is its action.
    ''' </summary>
    Protected Class TestCommands
        Implements Tortenix.Core.ICommandFactory, Tortenix.Xperios.Core.ICommandFactory

        Public Function CreateCommandInstance(action As Action(Of Object), predicate As Func(Of Object, Boolean)) As Object Implements Tortenix.Core.ICommandFactory.CreateCommandInstance, Tortenix.Xperios.Core.ICommandFactory.CreateCommandInstance
            Return action
        End Function

        Public Function CreateTextChangedCommandInstance(action As Action(Of Object), predicate As Func(Of Object, Boolean)) As Object Implements Tortenix.Core.ICommandFactory.CreateTextChangedCommandInstance, Tortenix.Xperios.Core.ICommandFactory.CreateTextChangedCommandInstance
            Return action
        End Function
    End Class

End Class

''' <summary>
''' The Xperios tests that start as a new user does: signed in through the sign-in stand-in, the
''' platform naming the data folder, the commands, views and image manager bound as App_Startup binds
''' them, then winSplash's start on one database (StartConsoleAsync).
''' </summary>
Public MustInherit Class XperiosConsoleStandInTests
    Inherits XperiosStandInTests

    Protected ReadOnly ZendevioID As Guid = Guid.NewGuid
    Private ReadOnly UIThreadContext As Threading.SynchronizationContext = Bootstrapper.UIThread_Context
    Protected ReadOnly Answers As New FolderPlatform
    Private ReadOnly UserName As String

    Protected Sub New(FolderName As String, CustomerNoBase As Integer, Email As String, FirstName As String, Surname As String)
        MyBase.New(FolderName, CustomerNoBase)
        UserName = FirstName & " " & Surname
        Answers.DataFolder = Path.Combine(Folder, "cache")
        Directory.CreateDirectory(Answers.DataFolder)
        Bootstrapper.PlatformHelper = CType(Answers.GetTransparentProxy(), IPlatformHelper)
        Bootstrapper.Bind(Of Tortenix.Core.ICommandFactory)(New TestCommands)
        Bootstrapper.Bind(Of Tortenix.Xperios.Core.ICommandFactory)(New TestCommands)
        Bootstrapper.Bind(Of IViewLoader)(CType(New MenuItemViews().GetTransparentProxy(), IViewLoader))
        Bootstrapper.Bind(Of Func(Of IUpdateableViewModel, IImageManagerViewModel))(Function(Parent) New ImageManagerViewModel(Parent))
        Bootstrapper.ZendevioAuthentication = New SignIn.ZendevioAuthentication With {
            .SignInUser = New SignIn.ZendevioClaim With {.ZendevioID = ZendevioID, .Email = Email, .FirstName = FirstName, .Surname = Surname, .ZendevioRole = "User"}}
        XperiosViewModel.WebView2Version = "130.0.0.0"
        ' The UI thread's context (WPF's dispatcher in the program), which the list's typed filter posts to.
        Bootstrapper.UIThread_Context = New Threading.SynchronizationContext
    End Sub

    Public Overrides Sub Dispose()
        Bootstrapper.ZendevioAuthentication = Nothing
        Bootstrapper.UIThread_Context = UIThreadContext
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' The customer (its number above the test's base) with the signed-in user's association, and in its
    ''' database the user with read and write on the cards named, the configuration and the rows Store
    ''' writes; then winSplash's start with the one database (the pick, the console, the first sync of the
    ''' new cache, which builds the menu), the sync loop stopped after it. MakeEveryTable: the cache's
    ''' tables are made as the first sync makes a customer's, whose database holds every table (the
    ''' stand-in makes a table only once it is used; DatabaseManagerViewModel.ValidateTable).
    ''' </summary>
    Protected Async Function StartConsoleAsync(Configuration As ConfigurationModel, Store As Func(Of String, Task), MakeEveryTable As Boolean, ParamArray FunctionKeys As String()) As Task(Of ConsoleViewModel)
        Dim Stored As New CustomerModel With {.CustomerNo = Customer.CustomerNo, .APIKey0 = Guid.NewGuid, .DatabaseMinorVersion = 12, .Status = CustomerModel.StatusEnum.Configured}
        Stored.ContactModel.ContactID = Stored.CustomerID
        Stored.ContactModel.ContactName = Configuration.BusinessName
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
        User.ContactModel.ContactName = UserName
        User.ContactModel.ZendevioContactID = ZendevioID
        Using Proxy As New ContactProxy(Key)
            Assert.True((Await Proxy.UpdateContactModelAsync(User.ContactModel)).Success)
        End Using
        Using Proxy As New UserProxy(Key)
            Assert.True((Await Proxy.UpdateUserModelAsync(User)).Success)
        End Using
        Using Proxy As New ConfigurationProxy(Key)
            Assert.True((Await Proxy.UpdateConfigurationModelAsync(Configuration)).Success)
        End Using
        Dim Group = Guid.NewGuid
        Using Proxy As New UserRightProxy(Key)
            Assert.True((Await Proxy.UpdateUserRightModelAsync(New UserRightModel With {.UserID = User.UserID, .UserGroup = Group})).Success)
        End Using
        Using Proxy As New UserGroupRightProxy(Key)
            For Each FunctionKey In FunctionKeys
                Assert.True((Await Proxy.UpdateUserGroupRightModelAsync(New UserGroupRightModel With {.UserGroup = Group, .FunctionKey = FunctionKey, .ReadAccess = True, .WriteAccess = True})).Success)
            Next
        End Using
        If Store IsNot Nothing Then Await Store(Key)
        XperiosViewModel.CurrentCustomerModel = Nothing
        XperiosViewModel.CurrentUserModel = Nothing
        XperiosViewModel.CurrentConfiguration = Nothing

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
        If MakeEveryTable Then
            For Each Proxy In GetType(ContactProxy).Assembly.GetTypes().Where(Function(t) t.GetMethod("ValidateLocalTable", Type.EmptyTypes) IsNot Nothing AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing)
                Dim Made = CType(Proxy.GetMethod("ValidateLocalTable", Type.EmptyTypes).Invoke(Activator.CreateInstance(Proxy), Nothing), ServerReplyContext)
                Assert.True(Made.Success, Proxy.Name & ": " & Made.ErrorContext?.Message)
            Next
        End If
        Return Console
    End Function

    Protected Shared Async Function UntilAsync(Condition As Func(Of Boolean), What As String) As Task
        Dim Deadline = Date.Now.AddSeconds(30)
        Do Until Condition()
            Assert.True(Date.Now < Deadline, What)
            Await Task.Delay(50)
        Loop
    End Function

    ''' <summary>Presses a toolbar button of the card and waits until its command has run.</summary>
    Protected Shared Function ToolbarAsync(Card As IRecordCardBaseViewModel, Key As String) As Task
        Return ToolbarAsync(Card.MenuBarButtonCommand, CType(Card, BaseViewModel), Key)
    End Function

    ''' <summary>Presses a key of a view model's toolbar (a card, a list, a dialog) and waits until its command has run.</summary>
    Protected Shared Async Function ToolbarAsync(Command As Object, ViewModel As BaseViewModel, Key As String) As Task
        CType(Command, Action(Of Object))(Key)
        Await UntilAsync(Function() Not ViewModel.ExecutingCommand, Key & " did not finish")
    End Function

    ''' <summary>The platform stand-in that also names the data folder.</summary>
    Protected Class FolderPlatform
        Inherits TestPlatform

        Public DataFolder As String

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            If Method.MethodName = NameOf(IPlatformHelper.ApplicationDataFolder) Then Return New ReturnMessage(DataFolder, Nothing, 0, Method.LogicalCallContext, Method)
            Return MyBase.Invoke(Message)
        End Function
    End Class

End Class
