Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Bootstrapper = Tortenix.Core.ViewModels.Bootstrapper
Imports ProxyHelper = Tortenix.Xperios.Shared.DataProxy.ProxyHelper
Imports Xunit

' A partial of ActivityPlanAndImportTests, sharing its set-up: plans added and committed
' through the schedule's own keys get their year's term sessions in the diary (DiariseNewActivityAsync,
' DiaryManager.Diarise), stored with the card's save.
Partial Public Class ActivityPlanAndImportTests

    ''' <summary>
    ''' A plan of the school added as the user adds one: linked to terms, with Sessions in the third
    ''' term only, on Day at 10:00 for 1 hour 20, committed.
    ''' </summary>
    Private Async Function CommitPlanAsync(Schedule As ActivityPlanViewModelCollection, Name As String, Day As DayOfWeek, Sessions As Integer) As Task(Of ActivityPlanYearViewModel)
        Assert.True((Await Within("AddActivityPlan", Schedule.ProcessCommandAsync("AddActivityPlan"))).CommandProcessed)
        Dim Plan = Schedule.NewActivityPlanViewModel
        Plan.ActivityPlanDsc = Name
        Plan.ServiceType = ServiceTypeID
        Plan.Activity = ActivityID
        Plan.LedgerCode = LedgerCodeID
        Plan.LinkedToTerms = True
        Dim Year = Plan.ActivityPlanYearViewModelCollection.CurrentListViewModel
        Year.Term1Sessions = 0
        Year.Term2Sessions = 0
        Year.Term3Sessions = Sessions
        Schedule.EditDiaryInfoViewModel.DayNo = Day
        Schedule.EditDiaryInfoViewModel.TimeHours = 10
        ' One hour added to the new plan's 20 minutes.
        Schedule.EditDiaryInfoViewModel.DurationHours = 1
        ' The list then picks the new plan in the background, as it shows it.
        Dim Selected As New TaskCompletionSource(Of Boolean)
        Dim OnSelected As ComponentModel.PropertyChangedEventHandler = Sub(Sender, e) If e.PropertyName = "ActivityPlanSelectedTab" AndAlso Schedule.CurrentListViewModel Is Plan Then Selected.TrySetResult(True)
        AddHandler Schedule.PropertyChanged, OnSelected
        Assert.True((Await Within("CommitActivity", Schedule.ProcessCommandAsync("CommitActivity"))).CommandProcessed)
        Await Within("Selection", Selected.Task)
        RemoveHandler Schedule.PropertyChanged, OnSelected
        Return Year
    End Function

    <Fact>
    Public Async Function TwoPlansOnDifferentDaysAreDiarisedOverTheirTermPassingItsHoliday() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim School = Await SeedSchoolAsync()
        ' A summer term of four weeks whose second Monday is the early May bank holiday.
        Dim EarlyMay = Enumerable.Range(1, 7).Select(Function(d) New Date(ThisYear.AcademicYearNo + 1, 5, d)).Single(Function(d) d.DayOfWeek = DayOfWeek.Monday)
        Assert.Contains(EarlyMay, DiaryManager.BankHolidayDates(ConfigurationModel.EducationSystemEnum.English, ThisYear.AcademicYearNo))
        Dim Summer As New AcademicYearTermModel With {.AcademicYearTerm = Guid.NewGuid, .AcademicYear = ThisYear.AcademicYear, .AcademicYearTermDsc = "Summer", .TermNo = 3,
            .FromDate = EarlyMay.AddDays(-7), .ToDate = EarlyMay.AddDays(18), .DefaultFirstSession = EarlyMay.AddDays(-7), .DefaultSessions = 4}
        Using Proxy As New AcademicYearTermProxy
            Assert.True((Await Proxy.UpdateAcademicYearTermModelListAsync({Summer}.ToList)).Success)
        End Using
        Await SyncOnceAsync()
        CreateLocalTables()
        Dim Card = Await OpenScheduleAsync(School)
        Dim Schedule = Card.ActivityPlanViewModelCollection

        Dim Mondays = Await CommitPlanAsync(Schedule, "Year 3 cello", DayOfWeek.Monday, 3)
        ' Five Thursdays are asked for where the term holds four.
        Dim Thursdays = Await CommitPlanAsync(Schedule, "Year 6 choir", DayOfWeek.Thursday, 5)
        Assert.True(Platform.Messages.IsEmpty, String.Join(" | ", Platform.Messages))
        Dim Saved = Await Within("Save", Card.SaveDataAsync())
        Assert.True(Saved.Success, Saved.ErrorContext?.Message)

        For Each Plan In {New With {.Year = Mondays, .Days = {-7, 7, 14}}, New With {.Year = Thursdays, .Days = {-4, 3, 10, 17}}}
            Using Proxy As New DiaryProxy
                Dim Stored = Await Proxy.GetDiaryModelListByActivityPlanYearAsync(Plan.Year.ActivityPlanYear)
                Assert.True(Stored.Success, Stored.ErrorContext?.Message)
                Dim Sessions = Stored.ModelList.OrderBy(Function(x) x.SessionNo).ToList()
                Assert.Equal(Plan.Days.Select(Function(d) EarlyMay.AddDays(d).AddHours(10)), Sessions.Select(Function(x) x.StartDateTime.Value.ToLocalTime()))
                Assert.Equal(Enumerable.Range(1, Plan.Days.Length), Sessions.Select(Function(x) x.SessionNo))
                Assert.All(Sessions, Sub(x)
                                         Assert.Equal(School.ContactID, x.Owner)
                                         Assert.Equal(Summer.AcademicYearTerm, x.AcademicYearTerm)
                                         Assert.Equal(80, x.Duration)
                                     End Sub)
            End Using
        Next
    End Function

