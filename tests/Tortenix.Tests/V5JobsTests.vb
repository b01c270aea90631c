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

' V5's jobs on the data server's stand-in, started as Startup.Main and V5's winSplash start it (the
' WPF windows aside): the user's rights and menu, a card's toolbar Delete, the Event card's Add and
' mail, the manager's portal parameters card, a contact's association deleted, an adjustment cancelled,
' an activity import's sessions.
<Collection("LocalDatabase")>
Public Class V5JobsTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-v5jobs-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Server As StandInServer
    Friend ReadOnly Platform As New TestPlatform
    Private ReadOnly Views As New TestViews
    Private ReadOnly ZendevioClient As New HttpClient
    Private ReadOnly ZendevioID As Guid = Guid.NewGuid
    Private ReadOnly WasDesignMode As Boolean = Bootstrapper.IsDesignMode
    Private ReadOnly RanBackgroundThreads As Boolean = Bootstrapper.RunBackgroundThreads
    Private ReadOnly WasConsole As ConsoleViewModel = EnsembleViewModel.ConsoleViewModel
    Private ReadOnly WasDatabaseManager As DatabaseManagerViewModel = EnsembleViewModel.DatabaseManagerViewModel
    Private ReadOnly UIThreadContext As Threading.SynchronizationContext = Bootstrapper.UIThread_Context
    Friend Key As String

    Public Sub New()
        Server = New StandInServer(Path.Combine(Folder, "server"))
        Platform.DataFolder = Path.Combine(Folder, "cache")
        Platform.Config = New TortenixConfigViewModel With {.DataServerAddress = Server.Address}
        DataProxy.TortenixBaseProxy.SetWebAccessDefaults(False)
        ZendevioBaseProxy.SetWebAccessDefaults(Function() Task.FromResult(ZendevioClient), False)
        Tortenix.Core.BaseProxy.InternetConnection = True
        Tortenix.Core.BaseProxy.LiveConnection = True
        ProxyHelper.CustomerAPIKey = ""
        Bootstrapper.IsDesignMode = False
        Bootstrapper.RunBackgroundThreads = False
        Bootstrapper.UIThread_Context = New Threading.SynchronizationContext
        Bootstrapper.Bind(Of Tortenix.Core.ICommandFactory, Tortenix.Core.WPF.GenericCommand)()
        Bootstrapper.Bind(Of IViewLoader)(CType(Views.GetTransparentProxy(), IViewLoader))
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
        EnsembleViewModel.ConsoleViewModel = WasConsole
        EnsembleViewModel.DatabaseManagerViewModel = WasDatabaseManager
        Bootstrapper.PlatformHelper = Nothing
        Bootstrapper.ZendevioAuthentication = Nothing
        Bootstrapper.IsDesignMode = WasDesignMode
        Bootstrapper.RunBackgroundThreads = RanBackgroundThreads
        Bootstrapper.UIThread_Context = UIThreadContext
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

    ''' <summary>
    ''' The directory's user, a customer whose database holds the user (in a group with the rights
    ''' named, or in none) and a department; then V5 starts on it: sign-in, the database opened, the
    ''' console, and the first sync up to the menu, whose loop then stops before the user works.
    ''' </summary>
    Friend Async Function StartAsync(ParamArray Rights As String()) As Task(Of ConsoleViewModel)
        Stored(Await New ZendevioADProxy().CreateUserAsync(New ZendevioContactModel With {.ZendevioID = ZendevioID, .GivenName = "Jo", .Surname = "Hart"}))
        Dim Customer As New CustomerModel With {.CustomerID = Guid.NewGuid, .CustomerNo = 300501, .APIKey0 = Guid.NewGuid, .DatabaseMinorVersion = 12}
        Customer.ContactModel.ContactID = Customer.CustomerID
        Customer.ContactModel.ContactName = "Riverside Music Service"
        Stored(Await New ContactProxy().UpdateContactAsync(Customer.ContactModel, True))
        Stored(Await New CustomerProxy().UpdateCustomerAsync(Customer, True))
        Stored(Await New CustomerAssociationProxy().UpdateCustomerAssociationAsync(New CustomerAssociationModel With {.CustomerAssociation = Guid.NewGuid, .CustomerID = Customer.CustomerID, .ZendevioID = ZendevioID}, True))
        Key = Customer.APIKey0.ToString.ToUpper
        Dim User As New UserModel With {.UserID = Guid.NewGuid, .LicenceAllocated = True}
        User.ContactModel.ContactID = User.UserID
        User.ContactModel.FirstName = "Jo"
        User.ContactModel.LastName = "Hart"
        User.ContactModel.Email = "j.hart@riverside.example"
        User.ContactModel.ZendevioContactID = ZendevioID
        Stored(Await New ContactProxy(Key).UpdateContactAsync(User.ContactModel))
        Stored(Await New UserProxy(Key).UpdateUserAsync(User))
        If Rights.Length > 0 Then
            Dim Group = Guid.NewGuid
            Stored(Await New Tortenix.Xperios.DataProxy.UserRightProxy(Key).UpdateUserRightModelAsync(New Tortenix.Xperios.Models.UserRightModel With {.UserID = User.UserID, .UserGroup = Group}))
            For Each FunctionKey In Rights
                Stored(Await New UserGroupRightProxy(Key).UpdateUserGroupRightAsync(New UserGroupRightModel With {.UserGroupRight = Guid.NewGuid, .UserGroup = Group, .FunctionKey = FunctionKey, .ReadAccess = True, .WriteAccess = True}))
            Next
        End If
        Stored(Await New ConfigurationProxy(Key).UpdateConfigurationAsync(New ConfigurationModel With {.BusinessName = "Riverside Ltd", .UseDepartment = True, .FromEmail = "office@riverside.example"}))
        Stored(Await New DepartmentProxy(Key).UpdateDepartmentAsync(New DepartmentModel With {.DepartmentDsc = "Strings"}))
        ' What a new event, group or study takes its defaults from: a centre, a service type of each, a ledger code and a VAT code.
        Dim Centre As New CentreModel With {.CentreID = Guid.NewGuid}
        Centre.ContactModel.ContactID = Centre.CentreID
        Centre.ContactModel.ContactName = "Riverside Centre"
        Stored(Await New ContactProxy(Key).UpdateContactAsync(Centre.ContactModel))
        Stored(Await New CentreProxy(Key).UpdateCentreAsync(Centre))
        Stored(Await New ServiceTypeProxy(Key).UpdateServiceTypeAsync(New ServiceTypeModel With {.ServiceTypeDsc = "Concerts", .ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Events, .FromEmail = "concerts@riverside.example"}))
        Stored(Await New ServiceTypeProxy(Key).UpdateServiceTypeAsync(New ServiceTypeModel With {.ServiceTypeDsc = "Youth Groups", .ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.GroupMembership}))
        Stored(Await New ServiceTypeProxy(Key).UpdateServiceTypeAsync(New ServiceTypeModel With {.ServiceTypeDsc = "Summer Studies", .ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Study}))
        Stored(Await New LedgerCodeProxy(Key).UpdateLedgerCodeAsync(New LedgerCodeModel With {.LedgerCode = Guid.NewGuid, .LedgerCodeDsc = "Events"}))
        Stored(Await New VATCodeProxy(Key).UpdateVATCodeAsync(New VATCodeModel With {.VATCode = Guid.NewGuid, .VATCodeDsc = "Zero"}))

        Dim Manager As New DatabaseManagerViewModel
        EnsembleViewModel.DatabaseManagerViewModel = Manager
        EnsembleViewModel.ConsoleViewModel = New ConsoleViewModel
        Dim Console = EnsembleViewModel.ConsoleViewModel
        Stored(Await Manager.InitialiseDatabaseManagerViewModel())
        Manager.SelectedDataConnection = Manager.DatabaseConnections(0)
        Dim Opened = Await Manager.ValidateDataConnection()
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)
        Stored(Await Console.InitialiseConsoleViewModel())
        Dim Built As New TaskCompletionSource(Of Boolean)
        AddHandler Console.PropertyChanged, Sub(Sender, e) If e.PropertyName = "HamburgerMenuItems" Then Built.TrySetResult(True)
        Dim Syncing = Manager.ManageDatabaseSyncAsync()
        Assert.True(Await Task.WhenAny(Built.Task, Syncing, Task.Delay(TimeSpan.FromSeconds(90))) Is Built.Task, "The menu was not built: " & String.Join("; ", Platform.Errors))
        Manager.AbortWorkerProcesses = True
        Await Syncing
        Return Console
    End Function

    Friend Shared Sub Stored(Reply As ServerReplyContext)
        Assert.True(Reply.Success, Reply.ErrorContext?.Message)
    End Sub

    Friend Async Function WaitUntilAsync(Condition As Func(Of Boolean), What As String) As Task
        Dim Until = Date.Now.AddSeconds(30)
        While Not Condition()
            If Date.Now > Until Then Assert.Fail("Waited in vain for " & What & ": " & String.Join("; ", Platform.Errors))
            Await Task.Delay(50)
        End While
    End Function

    ''' <summary>The menu's heading, then its entry; the entry's list once loaded.</summary>
    Friend Async Function OpenAsync(Console As ConsoleViewModel, Heading As String, Entry As String) As Task(Of LKBaseViewModelCollection)
        Console.MenuBarButtonCommand.Execute(Heading)
        Console.MenuBarButtonCommand.Execute(Entry)
        Await WaitUntilAsync(Function() Console.DisplayMode = ConsoleViewModel.DisplayModeEnum.RecordCardDataDisplay, "the " & Entry & " list")
        Return Console.CollectionDisplayContainerViewModel.LKViewModelCollection
    End Function

    <Fact>
    Public Async Function DepartmentIsDeletedWithTheToolbar() As Task
        Dim Console = Await StartAsync("Department")
        Dim List = CType(Await OpenAsync(Console, "Setup", "Department"), LKDepartmentViewModelCollection)
        Dim Row = Assert.Single(List.vmLK)
        List.CurrentLKModel = Row
        Dim Container = Console.CollectionDisplayContainerViewModel
        Await WaitUntilAsync(Function() TryCast(Container.RecordCardViewModel, DepartmentViewModel)?.ItemModel?.DepartmentDsc = "Strings", "the department card")
        Dim Card = CType(Container.RecordCardViewModel, DepartmentViewModel)

        Card.MenuBarButtonCommand.Execute("DeleteRecord")

        Await WaitUntilAsync(Function() Platform.Questions.Count > 0, "the question")
        Assert.StartsWith("Delete Record: ", Assert.Single(Platform.Questions))
        Await WaitUntilAsync(Function() Not Card.Modified AndAlso Not Card.ExecutingCommand, "the delete")
        Dim Read = Await New DepartmentProxy(Key).GetDepartmentAsync(Row.ID)
        Assert.Null(Read.Model)
        Assert.Empty(Platform.Errors)
    End Function

    <Fact>
    Public Async Function EventIsAddedAndItsMailStored() As Task
        Dim Console = Await StartAsync("Event")
        Await OpenAsync(Console, "Events", "Event")
        Dim Card = CType(Console.CollectionDisplayContainerViewModel.RecordCardViewModel, EventViewModel)

        Card.MenuBarButtonCommand.Execute("AddRecord")
        ' The new event shows its service type once the card's lists are in (they load in the background).
        Await WaitUntilAsync(Function() Not Card.ExecutingCommand AndAlso Card.ItemModel IsNot Nothing AndAlso Card.ItemModel.IsAdded AndAlso Card.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Events, "the new event")
        Card.EventDsc = "Summer Concert"
        Card.MenuBarButtonCommand.Execute("SaveRecord")
        Await WaitUntilAsync(Function() Not Card.Modified AndAlso Not Card.ExecutingCommand, "the save")
        Assert.Empty(Platform.Errors)

        Card.MenuBarButtonCommand.Execute("SendMail")
        Await WaitUntilAsync(Function() Views.Mail IsNot Nothing, "the mail")
        ' The mail window: from the service type's address; the user writes it and sends it.
        Dim Mail = Views.Mail
        Assert.Equal("concerts@riverside.example", Mail.FromEmail)
        Dim Closed As Boolean
        Mail.CloseAction = Sub() Closed = True
        Mail.Subject = "Summer Concert"
        Mail.HTMLBody = "<p>Doors open at seven.</p>"
        Mail.GenericCommand.Execute("Send")
        Await WaitUntilAsync(Function() Closed, "the mail sent")
        Dim Stored = Await New ContactActivityProxy(Key).GetContactActivityByUserIDAsync(EnsembleViewModel.CurrentUser.UserID, 0)
        Assert.True(Stored.Success, Stored.ErrorContext?.Message)
        Assert.Equal("Summer Concert", Assert.Single(Stored.ModelList).Subject)
        Assert.Empty(Platform.Errors)
    End Function

    <Fact>
    Public Async Function PortalParametersCardOpensInTheManagersRegistration() As Task
        Await StartAsync("Department")
        Dim Manager = EnsembleViewModel.DatabaseManagerViewModel

        Manager.MenuBarButtonCommand.Execute("New")
        Manager.MenuBarButtonCommand.Execute("RegisterIndividual")
        Assert.Equal(DatabaseManagerViewModel.DisplayModeEnum.RegisterContact, Manager.DisplayMode)
        Assert.Equal("Hart", Manager.Register_ContactViewModel.LastName)
        Manager.MenuBarButtonCommand.Execute("RegisterNext")

        Assert.Equal(DatabaseManagerViewModel.DisplayModeEnum.RegisterParameters, Manager.DisplayMode)
        Dim Portal = Manager.Register_ParameterPortalViewModel
        Assert.Equal(Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.Create, Portal.ViewMode)
        Assert.Empty(Platform.Errors)
    End Function

    <Fact>
    Public Async Function ConsoleCountsTheUsersWithdrawalRequestsAndLogsErrors() As Task
        Dim Console = Await StartAsync("Event")
        Dim UserID = EnsembleViewModel.CurrentUser.UserID
        ' A pupil asks to leave an audition of a service type that the user manages.
        Dim Concerts As New ServiceTypeModel With {.ServiceTypeDsc = "Concerts", .ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Events, .Manager = UserID}
        Stored(Await New ServiceTypeProxy(Key).UpdateServiceTypeAsync(Concerts))
        Dim Audition As New Tortenix.Xperios.Models.AuditionModel With {.AuditionDsc = "Orchestra Audition", .ServiceType = Concerts.ServiceType}
        Stored(Await New AuditionProxy(Key).UpdateAuditionAsync(Audition))
        Dim Pupil As New PupilModel
        Pupil.ContactModel.ContactID = Pupil.PupilID
        Pupil.ContactModel.FirstName = "Sam"
        Pupil.ContactModel.LastName = "Reed"
        Stored(Await New ContactProxy(Key).UpdateContactAsync(Pupil.ContactModel))
        Stored(Await New PupilProxy(Key).UpdatePupilAsync(Pupil))
        Stored(Await New AuditionApplicantProxy(Key).UpdateAuditionApplicantAsync(New AuditionApplicantModel With {
            .Audition = Audition.Audition, .PupilID = Pupil.PupilID, .LeaveRequestDate = New Date(2026, 6, 1), .LeaveRequestInfo = "Moving away"}))

        ' The console's task loop counts it.
        EnsembleViewModel.DatabaseManagerViewModel.ManageTasksAsync()
        Dim Withdrawals = EnsembleViewModel.TasksViewModel.CommonTaskViewModelCollectionList.Single(Function(x) x.TaskType = "WithdrawalRequest")
        Await WaitUntilAsync(Function() Withdrawals.TaskCount = 1, "the task count")
        EnsembleViewModel.DatabaseManagerViewModel.AbortWorkerProcesses = True
        Dim Request = Assert.Single(Withdrawals.CommonTaskViewModelList)
        Assert.Equal("Sam Reed", Request.Label)
        Assert.Equal("Orchestra Audition 01-Jun-26 Moving away", Request.Description)

        ' An error the program logs is stored on the user.
        EnsembleViewModel.LogError("The diary could not be read", "LoadDiary", "")
        Dim Logged As List(Of ErrorLogModel) = Nothing
        Await WaitUntilAsync(Function()
                                 Logged = New ErrorLogProxy(Key).GetErrorLogByUserIDAsync(UserID).Result.ModelList
                                 Return Logged IsNot Nothing AndAlso Logged.Count > 0
                             End Function, "the error log")
        Assert.Equal("The diary could not be read", Assert.Single(Logged).Message)
        Assert.Empty(Platform.Errors)
    End Function

    ''' <summary>
    ''' A contact card's association list reads the local cache; the card's "DeleteAssociation"
    ''' marks the row and its lookup deleted, and the card's save (UpdateListAsync) takes it out of
    ''' the cache as well as off the server.
    ''' </summary>
    <Fact>
    Public Async Function DeletedAssociationLeavesTheLocalCache() As Task
        Await StartAsync("Contact")
        Dim Pupil = EnsembleViewModel.CurrentUser.UserID
        Dim Centre = (Await New ContactProxy().ContactLookupAsync()).ModelList.Single(Function(x) x.ContactName = "Riverside Centre").ContactID
        ' The lookup joins the job roles and personas, which the stand-in's first sync doesn't bring.
        Assert.True(New JobRoleProxy().ValidateLocalTable().Success)
        Assert.True(New PersonaProxy().ValidateLocalTable().Success)
        Dim Association As New ContactAssociationModel With {.ContactAssociation = Guid.NewGuid, .ContactID = Centre, .ChildContactID = Pupil, .JobTitle = "Pupil", .Tags = ""}
        Stored(Await New ContactAssociationProxy().UpdateContactAssociationAsync(Association))
        Stored(Await New ContactAssociationProxy().UpdateContactAssociationToSyncAsync(True, New syncContactAssociationModel With {
            .ContactAssociation = Association.ContactAssociation, .ContactID = Centre, .ChildContactID = Pupil, .JobTitle = "Pupil", .Tags = ""}))
        Dim Associations As New ContactAssociationViewModelCollection With {.ContactAssociationType = ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Child}
        Stored(Await Associations.GetParentContactLookupItems(Pupil))
        Dim Row = Assert.Single(Associations.vmList)

        Stored(Await Row.GetItem(Row.ContactAssociation))
        Row.ItemModel.MarkAllAsDeleted()
        Row.LKContactAssociationViewModel.LKContactAssociationModel.MarkAllAsDeleted()
        Stored(Await Associations.UpdateListAsync())

        Assert.Null((Await New ContactAssociationProxy().ContactAssociationLookupItemAsync(Association.ContactAssociation)).Model)
        Assert.Empty(Platform.Errors)
    End Function

    ''' <summary>
    ''' The finance manager's adjustments, an invoice line list: a line added as "PostAdjustment"
    ''' adds one (CreateInstance) and saved (UpdateListAsync) stands in the local cache; marked
    ''' deleted as "CancelAdjustment" marks it and saved again, it leaves the cache as well as the
    ''' server.
    ''' </summary>
    <Fact>
    Public Async Function CancelledAdjustmentLineLeavesTheLocalCache() As Task
        Await StartAsync("Contact")
        Dim Lines As New DLInvoiceLineViewModelCollection
        Dim Line As New DLInvoiceLineViewModel(Lines, True, Nothing, Nothing)
        Assert.True(Line.CreateInstance(Of DLInvoiceLineModel)())
        Line.TransID = Guid.NewGuid
        Line.Status = "P"
        Line.Narrative = "Credit for a missed lesson"
        Stored(Await Lines.UpdateListAsync())
        Assert.NotNull((Await New DLInvoiceLineProxy().DLInvoiceLineLookupItemAsync(Line.TransLineID)).Model)
        ' The invoice card lists its lines as its LoadInvoiceLinesAsync does.
        Dim Listed As New DLInvoiceLineViewModelCollection
        Stored(Await Listed.GetLookupItems(Line.TransID))
        Assert.Equal(Line.TransLineID, Listed.vmList.Single().LKDLInvoiceLineViewModel.LKDLInvoiceLineModel.TransLineID)

        Line.ObjectState = DataEnums.ObjectStateEnum.Deleted
        Stored(Await Lines.UpdateListAsync())

        Assert.Null((Await New DLInvoiceLineProxy().DLInvoiceLineLookupItemAsync(Line.TransLineID)).Model)
        Assert.Empty(Platform.Errors)
    End Function

    ''' <summary>
    ''' The academic year that V5's import takes (ImportModelBase.CrossRef: this year's number, from
    ''' September) in the local cache that its lookups read, with three terms; the first term's first
    ''' session falls on the first Wednesday of September. The configured year starts in September.
    ''' </summary>
    Private Async Function ImportYearAsync() As Task(Of Date)
        EnsembleViewModel.CurrentConfiguration.StartAcademicYearMonth = 9
        Dim YearNo = If(Date.Now.Month < 9, Date.Now.Year - 1, Date.Now.Year)
        Dim FirstSession = New Date(YearNo, 9, 1)
        Do Until FirstSession.DayOfWeek = DayOfWeek.Wednesday
            FirstSession = FirstSession.AddDays(1)
        Loop
        Dim Year As New syncAcademicYearModel With {.AcademicYear = Guid.NewGuid, .AcademicYearDsc = $"{YearNo}/{YearNo + 1}", .AcademicYearNo = YearNo, .DefaultFirstSession = FirstSession}
        Stored(Await New AcademicYearProxy().UpdateAcademicYearToSyncAsync(True, Year))
        For Each Term In {(1, FirstSession), (2, New Date(YearNo + 1, 1, 6)), (3, New Date(YearNo + 1, 4, 21))}
            Stored(Await New AcademicYearTermProxy().UpdateAcademicYearTermToSyncAsync(True, New syncAcademicYearTermModel With {.AcademicYearTerm = Guid.NewGuid, .AcademicYear = Year.AcademicYear,
                .AcademicYearTermDsc = $"Term {Term.Item1}", .TermNo = CByte(Term.Item1), .FromDate = Term.Item2, .ToDate = Term.Item2.AddDays(80), .DefaultFirstSession = Term.Item2}))
        Next
        Return FirstSession
    End Function

    ''' <summary>
    ''' V5's activity import as 050's SpreadsheetImportViewModel runs it (each row's Validate and
    ''' CrossRef, then the dependency records): a row on Mondays over a three-week term writes its
    ''' plan's sessions on the term's first three Mondays.
    ''' </summary>
    <Fact>
    Public Async Function ActivityImportWritesAMondayRowsSessionsOnSuccessiveMondays() As Task
        Await StartAsync()
        Dim FirstSession = Await ImportYearAsync()
        ' The lookups' tables that the stand-in's first sync doesn't bring (the activity lookup joins the activity groups).
        Assert.True(New ActivityGroupProxy().ValidateLocalTable().Success)
        Assert.True(New DebtorProxy().ValidateLocalTable().Success)
        Assert.True(New PupilProxy().ValidateLocalTable().Success)
        ' The centre and school tuition service types, as CrossRef keeps them on the import once found.
        Dim Import As New DataImportViewModel With {.LinkModels = New Dictionary(Of String, List(Of IImportLinkedList)),
            .CentreDirectServiceType = Guid.NewGuid, .SchoolDirectServiceType = Guid.NewGuid}
        Dim Row As New PupilActivityWB With {.CentreName = "Riverside Centre", .ActivityName = "Violin", .Term1Weeks = 3, .Day = "Monday", .Duration = 30,
            .PupilNo = 3001, .FirstName = "Ben", .LastName = "Reed", .Gender = "M", .ParentFirstName = "Kate", .ParentLastName = "Reed",
            .PrivateEmail = "kate.reed@example.org", .AccountNo = "R3001", .FromDate = FirstSession, .LessonType = "I"}
        Dim Errors As New List(Of String)

        Assert.True(Await Row.Validate(Sub(Code, Message) Errors.Add(Message)), String.Join(" | ", Errors))
        Assert.True(Await Row.CrossRef(Import, AddressOf Errors.Add), String.Join(" | ", Errors))
        Assert.True(Await New PupilActivityWB().CommitDependencyRecords(Import, Sub(Count, Stage, Dsc)
                                                                                End Sub, AddressOf Errors.Add), String.Join(" | ", Errors))

        Dim Sessions = (Await New DiaryProxy().GetDiaryByOwnerAsync(Row.VenueID)).ModelList
        Dim Monday = FirstSession.AddDays(5)
        Assert.Equal({Monday, Monday.AddDays(7), Monday.AddDays(14)}, Sessions.Select(Function(x) x.StartDateTime.Value.Date).OrderBy(Function(x) x).ToArray())
    End Function

    ''' <summary>
    ''' V5's views that the program asks 050's ViewLoader for by name ("Tortenix.WPF." and the name): the
    ''' five cards that merge "/Themes/TortenixTheme_TabControl.xaml", which WPF reads from the application's
    ''' own assembly (Tortenix.V5.exe), and the six dialogs, each with the view model its caller hands it.
    ''' WPF can't load them here, so each XAML file is read as XML: every dictionary it merges stands, every
    ''' resource key it names stands in it, what it merges or the themes 026's StyleManager loads, and
    ''' every binding path stands on its view model (in an item template, on the items of the list it shows).
    ''' </summary>
    <Fact>
    Public Sub V5ViewsResolveTheirResourcesAndBindings()
        Dim Root = Path.GetDirectoryName(GetType(V5JobsTests).Assembly.Location)
        Do Until File.Exists(Path.Combine(Root, "Tortenix.slnx"))
            Root = Path.GetDirectoryName(Root)
        Loop
        Dim Views = Path.Combine(Root, "050_TortenixWPF", "src")
        Dim Themes = Path.Combine(Root, "026_TortenixCoreWPF", "src", "Themes")
        Dim ThemeKeys = KeysOf(Path.Combine(Themes, "Tortenix.xaml"), Root)
        ThemeKeys.UnionWith(Directory.GetFiles(Themes, "Tortenix?*.xaml").Select(Function(f) KeysOf(f, Root)).Aggregate(Function(a, b) New HashSet(Of String)(a.Intersect(b))))
        Dim Dialogs As New Dictionary(Of String, Type) From {
            {"ucContactActivity", GetType(ContactActivityItemViewModel)}, {"ucFinishPupil", GetType(PostTransactionViewModel)},
            {"ucPostDLCredit", GetType(PostTransactionViewModel)}, {"ucPostDLReceipt", GetType(PostTransactionViewModel)},
            {"ucPostDLRefund", GetType(PostTransactionViewModel)}, {"winAddPupilToActivity", GetType(AddPupilToActivityViewModel)}}
        Dim Missing As New List(Of String)
        For Each Name In {"ResourceGroupView", "ResourceLocationView", "ResourceView", "SchoolCategoryView", "SchoolTypeView"}.Concat(Dialogs.Keys)
            Dim Doc As New Xml.XmlDocument
            Doc.Load(Path.Combine(Views, Name & ".xaml"))
            Assert.Equal(Name, Doc.DocumentElement.GetAttribute("Class", XamlNs))
            Dim Keys = KeysOf(Path.Combine(Views, Name & ".xaml"), Root)
            For Each Element As Xml.XmlElement In Doc.SelectNodes("//*")
                For Each Attribute As Xml.XmlAttribute In Element.Attributes
                    If Attribute.LocalName = "Source" AndAlso Element.LocalName = "ResourceDictionary" AndAlso Not File.Exists(Resolve(Attribute.Value, Root)) Then Missing.Add($"{Name}: {Attribute.Value}")
                    For Each Used As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(Attribute.Value, "(?:Static|Dynamic)Resource\s+(\w+)")
                        If Not Keys.Contains(Used.Groups(1).Value) AndAlso Not ThemeKeys.Contains(Used.Groups(1).Value) Then Missing.Add($"{Name}: key {Used.Groups(1).Value}")
                    Next
                    Dim Bound = Text.RegularExpressions.Regex.Match(Attribute.Value, "^\{Binding (?:Path=)?([\w.]+)")
                    If Not Dialogs.ContainsKey(Name) OrElse Not Bound.Success Then Continue For
                    Dim BindingPath = Bound.Groups(1).Value
                    Dim Source = Dialogs(Name)
                    If Attribute.Value.Contains("RelativeSource") Then
                        BindingPath = BindingPath.Substring("DataContext.".Length)
                    ElseIf Element.SelectSingleNode("ancestor::*[local-name()='DataTemplate']") IsNot Nothing Then
                        ' In an item template the items are the source: the elements of the list its ItemsControl shows.
                        Dim List = CType(Element.SelectSingleNode("ancestor::*[@ItemsSource][1]"), Xml.XmlElement)
                        Source = ElementType(PropertyType(Source, Text.RegularExpressions.Regex.Match(List.GetAttribute("ItemsSource"), "\{Binding ([\w.]+)").Groups(1).Value))
                    End If
                    If PropertyType(Source, BindingPath) Is Nothing Then Missing.Add($"{Name}: {Attribute.Value}")
                Next
            Next
        Next
        Assert.True(Missing.Count = 0, "Not resolved: " & String.Join(", ", Missing))
    End Sub

    Private Const XamlNs As String = "http://schemas.microsoft.com/winfx/2006/xaml"

    ''' <summary>
    ''' The file a resource address names: "/Tortenix.Core.WPF;component/Path" in 026, "/Path" in the
    ''' application's own project, V5's exe (025_Tortenix/v5).
    ''' </summary>
    Private Shared Function Resolve(Source As String, Root As String) As String
        Dim Component = Text.RegularExpressions.Regex.Match(Source, "^/Tortenix\.Core\.WPF;component(/.+)$")
        If Component.Success Then Return Path.Combine(Root, "026_TortenixCoreWPF", "src") & Component.Groups(1).Value
        Return Path.Combine(Root, "025_Tortenix", "v5") & Source
    End Function

    ''' <summary>The x:Key of every element of a XAML file and of the dictionaries it merges.</summary>
    Private Shared Function KeysOf(XamlFile As String, Root As String) As HashSet(Of String)
        Dim Doc As New Xml.XmlDocument
        Doc.Load(XamlFile)
        Dim Keys As New HashSet(Of String)
        For Each Element As Xml.XmlElement In Doc.SelectNodes("//*")
            If Element.HasAttribute("Key", XamlNs) Then Keys.Add(Element.GetAttribute("Key", XamlNs))
            If Element.LocalName = "ResourceDictionary" AndAlso Element.HasAttribute("Source") AndAlso File.Exists(Resolve(Element.GetAttribute("Source"), Root)) Then Keys.UnionWith(KeysOf(Resolve(Element.GetAttribute("Source"), Root), Root))
        Next
        Return Keys
    End Function

    ''' <summary>The type a binding path ends on (an interface's inherited members too); Nothing where it breaks.</summary>
    Private Shared Function PropertyType(Source As Type, BindingPath As String) As Type
        For Each Name In BindingPath.Split("."c)
            If Source Is Nothing Then Return Nothing
            Dim Found = Source.GetProperties().Concat(Source.GetInterfaces().SelectMany(Function(i) i.GetProperties())).FirstOrDefault(Function(p) p.Name = Name)
            Source = Found?.PropertyType
        Next
        Return Source
    End Function

    Private Shared Function ElementType(List As Type) As Type
        Return List?.GetInterfaces().Concat({List}).FirstOrDefault(Function(i) i.IsGenericType AndAlso i.GetGenericTypeDefinition() Is GetType(IEnumerable(Of )))?.GetGenericArguments()(0)
    End Function

    ''' <summary>
    ''' The platform's calls (026's WPF PlatformHelper in the program): V5's settings, the data
    ''' folder, UI calls run at once, questions answered Yes and kept, error messages kept.
    ''' </summary>
    Friend Class TestPlatform
        Inherits RealProxy

        Public DataFolder As String
        Public Config As TortenixConfigViewModel
        Public ReadOnly Errors As New List(Of String)
        Public ReadOnly Questions As New List(Of String)

        Public Sub New()
            MyBase.New(GetType(IPlatformHelper))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Dim Result As Object = Nothing
            Select Case Method.MethodName
                Case "get_TortenixConfigViewModel"
                    Result = Config
                Case NameOf(IPlatformHelper.ApplicationDataFolder)
                    Result = DataFolder
                Case NameOf(IPlatformHelper.InvokeUI)
                    CType(Method.Args(0), Action).Invoke()
                Case NameOf(IPlatformHelper.Question)
                    Questions.Add(Method.Args(0) & ": " & Method.Args(1))
                    Result = If(Method.ArgCount = 3, CObj(1), True)
                Case NameOf(IPlatformHelper.DisplayErrorMessage)
                    Errors.Add(Method.Args(0) & ": " & If(TryCast(Method.Args(1), IErrorContext)?.Message, If(TryCast(Method.Args(1), Exception)?.Message, Method.Args(1))))
                Case NameOf(IPlatformHelper.DisplayMessage)
                    Errors.Add(Method.Args(0) & ": " & Method.Args(1))
                Case "LoadConfig"
                Case Else
                    Return New ReturnMessage(New NotSupportedException(Method.MethodName), Method)
            End Select
            Return New ReturnMessage(Result, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

    ''' <summary>
    ''' V5's ViewLoader (050) makes WPF views: these stand in for the menu's lists and cards; the
    ''' mail a card prepares is kept.
    ''' </summary>
    Private Class TestViews
        Inherits RealProxy

        Public Mail As MailViewModel

        Public Sub New()
            MyBase.New(GetType(IViewLoader))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            If Method.MethodName = NameOf(IViewLoader.SendMail) Then Mail = CType(Method.Args(0), MailViewModel)
            Dim Result As Object = If(Method.MethodName.StartsWith("GetMenuItem"), New V5DataServerTests.View, Nothing)
            Return New ReturnMessage(Result, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

End Class
