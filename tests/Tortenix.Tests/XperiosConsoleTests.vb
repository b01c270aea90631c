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

' The Xperios console's record-card job as a user does it, against the data server's stand-in
' (stubs/DataServer) and the sign-in stand-in (stubs/SignIn): the database is picked and the console
' started as winSplash does, the first sync fills the new cache and builds the menu, and then the
' console's own menu command opens a card, whose list, row choice and toolbar commands (the card's
' own MenuBarButtonCommand) work through the program's view models and proxies. The views are
' stand-ins that only take their data context (WPF does not run here); questions are answered Yes
' unless a step answers No.
<Collection("LocalDatabase")>
Public Class XperiosConsoleTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-console-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Server As StandInServer
    Private ReadOnly Platform As New TestPlatform
    Private ReadOnly ZendevioID As Guid = Guid.NewGuid
    Private ReadOnly WasDesignMode As Boolean = Bootstrapper.IsDesignMode
    Private ReadOnly RanBackgroundThreads As Boolean = Bootstrapper.RunBackgroundThreads

    Public Sub New()
        Server = New StandInServer(Path.Combine(Folder, "server"))
        Bootstrapper.IsDesignMode = False
        Bootstrapper.RunBackgroundThreads = False
        Bootstrapper.Bind(Of Tortenix.Xperios.DataProxy.IErrorLogProxy, ErrorLogProxy)()
        Bootstrapper.Bind(Of Tortenix.Core.ICommandFactory)(New TestCommands)
        Bootstrapper.Bind(Of Tortenix.Xperios.Core.ICommandFactory)(New TestCommands)
        Bootstrapper.Bind(Of IViewLoader)(CType(New TestViews().GetTransparentProxy(), IViewLoader))
        ProxyHelper.DataProxyAssembly = GetType(AcademicYearProxy).Assembly
        Platform.DataFolder = Path.Combine(Folder, "cache")
        Bootstrapper.PlatformHelper = CType(Platform.GetTransparentProxy(), IPlatformHelper)
        Bootstrapper.ZendevioAuthentication = New SignIn.ZendevioAuthentication With {
            .SignInUser = New SignIn.ZendevioClaim With {.ZendevioID = ZendevioID, .Email = "m.okafor@valley.example",
                .FirstName = "Mia", .Surname = "Okafor", .ZendevioRole = "User"}}
        XperiosViewModel.CurrentCustomerModel = Nothing
        XperiosViewModel.CurrentUserModel = Nothing
        XperiosViewModel.CurrentConfiguration = Nothing
        XperiosViewModel.WebView2Version = "130.0.0.0"
        XperiosViewModel.DatabaseManagerViewModel = New DatabaseManagerViewModel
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
    ''' A customer in the master database with the user's association, and in its own database the
    ''' user (with read and write on the credit reason and task result cards) and its configuration.
    ''' </summary>
    Private Async Function StoreCustomerAndUserAsync(CustomerNo As Integer) As Task(Of String)
        Dim Customer As New CustomerModel With {.CustomerNo = CustomerNo, .APIKey0 = Guid.NewGuid, .DatabaseMinorVersion = 12,
            .Status = CustomerModel.StatusEnum.Configured}
        Customer.ContactModel.ContactID = Customer.CustomerID
        Customer.ContactModel.ContactName = "Valley Music Hub"
        Using Proxy As New ContactProxy(True)
            Assert.True((Await Proxy.UpdateContactModelAsync(Customer.ContactModel)).Success)
        End Using
        Using Proxy As New CustomerProxy(True)
            Assert.True((Await Proxy.UpdateCustomerModelAsync(Customer)).Success)
        End Using
        Using Proxy As New CustomerAssociationProxy(True)
            Assert.True((Await Proxy.UpdateCustomerAssociationModelAsync(New CustomerAssociationModel With {.CustomerID = Customer.CustomerID, .ZendevioID = ZendevioID})).Success)
        End Using
        Dim Key = Customer.APIKey0.ToString.ToUpper
        Dim User As New UserModel With {.LicenceAllocated = True, .Theme = "Blue"}
        User.ContactModel.ContactName = "Mia Okafor"
        User.ContactModel.ZendevioContactID = ZendevioID
        Using Proxy As New ContactProxy(Key)
            Assert.True((Await Proxy.UpdateContactModelAsync(User.ContactModel)).Success)
        End Using
        Using Proxy As New UserProxy(Key)
            Assert.True((Await Proxy.UpdateUserModelAsync(User)).Success)
        End Using
        Using Proxy As New ConfigurationProxy(Key)
            Assert.True((Await Proxy.UpdateConfigurationModelAsync(New ConfigurationModel With {.BusinessName = "Valley Music Hub", .UseCreditReason = True})).Success)
        End Using
        Dim Group = Guid.NewGuid
        Using Proxy As New UserRightProxy(Key)
            Assert.True((Await Proxy.UpdateUserRightModelAsync(New UserRightModel With {.UserID = User.UserID, .UserGroup = Group})).Success)
        End Using
        Using Proxy As New UserGroupRightProxy(Key)
            For Each FunctionKey In {"CreditReason", "TaskResult"}
                Assert.True((Await Proxy.UpdateUserGroupRightModelAsync(New UserGroupRightModel With {.UserGroup = Group, .FunctionKey = FunctionKey, .ReadAccess = True, .WriteAccess = True})).Success)
            Next
        End Using
        Return Key
    End Function

    ''' <summary>
    ''' winSplash's start with the one database: the pick, the console and the first sync of the new
    ''' cache, which builds the menu; then the sync loop is stopped as CloseDatabaseAsync stops it.
    ''' </summary>
    Private Async Function StartAsync() As Task(Of ConsoleViewModel)
        Dim Manager = XperiosViewModel.DatabaseManagerViewModel
        Dim Console = CType(XperiosViewModel.ConsoleViewModel, ConsoleViewModel)
        Assert.True((Await Manager.InitialiseDatabaseManagerViewModelAsync()).Success)
        Dim Opened = Await Manager.ValidateDataConnectionAsync()
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)
        Assert.True((Await Console.InitialiseConsoleViewModelAsync()).Success)
        Dim Built As New TaskCompletionSource(Of Boolean)
        AddHandler Console.PropertyChanged, Sub(Sender, e) If e.PropertyName = NameOf(Console.HamburgerMenuItems) Then Built.TrySetResult(True)
        LocalDatabase.CancellationTokenSource = New Threading.CancellationTokenSource
        Dim Syncing = Manager.ManageDatabaseSyncAsync(Sub(TableName, TableProgress, SyncProgress, Complete)
                                                      End Sub)
        Dim Finished = Await Task.WhenAny(Built.Task, Syncing, Task.Delay(TimeSpan.FromSeconds(90)))
        Assert.True(Finished Is Built.Task, "The console's menu was not built: " & Console.CurrentProcess & " | " & String.Join("; ", Platform.Errors))
        LocalDatabase.CancellationTokenSource.Cancel()
        Manager.AbortWorkerProcesses = True
        ' The rest of the start (desktop tasks, release note, adverts) is not awaited for a result:
        ' the task scan of every loaded assembly fails under Mono once other tests load WPF types.
        Await Task.WhenAny(Syncing)
        Return Console
    End Function

    ''' <summary>
    ''' Presses a heading and then its entry, as the menu's buttons do, and waits until the entry's
    ''' list, which loads in the background, has selected its first row and loaded that row's card
    ''' (it announces its filtered rows last); the list then holds Rows rows.
    ''' </summary>
    Private Async Function OpenFromMenuAsync(Of T As LKBaseViewModelCollection)(Console As ConsoleViewModel, Heading As String, Entry As String, Rows As Integer) As Task(Of T)
        Dim Press = CType(Console.MenuBarButtonCommand, Action(Of Object))
        Dim Loaded As New TaskCompletionSource(Of T)
        ' The list's view is set after the list and before its load starts.
        Dim Shown As ComponentModel.PropertyChangedEventHandler =
            Sub(Sender, e)
                Dim Opened = TryCast(Console.DisplayContainerViewModel.LKViewModelCollection, T)
                If e.PropertyName = NameOf(Console.LKDisplayView) AndAlso Opened IsNot Nothing Then AddHandler Opened.PropertyChanged, Sub(s, a) If a.PropertyName = "VMFilteredLK" Then Loaded.TrySetResult(Opened)
            End Sub
        AddHandler Console.PropertyChanged, Shown
        Press(Heading)
        Press(Entry)
        Dim Finished = Await Task.WhenAny(Loaded.Task, Task.Delay(TimeSpan.FromSeconds(30)))
        RemoveHandler Console.PropertyChanged, Shown
        Assert.True(Finished Is Loaded.Task, $"{Entry}'s list did not load: " & String.Join("; ", Platform.Errors))
        Dim Lookup As Object = Loaded.Task.Result
        Assert.Equal(Rows, CInt(Lookup.VMLK.Count))
        Return Loaded.Task.Result
    End Function

    ''' <summary>
    ''' Presses a toolbar button of the card and waits until its command has run.
    ''' </summary>
    Private Shared Async Function ToolbarAsync(Card As IRecordCardBaseViewModel, Key As String) As Task
        CType(Card.MenuBarButtonCommand, Action(Of Object))(Key)
        Dim Deadline = Date.Now.AddSeconds(30)
        Do While CType(Card, BaseViewModel).ExecutingCommand
            Assert.True(Date.Now < Deadline, Key & " did not finish")
            Await Task.Delay(50)
        Loop
    End Function

    Private Shared Async Function StoredReasonsAsync() As Task(Of String())
        Using Proxy As New CreditReasonProxy
            Dim Stored = Await Proxy.GetCreditReasonModelListAsync()
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)
            Return Stored.ModelList.Select(Function(x) x.CreditReasonDsc).OrderBy(Function(x) x).ToArray()
        End Using
    End Function

    <Fact>
    Public Async Function CardOpenedFromTheMenuListsLoadsSavesAddsAndDeletesThroughItsToolbar() As Task
        Dim Key = Await StoreCustomerAndUserAsync(300101)
        Using Proxy As New CreditReasonProxy(Key)
            Assert.True((Await Proxy.UpdateCreditReasonModelListAsync(New List(Of CreditReasonModel) From {
                New CreditReasonModel With {.CreditReason = Guid.NewGuid, .CreditReasonDsc = "Teacher absent"},
                New CreditReasonModel With {.CreditReason = Guid.NewGuid, .CreditReasonDsc = "Lesson cancelled"}})).Success)
        End Using
        Using Proxy As New TaskResultProxy(Key)
            Assert.True((Await Proxy.UpdateTaskResultModelListAsync(New List(Of TaskResultModel) From {
                New TaskResultModel With {.TaskResultDsc = "Attended", .ColourHex = "#00FF00"},
                New TaskResultModel With {.TaskResultDsc = "Absent", .ColourHex = "#FF0000"}})).Success)
        End Using
        Dim Console = Await StartAsync()
        ' The first sync's upload of the cache reached the store that a start without a cache reads.
        Dim Uploaded = Await LocalDatabase.DownloadSyncDatabaseExistsAsync(300101)
        Assert.True(Uploaded.ReplyObject > 0, Uploaded.ErrorContext?.Message & " | " & Console.CurrentProcess)

        ' Finance, then its Credit Reason entry: the list holds the stored rows.
        Dim Lookup = Await OpenFromMenuAsync(Of LKCreditReasonViewModelCollection)(Console, "Finance", "CreditReason", 2)
        Assert.Equal(ConsoleViewDisplayModeEnum.RecordCardDataDisplay, Console.DisplayMode)
        Assert.Equal({"Lesson cancelled", "Teacher absent"}, Lookup.VMLK.Select(Function(x) x.CreditReasonDsc).OrderBy(Function(x) x).ToArray())

        ' Choosing a row loads its record; a changed field is saved from the toolbar.
        Await Lookup.SetCurrentLKViewModelAsync(Lookup.VMLK.Single(Function(x) x.CreditReasonDsc = "Lesson cancelled"))
        Dim Card = CType(Console.DisplayContainerViewModel.RecordCardViewModel, CreditReasonViewModel)
        Assert.NotNull(Card.ItemModel)
        Card.CreditReasonDsc = "Lesson cancelled by school"
        Await ToolbarAsync(Card, "SaveRecord")
        Assert.False(Card.Modified)
        Assert.Equal({"Lesson cancelled by school", "Teacher absent"}, Await StoredReasonsAsync())

        ' Add, fill in and save a new row.
        Await ToolbarAsync(Card, "AddRecord")
        Assert.True(Card.ItemModel.IsAdded)
        Card.CreditReasonDsc = "Snow closure"
        Await ToolbarAsync(Card, "SaveRecord")
        Assert.Equal({"Lesson cancelled by school", "Snow closure", "Teacher absent"}, Await StoredReasonsAsync())

        ' Delete the row shown (the saved new one, which the list made current).
        Card = CType(Console.DisplayContainerViewModel.RecordCardViewModel, CreditReasonViewModel)
        Assert.Equal("Snow closure", Card.CreditReasonDsc)
        ' Answering No to the delete question stores nothing and shows no error.
        Platform.AnswerNo = True
        Await ToolbarAsync(Card, "DeleteRecord")
        Platform.AnswerNo = False
        Assert.Equal({"Lesson cancelled by school", "Snow closure", "Teacher absent"}, Await StoredReasonsAsync())
        Assert.Empty(Platform.Errors)
        Await ToolbarAsync(Card, "DeleteRecord")
        Assert.Equal({"Lesson cancelled by school", "Teacher absent"}, Await StoredReasonsAsync())
        Assert.Equal({"Lesson cancelled by school", "Teacher absent"}, Lookup.VMLK.Select(Function(x) x.CreditReasonDsc).OrderBy(Function(x) x).ToArray())
        Assert.Empty(Platform.Errors)

        ' A required field left empty: the toolbar's save and the save asked for on leaving the
        ' card are both refused with the card's own message, and nothing is stored.
        Dim Results = Await OpenFromMenuAsync(Of LKTaskResultViewModelCollection)(Console, "Setup", "TaskResult", 2)
        Await Results.SetCurrentLKViewModelAsync(Results.VMLK.Single(Function(x) x.TaskResultDsc = "Attended"))
        Dim Attended = CType(Console.DisplayContainerViewModel.RecordCardViewModel, TaskResultViewModel)
        Attended.ColourHex = ""
        Await ToolbarAsync(Attended, "SaveRecord")
        Assert.Equal({"Colour Hex Error: Colour Hex cannot be nothing"}, Platform.Errors)
        Await Results.SetCurrentLKViewModelAsync(Results.VMLK.Single(Function(x) x.TaskResultDsc = "Absent"))
        Assert.Equal({"Colour Hex Error: Colour Hex cannot be nothing", "Save: Colour Hex cannot be nothing"}, Platform.Errors)
        Assert.Same(Attended, Console.DisplayContainerViewModel.RecordCardViewModel)
        Using Proxy As New TaskResultProxy
            Assert.Equal("#00FF00", (Await Proxy.GetTaskResultModelAsync(Attended.ItemModel.TaskResult)).Model.ColourHex)
        End Using
    End Function

    <Fact>
    Public Async Function SecondStartReadsTheLocalDatabaseListWithoutAnError() As Task
        Await StoreCustomerAndUserAsync(300102)
        Dim First = XperiosViewModel.DatabaseManagerViewModel
        Assert.True((Await First.InitialiseDatabaseManagerViewModelAsync()).Success)
        Assert.True((Await First.ValidateDataConnectionAsync()).Success)
        Await LocalDatabase.CloseConnections()

        ' The next start finds the cache the first left and offers its database as a favourite.
        Dim Second As New DatabaseManagerViewModel
        XperiosViewModel.DatabaseManagerViewModel = Second
        Assert.True((Await Second.InitialiseDatabaseManagerViewModelAsync()).Success)

        Assert.Empty(Platform.Errors)
        Assert.Equal(300102, Assert.Single(Second.FavoriteDatabaseConnections).CustomerNo)
    End Function

    ''' <summary>
    ''' A theme picked from the popup while a main menu heading is open changes the theme and
    ''' leaves the heading and its menu as they were.
    ''' </summary>
    <Fact>
    Public Async Function ThemePickedFromThePopupLeavesTheOpenMenuHeadingAsItWas() As Task
        Await StoreCustomerAndUserAsync(300103)
        Dim Styles As New TestStyles
        Bootstrapper.Bind(Of Tortenix.Core.ViewModels.IStyleManager)(Styles)
        Dim Console = Await StartAsync()
        Dim Press = CType(Console.MenuBarButtonCommand, Action(Of Object))
        Press("Finance")
        Assert.Equal("Finance", Console.CurrentSelectedMainMenuItem?.ItemKey)
        Dim GridAction = Console.HamburgerMenuGridAction
        Dim Themed As New TaskCompletionSource(Of Boolean)
        AddHandler Console.PropertyChanged, Sub(Sender, e) If e.PropertyName = NameOf(Console.CurrentTheme) Then Themed.TrySetResult(True)

        Press("popup_IGTheme")
        Assert.True(Await Task.WhenAny(Themed.Task, Task.Delay(TimeSpan.FromSeconds(30))) Is Themed.Task, "The theme was not set")
        Await Task.Delay(1000)

        Assert.Equal("IG", Styles.Theme)
        Assert.Equal("Finance", Console.CurrentSelectedMainMenuItem?.ItemKey)
        Assert.Equal(GridAction, Console.HamburgerMenuGridAction)
        Assert.Empty(Platform.Errors)
    End Function

    ''' <summary>The style manager (030's StyleManager in the program): it keeps the theme set.</summary>
    Private Class TestStyles
        Implements Tortenix.Core.ViewModels.IStyleManager

        Public Theme As String = ""

        Public Sub SetStyle(Optional ThemeName As String = "Dark") Implements Tortenix.Core.ViewModels.IStyleManager.SetStyle
            Theme = ThemeName
        End Sub

        Public Function GetCurrentTheme() As String Implements Tortenix.Core.ViewModels.IStyleManager.GetCurrentTheme
            Return Theme
        End Function
    End Class

    ''' <summary>
    ''' The platform's UI calls (030's PlatformHelper in the program): the data folder is the test's
    ''' cache folder, error messages are kept, and every question is answered Yes (or No, while AnswerNo).
    ''' </summary>
    Private Class TestPlatform
        Inherits RealProxy

        Public DataFolder As String
        Public AnswerNo As Boolean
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
                    SyncLock Errors
                        Errors.Add(Method.Args(0) & ": " & If(TryCast(Method.Args(1), IErrorContext)?.Message, If(TryCast(Method.Args(1), Exception)?.Message, Method.Args(1))))
                    End SyncLock
                Case NameOf(IPlatformHelper.DisplayMessage)
                Case NameOf(IPlatformHelper.Question)
                    Result = If(Method.ArgCount = 2, CObj(Not AnswerNo), CObj(1))
                Case NameOf(IPlatformHelper.QuestionAsync)
                    Result = If(Method.ArgCount = 2, CObj(Task.FromResult(True)), CObj(Task.FromResult(1)))
                Case Else
                    Return New ReturnMessage(New NotSupportedException(Method.MethodName), Method)
            End Select
            Return New ReturnMessage(Result, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

    ''' <summary>
    ''' The views (030's ViewLoader in the program): each view is a stand-in that takes its data
    ''' context; the loader's other calls do nothing.
    ''' </summary>
    Private Class TestViews
        Inherits RealProxy

        Public Sub New()
            MyBase.New(GetType(IViewLoader))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Dim Result As Object = If(Method.MethodName.StartsWith("GetMenuItem"), New TestView, Nothing)
            Return New ReturnMessage(Result, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

    Public Class TestView
        Implements IDisplayPanelChild

        Public Property DataContext As Object

        Public Sub SetDataContext(ViewModel As Object) Implements IDisplayPanelChild.SetDataContext
            DataContext = ViewModel
        End Sub
    End Class

    ''' <summary>
    ''' The command factory (030's GenericCommand in the program): a command is its action.
    ''' </summary>
    Private Class TestCommands
        Implements Tortenix.Core.ICommandFactory, Tortenix.Xperios.Core.ICommandFactory

        Public Function CreateCommandInstance(action As Action(Of Object), predicate As Func(Of Object, Boolean)) As Object Implements Tortenix.Core.ICommandFactory.CreateCommandInstance, Tortenix.Xperios.Core.ICommandFactory.CreateCommandInstance
            Return action
        End Function

        Public Function CreateTextChangedCommandInstance(action As Action(Of Object), predicate As Func(Of Object, Boolean)) As Object Implements Tortenix.Core.ICommandFactory.CreateTextChangedCommandInstance, Tortenix.Xperios.Core.ICommandFactory.CreateTextChangedCommandInstance
            Return action
        End Function
    End Class

End Class