End Class

' The console's Dashboard button opens the user's dashboard with the user's parts; Setup >
' Dashboard Item lists the items its filter finds; 057's room and message proxies store 059's rooms
' and posts in the data server's stand-in and read them back.
<Collection("LocalDatabase")>
Public Class DashboardAndMessagingTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("dashboard", 600000)
    End Sub

    ''' <summary>
    ''' Rows stored as the sync stores them: on the server and in the local cache.
    ''' </summary>
    Private Shared Sub ValidateLocalTable(Table As String)
        Dim Proxy = ProxyHelper.GetProxyInstance(Table)
        Assert.True(CType(CType(ProxyHelper.GetProxyGetValidateMethod(Table), Reflection.MethodInfo).Invoke(Proxy, Nothing), ServerReplyContext).Success, Table)
    End Sub

    ''' <summary>
    ''' Presses the console's Dashboard button and waits until the dashboard is open.
    ''' </summary>
    Private Async Function PressDashboardAsync(Console As ConsoleViewModel) As Task
        Console.DashboardMode = ConsoleViewModel.DashboardModeEnum.Home
        CType(Console.MenuBarButtonCommand, System.Windows.Input.ICommand).Execute("Dashboard")
        Dim Deadline = Date.Now.AddSeconds(30)
        Do Until Console.DashboardMode = ConsoleViewModel.DashboardModeEnum.Dashboards
            Assert.True(Date.Now < Deadline, "The dashboard did not open: " & String.Join("; ", Platform.Errors))
            Await Task.Delay(50)
        Loop
    End Function

    <Fact>
    Public Async Function TheDashboardButtonOpensTheUsersDashboardWithTheirParts() As Task
        Await PickDatabaseAsync()
        Bootstrapper.Bind(Of Tortenix.Core.ICommandFactory, Tortenix.Core.WPF.GenericCommand)()
        Bootstrapper.Bind(Of Tortenix.Xperios.Core.ICommandFactory, Tortenix.Core.WPF.GenericCommand)()
        Dim Console = CType(XperiosViewModel.ConsoleViewModel, ConsoleViewModel)
        ' The console's container, as its start makes it before the menu shows.
        Console.DisplayContainerViewModel = New DisplayContainerViewModel
        ' Before the first sync has made the cache's parts table the load fails: it is shown, and
        ' the dashboard opens without parts.
        Await PressDashboardAsync(Console)
        Assert.Single(Platform.Errors)
        Assert.Empty(Console.DashboardViewModel.DashboardPartViewModelCollection.VmList)

        Dim User = XperiosViewModel.CurrentUserModel.UserID
        ValidateLocalTable("DashboardPart")
        Using Proxy As New DashboardPartProxy
            Dim Synced = Await Proxy.UpdateDashboardPartListToSyncAsync(True, New List(Of DashboardPartModel) From {
                New DashboardPartModel With {.DashboardPartDsc = "Debtors", .UserID = User},
                New DashboardPartModel With {.DashboardPartDsc = "Pupils", .UserID = User},
                New DashboardPartModel With {.DashboardPartDsc = "Someone else's", .UserID = Guid.NewGuid}})
            Assert.True(Synced.Success, Synced.ErrorContext?.Message)
        End Using
        Await PressDashboardAsync(Console)
        Assert.Equal({"Debtors", "Pupils"}, Console.DashboardViewModel.DashboardPartViewModelCollection.VmList.Select(Function(x) x.DashboardPartDsc).OrderBy(Function(x) x).ToArray())
        Assert.Single(Platform.Errors)
    End Function

    <Fact>
    Public Async Function TheDashboardItemListShowsTheCurrentItemsItsFilterFinds() As Task
        Await PickDatabaseAsync()
        ValidateLocalTable("DashboardItem")
        Using Proxy As New DashboardItemProxy
            Dim Synced = Await Proxy.UpdateDashboardItemListToSyncAsync(True, New List(Of DashboardItemModel) From {
                New DashboardItemModel With {.DashboardItemDsc = "Debtor balances"}, New DashboardItemModel With {.DashboardItemDsc = "Debts by age"},
                New DashboardItemModel With {.DashboardItemDsc = "Debt write-offs", .Archive = True}, New DashboardItemModel With {.DashboardItemDsc = "Pupil numbers"}})
            Assert.True(Synced.Success, Synced.ErrorContext?.Message)
        End Using
        Dim Items As New LKDashboardItemViewModelCollection
        Items.LKFilter = "Deb"

        ' The first read starts the load; the list shows once it is loaded.
        Dim Shown As IEnumerable(Of LKDashboardItemViewModel) = Items.VMFilteredLK
        Dim Deadline = Date.Now.AddSeconds(30)
        Do While Shown Is Nothing OrElse Not Shown.Any()
            Assert.True(Date.Now < Deadline, "The filtered list stayed empty")
            Await Task.Delay(50)
            Shown = Items.VMFilteredLK
        Loop
        Assert.Equal({"Debtor balances", "Debts by age"}, Shown.Select(Function(x) x.DashboardItemDsc).OrderBy(Function(x) x).ToArray())
    End Function

    <Fact>
    Public Async Function ARoomAndItsTwoPostsAreStoredAndReadBack() As Task
        Dim Client As New Net.Http.HttpClient With {.BaseAddress = New Uri(Server.Address)}
        Zendevio.DataProxy.ZendevioBaseProxy.SetWebAccessDefaults(Function() Task.FromResult(Client))
        Dim Rooms As New RoomViewModelCollection
        Dim Room As New RoomViewModel(Rooms, True, New RoomModel With {.RoomName = "Year 5 strings", .CreatedDate = New DateTimeOffset(2025, 9, 8, 9, 0, 0, TimeSpan.Zero)})
        Assert.True((Await Rooms.UpdateListAsync()).Success)
        Dim Posts As New MessageViewModelCollection
        For Each Post In {"Bring your bows", "Rehearsal moved to Friday"}
            Dim Added As New MessageViewModel(Posts, True, New MessageModel With {.MessageText = Post, .Room = Room.Room, .TimeSent = Date.Now})
        Next
        Dim Elsewhere As New MessageViewModel(Posts, True, New MessageModel With {.MessageText = "Another room's post", .Room = Guid.NewGuid})
        Assert.True((Await Posts.UpdateListAsync()).Success)

        Dim ReadRooms As New RoomViewModelCollection
        Assert.True((Await ReadRooms.GetItemAsync(Room.Room)).Success)
        Assert.Equal("Year 5 strings", Assert.Single(ReadRooms.VmList).RoomName)
        Dim ReadPosts As New MessageViewModelCollection
        Dim Read = Await ReadPosts.GetItemsByRoomAsync(Room.Room)
        Assert.True(Read.Success, Read.ErrorContext?.Message)
        Assert.Equal({"Bring your bows", "Rehearsal moved to Friday"}, ReadPosts.VmList.Select(Function(x) x.MessageText).OrderBy(Function(x) x).ToArray())
        ' A room that is not there reads as none, and the list keeps its room.
        Assert.True((Await ReadRooms.GetItemAsync(Guid.NewGuid)).Success)
        Assert.Equal(Room.Room, Assert.Single(ReadRooms.VmList).Room)
    End Function

End Class
