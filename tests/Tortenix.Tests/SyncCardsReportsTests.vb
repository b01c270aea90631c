Imports System.IO
Imports System.Runtime.Remoting.Messaging
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Bootstrapper = Tortenix.Core.ViewModels.Bootstrapper
Imports DatabaseConnection = Tortenix.Xperios.Shared.DataProxy.DatabaseConnection
Imports LocalDatabase = Tortenix.Xperios.Shared.DataProxy.LocalDatabase
Imports SyncCacheManagerProxy = Tortenix.Xperios.Shared.DataProxy.SyncCacheManagerProxy
Imports Xunit

''' <summary>
''' Issue 38, as a new user meets it against the data server's stand-in (stubs/DataServer): the
''' console's start (the pick, the first sync that fills the new cache and builds the menu), record
''' cards opened from the menu and added through their toolbar, and the report screens' rows.
''' </summary>
<Collection("LocalDatabase")>
Public Class SyncCardsReportsTests
    Inherits XperiosStandInTests
    Implements IDisposable

    Private ReadOnly ZendevioID As Guid = Guid.NewGuid
    Private ReadOnly UIThreadContext As Threading.SynchronizationContext = Bootstrapper.UIThread_Context
    Private ReadOnly Answers As New FolderPlatform

    Public Sub New()
        MyBase.New("issue38", 880000)
        Answers.DataFolder = Path.Combine(Folder, "cache")
        Directory.CreateDirectory(Answers.DataFolder)
        Bootstrapper.PlatformHelper = CType(Answers.GetTransparentProxy(), IPlatformHelper)
        Bootstrapper.Bind(Of Tortenix.Core.ICommandFactory)(New TestCommands)
        Bootstrapper.Bind(Of Tortenix.Xperios.Core.ICommandFactory)(New TestCommands)
        Bootstrapper.Bind(Of IViewLoader)(CType(New MenuItemViews().GetTransparentProxy(), IViewLoader))
        Bootstrapper.Bind(Of Func(Of IUpdateableViewModel, IImageManagerViewModel))(Function(Parent) New ImageManagerViewModel(Parent))
        Bootstrapper.ZendevioAuthentication = New SignIn.ZendevioAuthentication With {
            .SignInUser = New SignIn.ZendevioClaim With {.ZendevioID = ZendevioID, .Email = "r.lane@fenwick.example", .FirstName = "Rae", .Surname = "Lane", .ZendevioRole = "User"}}
        XperiosViewModel.WebView2Version = "130.0.0.0"
        Bootstrapper.UIThread_Context = New Threading.SynchronizationContext
    End Sub

    Public Shadows Sub Dispose() Implements IDisposable.Dispose
        Bootstrapper.ZendevioAuthentication = Nothing
        Bootstrapper.UIThread_Context = UIThreadContext
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' The customer with the signed-in user's association, and in its database the user with read and
    ''' write on the cards named, the configuration (all modules) and the rows Store writes; then
    ''' winSplash's start with the one database (the pick, the console, the first sync of the new cache,
    ''' which builds the menu), the sync loop stopped after it.
    ''' </summary>
    Private Async Function StartConsoleAsync(Store As Func(Of String, Task), ParamArray FunctionKeys As String()) As Task(Of ConsoleViewModel)
        Dim Stored As New CustomerModel With {.CustomerNo = 880101, .APIKey0 = Guid.NewGuid, .DatabaseMinorVersion = 12, .Status = CustomerModel.StatusEnum.Configured}
        Stored.ContactModel.ContactID = Stored.CustomerID
        Stored.ContactModel.ContactName = "Fenwick Music Service"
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
        User.ContactModel.ContactName = "Rae Lane"
        User.ContactModel.ZendevioContactID = ZendevioID
        Using Proxy As New ContactProxy(Key)
            Assert.True((Await Proxy.UpdateContactModelAsync(User.ContactModel)).Success)
        End Using
        Using Proxy As New UserProxy(Key)
            Assert.True((Await Proxy.UpdateUserModelAsync(User)).Success)
        End Using
        Using Proxy As New ConfigurationProxy(Key)
            Assert.True((Await Proxy.UpdateConfigurationModelAsync(New ConfigurationModel With {.BusinessName = "Fenwick Music Service", .Modules = &HFFFF, .StartAcademicYearMonth = 9, .NoOfTerms = 3})).Success)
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
    ''' Presses a heading of the menu (unless it is open) and then its entry, as the menu's buttons
    ''' do, and waits until the entry's card is shown.
    ''' </summary>
    Private Async Function OpenCardAsync(Console As ConsoleViewModel, Heading As String, Entry As String) As Task(Of IRecordCardBaseViewModel)
        Dim Press = CType(Console.MenuBarButtonCommand, Action(Of Object))
        If Console.CurrentSelectedMainMenuItem?.ItemKey <> Heading Then
            Press(Heading)
            Await UntilAsync(Function() Console.CurrentSelectedMainMenuItem?.ItemKey = Heading, Heading & " did not open")
        End If
        ' A heading of one entry opens it at once.
        If Console.CurrentSelectedMainMenuItem.ChildItems.Count > 1 Then Press(Entry)
        Await UntilAsync(Function() Console.DisplayContainerViewModel.RecordCardViewModel?.GetType.Name = Entry & "ViewModel", Entry & " did not open: " & String.Join("; ", Answers.Errors))
        Return Console.DisplayContainerViewModel.RecordCardViewModel
    End Function

    ''' <summary>
    ''' The first sync of a new cache over a server whose tables hold study items and tables (the Table
    ''' and StudyItem proxies are found by name and set up through 039's base): each table the server
    ''' lists is made in the cache and its rows come down, those after StudyItem too.
    ''' </summary>
    <Fact>
    Public Async Function FirstSyncMakesEveryTableOfTheServerWithItsStudyItemAndTableRows() As Task
        Dim Listed As IEnumerable(Of String) = Nothing
        Dim Console = Await StartConsoleAsync(
            Async Function(Key)
                Using Proxy As New StudyItemProxy(Key)
                    Assert.True((Await Proxy.UpdateStudyItemModelAsync(New StudyItemModel With {.StudyItem = Guid.NewGuid, .StudyItemDsc = "Workbook", .Cost = 12})).Success)
                End Using
                Using Proxy As New TableProxy(Key)
                    Assert.True((Await Proxy.UpdateTableAsync(New TableModel With {.TableID = Guid.NewGuid, .TableName = "Pupil"})).Success)
                End Using
                ' The tables the first sync of a new cache is given (all changed since 2000).
                Using Proxy As New SyncCacheManagerProxy With {.APIKey = Key}
                    Listed = (Await Proxy.GetCacheChangedListAsync(New Date(2000, 1, 1), True)).ReplyObject.CacheList.Select(Function(t) t.TableName).ToList()
                End Using
            End Function)

        Assert.Empty(Console.ListNotifications.Where(Function(n) n.NotificationType = Tortenix.Xperios.Core.TortenixCoreEnums.NotificationTypeEnum.Error_Notification).Select(Function(n) n.NotificationDsc))
        Assert.Empty(Answers.Errors)
        Assert.Contains("User", Listed)
        Using Cache As New DatabaseConnection
            For Each Table In Listed
                Assert.True(LocalDatabase.TableExists("tbl" & Table, Cache.Connection).ReplyObject, Table)
            Next
        End Using
        Using Proxy As New StudyItemProxy
            Assert.Equal("Workbook", Assert.Single((Await Proxy.StudyItemLookupAsync()).ModelList).StudyItemDsc)
        End Using
        Using Proxy As New TableProxy
            Assert.Equal("Pupil", Assert.Single((Await Proxy.TableLookupAsync()).ModelList).TableName)
        End Using
        Using Proxy As New UserProxy
            Assert.Equal("Blue", Assert.Single((Await Proxy.UserLookupAsync()).ModelList).Theme)
        End Using
    End Function

    ''' <summary>
    ''' Each card opens from the menu with no error (its toolbar asks the card's parts at once), and a
    ''' new record is added through its toolbar, named and saved: the study on a service type of the
    ''' study category stored first, which its card's list offers.
    ''' </summary>
    <Fact>
    Public Async Function RecordCardsOfTheMenuAddAndSaveANewRecordThroughTheirToolbar() As Task
        Dim Console = Await StartConsoleAsync(
            Async Function(Key)
                Using Proxy As New ServiceTypeProxy(Key)
                    Assert.True((Await Proxy.UpdateServiceTypeModelAsync(New ServiceTypeModel With {.ServiceTypeDsc = "Short Courses", .ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.StudyCategoryType})).Success)
                End Using
            End Function, "AcademicYear", "ActivityRate", "Prospectus", "ServiceType", "Study")
        ' The stand-in makes a table only once it is used; the cache's tables are made as the first sync
        ' makes a customer's (DatabaseManagerViewModel.ValidateTable).
        For Each Proxy In GetType(ContactProxy).Assembly.GetTypes().Where(Function(t) t.GetMethod("ValidateLocalTable", Type.EmptyTypes) IsNot Nothing AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing)
            Proxy.GetMethod("ValidateLocalTable", Type.EmptyTypes).Invoke(Activator.CreateInstance(Proxy), Nothing)
        Next

        For Each Entry In {({"Setup", "AcademicYear", "AcademicYearDsc"}), ({"Setup", "ActivityRate", "ActivityRateDsc"}), ({"Tuition", "Prospectus", "ProspectusDsc"}), ({"Tuition", "ServiceType", "ServiceTypeDsc"}), ({"Studies", "Study", "StudyDsc"})}
            Answers.Clear()
            Dim Card As Object = Await OpenCardAsync(Console, Entry(0), Entry(1))
            Await UntilAsync(Function() Card.ToolbarCoordinator.CallList.Count = 0, Entry(1) & "'s toolbar was not shown")
            Await ToolbarAsync(Card, "AddRecord")
            Assert.True(Card.ItemModel IsNot Nothing AndAlso Card.ItemModel.IsAdded, Entry(1) & ": " & String.Join("; ", Answers.Errors))
            CallByName(Card, Entry(2), CallType.Let, "New " & Entry(1))
            If Entry(1) = "ServiceType" Then
                Card.FromEmail = "office@fenwick.example"
                Card.ReplyEmail = "office@fenwick.example"
            End If
            If Entry(1) = "Study" Then
                Card.StudyCode = "NEW-1"
                Card.ServiceType_ServiceTypeLK = CType(Card.AvailableServiceTypeLK, List(Of LKServiceTypeViewModel)).Single(Function(x) x.ServiceTypeDsc = "Short Courses")
            End If
            Await ToolbarAsync(Card, "SaveRecord")
            Assert.True(Answers.Errors.IsEmpty, Entry(1) & ": " & String.Join("; ", Answers.Errors))
            Assert.False(Card.Modified, Entry(1))
        Next

        ' Each new record stands on the server.
        Using Proxy As New AcademicYearProxy
            Assert.Contains("New AcademicYear", (Await Proxy.GetAcademicYearModelListAsync()).ModelList.Select(Function(x) x.AcademicYearDsc))
        End Using
        Using Proxy As New ActivityRateProxy
            Assert.Contains("New ActivityRate", (Await Proxy.GetActivityRateModelListAsync()).ModelList.Select(Function(x) x.ActivityRateDsc))
        End Using
        Using Proxy As New ProspectusProxy
            Assert.Contains("New Prospectus", (Await Proxy.GetProspectusModelListAsync()).ModelList.Select(Function(x) x.ProspectusDsc))
        End Using
        Using Proxy As New ServiceTypeProxy
            Assert.Contains("New ServiceType", (Await Proxy.GetServiceTypeModelListAsync()).ModelList.Select(Function(x) x.ServiceTypeDsc))
        End Using
        Using Proxy As New StudyProxy
            Assert.Equal("NEW-1", Assert.Single((Await Proxy.GetStudyModelListAsync()).ModelList).StudyCode)
        End Using
    End Function

    ''' <summary>
    ''' The report is displayed as its screen's Display Report shows it (as ReportTests does), with no
    ''' error shown; each page's lines as the page shows them (a line's labels, left to right).
    ''' </summary>
    Private Async Function DisplayAsync(Report As ReportBaseViewModel) As Task(Of List(Of String))
        Assert.True(Await Report.PreviewReportAsync(), String.Join(" | ", Answers.Errors))
        Assert.True(Answers.Errors.IsEmpty, String.Join(" | ", Answers.Errors))
        Dim Workspace = Report.InsightViewModel.InsightWorkspaceViewModels.OfType(Of InsightWorkspaceDataViewModel).Single()
        Dim Document = Workspace.InsightDocumentViewModelList.OfType(Of InsightDocumentReportViewModel).Single()
        Return Document.InsightDocumentDataList.SelectMany(Function(d) d.InsightRenderDocument.Pages).
            SelectMany(Function(p) p.Children.OfType(Of InsightRenderLabel).Where(Function(l) Not String.IsNullOrEmpty(l.Text)).
                GroupBy(Function(l) l.Top).OrderBy(Function(g) g.Key).
                Select(Function(g) String.Join(" | ", g.OrderBy(Function(l) l.Left).Select(Function(l) l.Text)))).ToList()
    End Function

    Private Shared Async Function StoreContactAsync(Contact As ContactModel) As Task(Of Guid)
        Using Proxy As New ContactProxy
            Assert.True((Await Proxy.UpdateContactModelAsync(Contact)).Success)
        End Using
        Return Contact.ContactID
    End Function

    ''' <summary>
    ''' The report screens of the menu over a ledger, card schedules and a teacher's diary: a part-paid
    ''' invoice's lines each show their share of its paid value; card transactions and scheduled card
    ''' payments name a debtor that is an organisation by its name; the diary's start and end are times.
    ''' </summary>
    <Fact>
    Public Async Function ReportsShowLinesPaidShareOrganisationDebtorsAndDiaryTimes() As Task
        Await PickDatabaseAsync()
        Dim Marsh = Await StoreContactAsync(New ContactModel With {.ContactName = "Ann Marsh", .FirstName = "Ann", .LastName = "Marsh", .Individual = True})
        Dim Trust = Await StoreContactAsync(New ContactModel With {.ContactName = "Harbour Trust", .Individual = False})
        ' Marsh's invoice of 150 (lines of 100 and 50), of which 60 is paid; the trust's invoice, paid by card.
        Dim Lessons As New DLInvoiceModel With {.TransNo = 1, .TransDate = Date.Today.AddDays(-20), .Debtor = Marsh, .TransValue = 150, .Status = "N", .InvoiceHeading = "Lessons"}
        Lessons.DLInvoiceLineModels.Add(New DLInvoiceLineModel With {.TransID = Lessons.TransID, .TransLineNo = 1, .GoodsValue = 100, .Narrative = "Violin"})
        Lessons.DLInvoiceLineModels.Add(New DLInvoiceLineModel With {.TransID = Lessons.TransID, .TransLineNo = 2, .GoodsValue = 50, .Narrative = "Theory"})
        Dim Hire As New DLInvoiceModel With {.TransNo = 2, .TransDate = Date.Today.AddDays(-2), .Debtor = Trust, .TransValue = 80, .Status = "N", .InvoiceHeading = "Hall hire"}
        Using Proxy As New DLInvoiceProxy
            Assert.True((Await Proxy.UpdateDLInvoiceModelListAsync(New List(Of DLInvoiceModel) From {Lessons, Hire})).Success)
        End Using
        Using Proxy As New DLReceiptProxy
            Assert.True((Await Proxy.UpdateDLReceiptModelAsync(New DLReceiptModel With {.TransID = Guid.NewGuid, .TransNo = 1, .TransDate = Date.Today.AddDays(-10), .Debtor = Marsh, .TransValue = 60, .Status = "A", .InvoiceTransID = Lessons.TransID})).Success)
        End Using
        Using Proxy As New CardTransactionProxy
            Assert.True((Await Proxy.UpdateCardTransactionModelAsync(New CardTransactionModel With {.CardTransaction = Guid.NewGuid, .TransDate = Date.Today, .TransValue = 80, .Status = "S", .InvoiceTransID = Hire.TransID, .CardTransRef = "CT-1"})).Success)
        End Using
        Dim Plan As New PaymentScheduleModel With {.Debtor = Trust, .Status = "A", .CardAttached = True, .CardTransRef = "SCH-1"}
        Using Proxy As New PaymentScheduleProxy
            Assert.True((Await Proxy.UpdatePaymentScheduleModelAsync(Plan)).Success)
        End Using
        Using Proxy As New PaymentScheduleLineProxy
            Assert.True((Await Proxy.UpdatePaymentScheduleLineModelAsync(New PaymentScheduleLineModel With {.PaymentSchedule = Plan.PaymentSchedule, .Amount = 40, .Status = "P", .ScheduleDate = Date.Today, .DueDate = Date.Today})).Success)
        End Using
        Dim Voss = Await StoreContactAsync(New ContactModel With {.ContactName = "Lena Voss", .FirstName = "Lena", .LastName = "Voss", .Individual = True})
        Using Proxy As New TeacherProxy
            Assert.True((Await Proxy.UpdateTeacherModelAsync(New TeacherModel With {.TeacherID = Voss})).Success)
        End Using
        Dim Lesson = Date.Today.AddDays(2).AddHours(10.5)
        Using Proxy As New DiaryProxy
            Assert.True((Await Proxy.UpdateDiaryModelAsync(New DiaryModel With {.Owner = Voss, .TeacherID = Voss, .StartDateTime = Lesson, .Duration = 45})).Success)
        End Using

        ' Each line of the invoice paid its share of the 60 paid: 40 of 100 and 20 of 50.
        Dim Detailed = Await DisplayAsync(New rptDebtorBalancesViewModel With {.DebtorBalances = False, .OutstandingInvoicesDetailed = True, .ToDate = Date.Today})
        Assert.Equal({$"1 | {Lessons.TransDate:dd-MMM-yy} | 150.00 | 60.00 | 100.00 | 40.00 | Lessons | Violin | Marsh",
                      $"1 | {Lessons.TransDate:dd-MMM-yy} | 150.00 | 60.00 | 50.00 | 20.00 | Lessons | Theory | Marsh"}, Detailed.Where(Function(l) l.Contains("| Lessons |")))
        Dim Cards = Await DisplayAsync(New rptListCardTransactionsViewModel With {.FromDate = Date.Today.AddDays(-1), .ToDate = Date.Today, .rdoByDate = True})
        Assert.Contains($"{Date.Today:dd-MMM-yy} | Harbour Trust", Cards)
        Dim Scheduled = Await DisplayAsync(New rptPaymentScheduleDuePaymentsViewModel With {.ScheduledDate = Date.Today})
        Assert.Contains("40.00 | SCH-1 | Harbour Trust", Scheduled)
        ' The lesson's day, its start and end as text, then as times, and its length.
        Dim Schedules = Await DisplayAsync(New rptTeacherScheduleViewModel With {.ToDate = Date.Today})
        Assert.Contains($"{Lesson.DayOfWeek} | 10:30 | 11:15 | 10:30 | 11:15 | 45 | 0", Schedules)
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
