Imports System.IO
Imports System.Reflection
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Text.RegularExpressions
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Bootstrapper = Tortenix.Core.ViewModels.Bootstrapper
Imports ProxyHelper = Tortenix.Xperios.Shared.DataProxy.ProxyHelper
Imports LocalDatabase = Tortenix.Xperios.Shared.DataProxy.LocalDatabase
Imports Xunit

''' <summary>
''' Xperios' database picker, import wizard, users report and support window (WPF, which does not
''' run here): each XAML file is read as XML and its bindings, command keys and resource keys are
''' checked by name against the view model and the themes the program gives it.
''' </summary>
Public Class ViewsAndRepliesXamlTests

    Private Shared ReadOnly Root As String = FindRoot()
    Private Shared ReadOnly BindingPath As New Regex("^\{Binding(?:\s+(?:Path=)?([\w.]+)(?=\s*[,}]))?")
    Private Shared ReadOnly UsedKey As New Regex("\{(?:Static|Dynamic)Resource\s+([^\s,{}=]+)\s*\}")

    <Fact>
    Public Sub ViewsBindOnlyMembersOfTheirViewModels()
        Dim Missing As New List(Of String)
        For Each View In {("030_TortenixXperiosWPF/src/winDatabaseManager.xaml", GetType(DatabaseManagerViewModel)),
                          ("025_Tortenix/src/winsupportoptions.xaml", GetType(DatabaseManagerViewModel)),
                          ("030_TortenixXperiosWPF/src/DataImportView.xaml", GetType(DataImportViewModel)),
                          ("030_TortenixXperiosWPF/src/UsersReportView.xaml", GetType(UsersReportViewModel)),
                          ("030_TortenixXperiosWPF/src/ReportContainerView.xaml", GetType(UsersReportViewModel))}
            For Each Bound In Bindings(Markup(View.Item1))
                If Not Resolves(View.Item2, Bound) Then Missing.Add($"{Path.GetFileName(View.Item1)}: {Bound}")
            Next
        Next
        Assert.True(Missing.Count = 0, "Bound to nothing: " & String.Join(", ", Missing))
        ' The users report names itself and what it lists; its container reads it and shows its rows.
        Assert.Equal({"ItemTypeDsc", "ReportExplanation"}, Bindings(Markup("030_TortenixXperiosWPF/src/UsersReportView.xaml")).ToArray())
        Assert.Contains("DisplayReportCommand", Bindings(Markup("030_TortenixXperiosWPF/src/ReportContainerView.xaml")))
        Assert.Contains("InsightViewModel", Bindings(Markup("030_TortenixXperiosWPF/src/ReportContainerView.xaml")))
    End Sub

    <Fact>
    Public Sub SupportWindowsMergeTheThemesThatHoldTheirKeysBeforeTheirMarkupLoads()
        Dim Folder = Path.Combine(Root, "025_Tortenix", "src")
        Dim Project = File.ReadAllText(Path.Combine(Folder, "Tortenix.vbproj"))
        For Each Window In {"winsupportoptions", "windebugoptions"}
            Dim Code = File.ReadAllText(Directory.GetFiles(Folder).Single(Function(f) Path.GetFileName(f).Equals(Window & ".xaml.vb", StringComparison.OrdinalIgnoreCase)))
            Dim Constructor = Code.Substring(Code.IndexOf("Sub New()"))
            Assert.True(Constructor.IndexOf("MergedDictionaries.Add") >= 0 AndAlso Constructor.IndexOf("MergedDictionaries.Add") < Constructor.IndexOf("InitializeComponent()"), Window & " loads its markup before it merges the themes")
            Dim Keys As New HashSet(Of String)
            For Each Theme As Match In Regex.Matches(Regex.Replace(Code, "\{""(\w+)""\}", "$1"), "pack://application:,,,/Tortenix\.Core\.WPF;component/([^""]+\.xaml)")
                Keys.UnionWith(Markup("026_TortenixCoreWPF/src/" & Theme.Groups(1).Value).Descendants().Select(Function(e) e.Attribute(XName.Get("Key", "http://schemas.microsoft.com/winfx/2006/xaml"))?.Value).Where(Function(k) k IsNot Nothing))
            Next
            Dim Doc = Markup("025_Tortenix/src/" & Window & ".xaml")
            Dim Used = Doc.Descendants().SelectMany(Function(e) e.Attributes()).SelectMany(Function(a) UsedKey.Matches(a.Value).Cast(Of Match)).Select(Function(m) m.Groups(1).Value).Distinct().ToArray()
            Assert.Equal({"BackgroundBrush", "CancelButtonStyle", "OkButtonStyle", "BorderBrush", "Hdr1"}, Used)
            Assert.Empty(Used.Except(Keys))
            ' The support window's buttons close it, or close it and end the start (the splash hands it its CloseAction).
            If Window = "winsupportoptions" Then Assert.Equal({"QuitSupportOptions", "CloseSupportOptions"}, CommandKeys(Doc))
            ' Its icon is the program's resource, as the markup addresses it from the application's root.
            For Each Picture In Doc.Descendants().Where(Function(e) e.Name.LocalName = "Image")
                Dim Resource = New Uri(New Uri("http://application/" & Window & ".xaml"), Picture.@Source).AbsolutePath.TrimStart("/"c)
                Assert.True(File.Exists(Path.Combine(Folder, Resource)) AndAlso Project.Contains($"<Resource Include=""{Resource.Replace("/", "\")}"""), Window & " shows " & Resource & ", which the program does not hold")
            Next
        Next
    End Sub

    <Fact>
    Public Sub EveryRecordCardEntryOfTheMenuOpensARecordCard()
        Dim Menu = XDocument.Load(Path.Combine(Root, "013_TortenixXperiosViewModels", "src", "Menu.xml"))
        Dim ViewModels = GetType(ConsoleViewModel).Assembly
        Dim NoCard = Menu.Descendants("MenuItem").Where(Function(e) e.@ItemType = "RecordCard").Select(Function(e) e.@ItemKey).
            Where(Function(k) Not GetType(IRecordCardBaseViewModel).IsAssignableFrom(ViewModels.GetType("Tortenix.Xperios.ViewModels." & k & "ViewModel", True))).ToArray()
        Assert.Empty(NoCard)
    End Sub

    Friend Shared Function Markup(RelativePath As String) As XDocument
        Return XDocument.Load(Path.Combine(Root, RelativePath))
    End Function

    ''' <summary>
    ''' The paths bound against the view's data context: those of elements outside an item template,
    ''' bound to no other source.
    ''' </summary>
    Friend Shared Function Bindings(Doc As XDocument) As IEnumerable(Of String)
        Return From e In Doc.Descendants() Where Not e.Ancestors().Any(Function(a) a.Name.LocalName = "DataTemplate")
               From a In e.Attributes() Where Not a.Value.Contains("RelativeSource") AndAlso Not a.Value.Contains("ElementName")
               Let Found = BindingPath.Match(a.Value) Where Found.Success AndAlso Found.Groups(1).Success Select Found.Groups(1).Value
    End Function

    ''' <summary>The command keys that the view's buttons send to its view model's MenuBarButtonCommand.</summary>
    Friend Shared Function CommandKeys(Doc As XDocument) As String()
        Return Doc.Descendants().Where(Function(e) e.Name.LocalName = "Button" AndAlso e.@Command = "{Binding MenuBarButtonCommand}").Select(Function(e) e.@CommandParameter).ToArray()
    End Function

    Private Shared Function Resolves(ViewModel As Type, BoundPath As String) As Boolean
        For Each Member In BoundPath.Split("."c)
            Dim Found = {ViewModel}.Concat(ViewModel.GetInterfaces()).Select(Function(t) t.GetProperty(Member)).FirstOrDefault(Function(p) p IsNot Nothing)
            If Found Is Nothing Then Return False
            ViewModel = Found.PropertyType
        Next
        Return True
    End Function

    Private Shared Function FindRoot() As String
        Dim Folder As String = Path.GetDirectoryName(GetType(ViewsAndRepliesXamlTests).Assembly.Location)
        Do Until File.Exists(Path.Combine(Folder, "Tortenix.slnx"))
            Folder = Path.GetDirectoryName(Folder)
        Loop
        Return Folder
    End Function

End Class

''' <summary>
''' The same views' jobs and the console's replies, run through the program's view models against
''' the data server's stand-in (stubs/DataServer) and the sign-in stand-in (stubs/SignIn): the user
''' signs in and picks a database as winSplash lets them, and the console opens what its menu names.
''' The views are stand-ins that take their data context; questions are answered as Answer says.
''' </summary>
<Collection("LocalDatabase")>
Public Class ViewsAndRepliesTests
    Inherits XperiosStandInTests
    Implements IDisposable

    Private ReadOnly ZendevioID As Guid = Guid.NewGuid
    Private ReadOnly Answers As New AnsweringPlatform

    Public Sub New()
        MyBase.New("views", 700000)
        Answers.DataFolder = Path.Combine(Folder, "cache")
        Directory.CreateDirectory(Answers.DataFolder)
        Bootstrapper.PlatformHelper = CType(Answers.GetTransparentProxy(), IPlatformHelper)
        Bootstrapper.Bind(Of Tortenix.Core.ICommandFactory)(New TestCommands)
        Bootstrapper.Bind(Of Tortenix.Xperios.Core.ICommandFactory)(New TestCommands)
        Bootstrapper.Bind(Of IViewLoader)(CType(New MenuItemViews().GetTransparentProxy(), IViewLoader))
        Bootstrapper.ZendevioAuthentication = New SignIn.ZendevioAuthentication With {
            .SignInUser = New SignIn.ZendevioClaim With {.ZendevioID = ZendevioID, .Email = "r.iles@alder.example", .FirstName = "Rae", .Surname = "Iles", .ZendevioRole = "User"}}
        XperiosViewModel.CurrentCustomerModel = Nothing
        XperiosViewModel.CurrentUserModel = Nothing
        XperiosViewModel.CurrentConfiguration = Nothing
        XperiosViewModel.WebView2Version = "130.0.0.0"
    End Sub

    Public Shadows Sub Dispose() Implements IDisposable.Dispose
        Bootstrapper.ZendevioAuthentication = Nothing
        MyBase.Dispose()
    End Sub

    <Fact>
    Public Async Function PickerListsTheUsersDatabasesAndOpensTheOneChosen() As Task
        ' The window: the databases, the one chosen and an Open button that sends "Open".
        Dim Window = ViewsAndRepliesXamlTests.Markup("030_TortenixXperiosWPF/src/winDatabaseManager.xaml")
        Dim List = Window.Descendants().Single(Function(e) e.Name.LocalName = "ListBox")
        Assert.Equal({"{Binding AvailableDatabaseConnections}", "{Binding SelectedDataConnection}", NameOf(DataConnection.ConnectionName)}, {List.@ItemsSource, List.@SelectedItem, List.@DisplayMemberPath})
        Assert.Equal({"Open"}, ViewsAndRepliesXamlTests.CommandKeys(Window))

        Await StoreCustomerAsync(700102, "Birch Music Service")
        Await StoreCustomerAsync(700101, "Alder Music Service")
        Dim Manager = XperiosViewModel.DatabaseManagerViewModel
        Assert.True((Await Manager.InitialiseDatabaseManagerViewModelAsync()).Success)
        Dim Closed As New TaskCompletionSource(Of Boolean)
        Manager.CloseAction = Sub() Closed.TrySetResult(True)
        Assert.Equal({"Alder Music Service (700101)", "Birch Music Service (700102)"}, Manager.AvailableDatabaseConnections.Select(Function(x) x.ConnectionName).ToArray())

        Manager.SelectedDataConnection = Manager.AvailableDatabaseConnections(1)
        CType(Manager.MenuBarButtonCommand, Action(Of Object))("Open")

        Assert.Same(Closed.Task, Await Task.WhenAny(Closed.Task, Task.Delay(TimeSpan.FromSeconds(60))))
        Assert.Empty(Answers.Errors)
        Assert.False(Manager.Cancelled)
        Assert.Equal(700102, ProxyHelper.CustomerNo)
        Assert.Equal(700102, XperiosViewModel.CurrentCustomerModel.CustomerNo)
        Assert.True(CType(XperiosViewModel.ConsoleViewModel, ConsoleViewModel).DatabaseIsOpen)
    End Function

    <Fact>
    Public Async Function ImportWizardsButtonsEachSendAKeyTheWizardActsOn() As Task
        Dim Keys = ViewsAndRepliesXamlTests.CommandKeys(ViewsAndRepliesXamlTests.Markup("030_TortenixXperiosWPF/src/DataImportView.xaml"))
        Assert.Equal({"Back", "Commit", "CrossRef", "ExportTemplates", "Forward", "GroupExport", "ImportTemplates", "InstrumentExport", "OrganisationExport",
                      "ProspectusExport", "PupilActivityExport", "SchoolActivityExport", "SchoolExport", "StudyExport", "TeacherExport", "Validate"}, Keys.OrderBy(Function(k) k).ToArray())
        ' A key the wizard acts on changes what it shows in some stage, beyond what a key it ignores changes.
        Dim Ignored = Await ChangedAsync("NoSuchKey")
        For Each Key In Keys
            Assert.True((Await ChangedAsync(Key)).Except(Ignored).Any(), Key & " reaches nothing in the wizard")
        Next
        Assert.Empty(Answers.Errors)
    End Function

    <Fact>
    Public Async Function ImportWizardsBackFromCommitReturnsToTheCrossReferenceWithItsSheets() As Task
        Dim Wizard As New DataImportViewModel With {.ImportStage = DataImportViewModel.ImportStageEnum.Commit}
        Wizard.ImportSpreadSheets.Add(CType(New SheetStandIn().GetTransparentProxy(), ISpreadsheetImportViewModel))

        Await Wizard.MenuBarButtonCommandExecuteAsync("Back")

        Assert.Equal(DataImportViewModel.ImportStageEnum.CrossRef, Wizard.ImportStage)
        Assert.Single(Wizard.ImportSpreadSheets)
        Assert.Empty(Answers.Errors)
    End Function

    <Fact>
    Public Async Function IssueEntryOpensTheIssuesOfTheAssistanceManager() As Task
        Dim Console = Await StartConsoleAsync("Issue")

        Press(Console, "Setup")
        Press(Console, "Issue")

        Await UntilAsync(Function() Console.DisplayMode = ConsoleViewDisplayModeEnum.UtilityDisplay OrElse Not Answers.Errors.IsEmpty)
        Assert.Empty(Answers.Errors)
        Dim Assistant = Assert.IsType(Of AssistantViewModel)(Console.DisplayContainerViewModel.MainDisplayPanel.ViewModel)
        Assert.True(Assistant.IssueViewModelCollection.InView)
    End Function

    <Fact>
    Public Async Function ListThatFailsToLoadShowsItsError() As Task
        ' The customer's database has never held a credit reason, so the cache has no table for its list.
        Dim Console = Await StartConsoleAsync("CreditReason")

        Press(Console, "Finance")
        Press(Console, "CreditReason")

        Await UntilAsync(Function() Not Answers.Errors.IsEmpty)
        Assert.StartsWith("Load Lookup: ", Assert.Single(Answers.Errors))
        Assert.Contains("tblCreditReason", Answers.Errors.Single())
    End Function

    <Fact>
    Public Async Function AddThatTheUserCancelsIsReportedAsNotMade() As Task
        Dim Key = Await StoreCustomerAsync(700301, "Cedar Music Service", "TaskResult")
        Using Proxy As New TaskResultProxy(Key)
            Assert.True((Await Proxy.UpdateTaskResultModelAsync(New TaskResultModel With {.TaskResultDsc = "Attended", .ColourHex = "#00FF00"})).Success)
        End Using
        Dim Console = Await StartConsoleAsync()
        Press(Console, "Setup")
        Press(Console, "TaskResult")
        Await UntilAsync(Function() TryCast(Console.DisplayContainerViewModel?.RecordCardViewModel, TaskResultViewModel)?.TaskResultDsc = "Attended")
        Dim Card = CType(Console.DisplayContainerViewModel.RecordCardViewModel, TaskResultViewModel)
        Assert.True((Await Card.ProcessCommandAsync("AddRecord")).Success)
        Card.TaskResultDsc = "Absent"

        ' Asked whether to save the changed new record first, the user cancels: no other record is made.
        Answers.Answer = -1
        Dim Reply = Await Card.ProcessCommandAsync("AddRecord")

        Assert.False(Reply.Success)
        Assert.Equal("The new record was not added", Reply.ErrorContext.Message)
        Assert.Equal("Absent", Card.TaskResultDsc)
        Assert.True(Card.Modified)
    End Function

    ''' <summary>
    ''' A customer in the master database with the signed-in user's association, and in its own
    ''' database the user, with read and write on the functions named, and its configuration.
    ''' </summary>
    Private Async Function StoreCustomerAsync(CustomerNo As Integer, Name As String, ParamArray FunctionKeys As String()) As Task(Of String)
        Dim Stored As New CustomerModel With {.CustomerNo = CustomerNo, .APIKey0 = Guid.NewGuid, .DatabaseMinorVersion = 12, .Status = CustomerModel.StatusEnum.Configured}
        Stored.ContactModel.ContactID = Stored.CustomerID
        Stored.ContactModel.ContactName = Name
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
        User.ContactModel.ContactName = "Rae Iles"
        User.ContactModel.ZendevioContactID = ZendevioID
        Using Proxy As New ContactProxy(Key)
            Assert.True((Await Proxy.UpdateContactModelAsync(User.ContactModel)).Success)
        End Using
        Using Proxy As New UserProxy(Key)
            Assert.True((Await Proxy.UpdateUserModelAsync(User)).Success)
        End Using
        Using Proxy As New ConfigurationProxy(Key)
            Assert.True((Await Proxy.UpdateConfigurationModelAsync(New ConfigurationModel With {.BusinessName = Name, .UseCreditReason = True})).Success)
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
        Return Key
    End Function

    ''' <summary>
    ''' winSplash's start with the one database (stored first unless the test stored it, with rights
    ''' on the functions named): the pick, the console, and the first sync of the new cache, which
    ''' builds the menu; then the sync loop is stopped as CloseDatabaseAsync stops it.
    ''' </summary>
    Private Async Function StartConsoleAsync(ParamArray FunctionKeys As String()) As Task(Of ConsoleViewModel)
        If FunctionKeys.Length > 0 Then Await StoreCustomerAsync(700201, "Alder Music Service", FunctionKeys)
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
        Return Console
    End Function

    Private Shared Sub Press(Console As ConsoleViewModel, Key As String)
        CType(Console.MenuBarButtonCommand, Action(Of Object))(Key)
    End Sub

    Private Shared Async Function UntilAsync(Condition As Func(Of Boolean)) As Task
        Dim Deadline = Date.Now.AddSeconds(30)
        Do Until Condition()
            Assert.True(Date.Now < Deadline, "Timed out")
            Await Task.Delay(50)
        Loop
    End Function

    ''' <summary>
    ''' The wizard's properties that a key changes, in each of its stages (with one sheet open from the
    ''' validation on, as CrossRef and Commit need one).
    ''' </summary>
    Private Shared Async Function ChangedAsync(Key As String) As Task(Of HashSet(Of String))
        Dim Changed As New HashSet(Of String)
        For Each Stage As DataImportViewModel.ImportStageEnum In [Enum].GetValues(GetType(DataImportViewModel.ImportStageEnum))
            Dim Wizard As New DataImportViewModel With {.ImportStage = Stage}
            If Stage >= DataImportViewModel.ImportStageEnum.Validate Then Wizard.ImportSpreadSheets.Add(CType(New SheetStandIn().GetTransparentProxy(), ISpreadsheetImportViewModel))
            AddHandler Wizard.PropertyChanged, Sub(Sender, e) Changed.Add(Stage & ":" & e.PropertyName)
            Await Wizard.MenuBarButtonCommandExecuteAsync(Key)
        Next
        Return Changed
    End Function

    ''' <summary>The platform stand-in that also names the data folder and answers questions (1 Yes, -1 Cancel).</summary>
    Private Class AnsweringPlatform
        Inherits TestPlatform

        Public DataFolder As String
        Public Answer As Integer = 1

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Select Case Method.MethodName
                Case NameOf(IPlatformHelper.ApplicationDataFolder)
                    Return New ReturnMessage(DataFolder, Nothing, 0, Method.LogicalCallContext, Method)
                Case NameOf(IPlatformHelper.Question)
                    Return New ReturnMessage(If(Method.ArgCount = 2, CObj(Answer = 1), CObj(Answer)), Nothing, 0, Method.LogicalCallContext, Method)
            End Select
            Return MyBase.Invoke(Message)
        End Function
    End Class

    ''' <summary>A sheet of the import wizard whose passes all succeed at once.</summary>
    Private Class SheetStandIn
        Inherits RealProxy

        Public Sub New()
            MyBase.New(GetType(ISpreadsheetImportViewModel))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Dim Returns = CType(Method.MethodBase, MethodInfo).ReturnType
            Dim Result As Object = If(Returns Is GetType(Task(Of Boolean)), Task.FromResult(True),
                                   If(Returns Is GetType(Task), Task.CompletedTask,
                                   If(Returns.IsValueType AndAlso Returns IsNot GetType(Void), Activator.CreateInstance(Returns), Nothing)))
            Return New ReturnMessage(Result, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

End Class
