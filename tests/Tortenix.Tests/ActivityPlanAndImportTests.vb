Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Threading
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Bootstrapper = Tortenix.Core.ViewModels.Bootstrapper
Imports LocalDatabase = Tortenix.Xperios.Shared.DataProxy.LocalDatabase
Imports Xunit

' The activity plan jobs through 013's view models against the data server's stand-in
' (stubs/DataServer), with the state a picked database leaves set up as DatabaseManagerViewModel
' sets it (as ViewModelDataTests does): a school's card and its schedule
' (ActivityPlanViewModelCollection), where a plan is added and committed through the schedule's own
' command keys, and pupils are added to a diarised plan through its Add Pupil dialog (whose list a
' pupil sheet import fills) and stored with the card's save. The sheet itself is read by 030's
' SpreadsheetImportViewModel, whose base class holds a WPF control field, so it does not load under
' Mono.
<Collection("LocalDatabase")>
Partial Public Class ActivityPlanAndImportTests
    Inherits XperiosStandInTests

    Private ReadOnly UIThreadContext As SynchronizationContext = Bootstrapper.UIThread_Context
    ' What SeedSchoolAsync stores: this academic year, the service type, activity and ledger code.
    Private ThisYear As AcademicYearModel
    Private ServiceTypeID, ActivityID, LedgerCodeID As Guid

    Public Sub New()
        MyBase.New("plan", 400000, Sub()
                                       Bootstrapper.Bind(Of IViewLoader)(CType(New TestViews().GetTransparentProxy(), IViewLoader))
                                       ' The UI thread's context (WPF's dispatcher in the program) that the view models post to.
                                       Bootstrapper.UIThread_Context = New SynchronizationContext
                                   End Sub)
    End Sub

    Public Overrides Sub Dispose()
        Bootstrapper.UIThread_Context = UIThreadContext
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Awaits a step of the job, failing with its name if it does not end within a minute.
    ''' </summary>
    Private Shared Async Function Within(Of T)(Name As String, Work As Task(Of T)) As Task(Of T)
        Dim Ended = Await Task.WhenAny(Work, Task.Delay(TimeSpan.FromSeconds(60)))
        Assert.True(Ended Is Work, Name & " did not finish")
        Return Await Work
    End Function

    ''' <summary>
    ''' One pass of the sync loop the console starts, stopped as CloseDatabaseAsync stops it.
    ''' </summary>
    Private Async Function SyncOnceAsync() As Task
        Dim Before = LocalDatabase.GetLastSyncDateTime().ReplyObject
        LocalDatabase.CancellationTokenSource = New CancellationTokenSource
        Dim Manager = XperiosViewModel.DatabaseManagerViewModel
        Dim Syncing = Manager.ManageDatabaseSyncAsync(Sub(TableName, TableProgress, SyncProgress, Complete)
                                                      End Sub)
        Dim Deadline = Date.Now.AddSeconds(60)
        Do Until LocalDatabase.GetLastSyncDateTime().ReplyObject > Before AndAlso Not LocalDatabase.SyncInProgress
            Assert.True(Date.Now < Deadline, "The sync did not finish")
            If Syncing.IsCompleted Then Assert.Fail("The sync loop ended: " & If(Syncing.IsFaulted, Syncing.Exception.ToString, Syncing.Result.ErrorContext?.Message))
            Await Task.Delay(100)
        Loop
        LocalDatabase.CancellationTokenSource.Cancel()
        Manager.AbortWorkerProcesses = True
        Await Syncing
    End Function

    ''' <summary>
    ''' The rows a school's schedule needs: the school, this academic year with its terms, and a
    ''' school tuition service type, an activity and a ledger code.
    ''' </summary>
    Private Async Function SeedSchoolAsync() As Task(Of ContactModel)
        Dim School As New ContactModel With {.ContactID = Guid.NewGuid, .ContactName = "Hill Street Primary", .ContactCategory = XperiosEnums.ContactCategoryEnum.School}
        Using Proxy As New ContactProxy
            Dim Saved = Await Proxy.UpdateContactModelAsync(School)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Dim YearNo = XperiosViewModel.CurrentAcademicYearNo
        ThisYear = New AcademicYearModel With {.AcademicYear = Guid.NewGuid, .AcademicYearDsc = $"{YearNo}/{YearNo + 1}", .AcademicYearNo = YearNo,
            .DefaultFirstSession = New Date(YearNo, 9, 8), .DefaultSessions = 30, .OpenSchedule = True}
        Using Proxy As New AcademicYearProxy
            Dim Saved = Await Proxy.UpdateAcademicYearModelAsync(ThisYear)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Using Proxy As New AcademicYearTermProxy
            Dim Saved = Await Proxy.UpdateAcademicYearTermModelListAsync(New List(Of AcademicYearTermModel) From {
                New AcademicYearTermModel With {.AcademicYearTerm = Guid.NewGuid, .AcademicYear = ThisYear.AcademicYear, .AcademicYearTermDsc = "Autumn", .TermNo = 1,
                    .FromDate = New Date(YearNo, 9, 1), .ToDate = New Date(YearNo, 12, 19), .DefaultFirstSession = New Date(YearNo, 9, 8), .DefaultSessions = 12},
                New AcademicYearTermModel With {.AcademicYearTerm = Guid.NewGuid, .AcademicYear = ThisYear.AcademicYear, .AcademicYearTermDsc = "Spring", .TermNo = 2,
                    .FromDate = New Date(YearNo + 1, 1, 5), .ToDate = New Date(YearNo + 1, 3, 27), .DefaultFirstSession = New Date(YearNo + 1, 1, 5), .DefaultSessions = 10}})
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Dim Ledger As New LedgerCodeModel With {.LedgerCodeDsc = "Tuition income", .LedgerCodeRef = "4000"}
        LedgerCodeID = Ledger.LedgerCode
        Using Proxy As New LedgerCodeProxy
            Dim Saved = Await Proxy.UpdateLedgerCodeModelAsync(Ledger)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Using Proxy As New ServiceTypeProxy
            ServiceTypeID = Guid.NewGuid
            Dim Saved = Await Proxy.UpdateServiceTypeModelAsync(New ServiceTypeModel With {.ServiceType = ServiceTypeID, .ServiceTypeDsc = "School tuition",
                .ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.SchoolDirectTuition, .LedgerCode = Ledger.LedgerCode})
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Dim Kind As New TeacherActivityTypeModel With {.TeacherActivityTypeDsc = "Tuition"}
        Using Proxy As New TeacherActivityTypeProxy
            Dim Saved = Await Proxy.UpdateTeacherActivityTypeModelAsync(Kind)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Dim Group As New ActivityGroupModel With {.ActivityGroup = Guid.NewGuid, .ActivityGroupDsc = "Strings", .TeacherActivityType = Kind.TeacherActivityType}
        Using Proxy As New ActivityGroupProxy
            Dim Saved = Await Proxy.UpdateActivityGroupModelAsync(Group)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Using Proxy As New ActivityProxy
            ActivityID = Guid.NewGuid
            Dim Saved = Await Proxy.UpdateActivityModelAsync(New ActivityModel With {.Activity = ActivityID, .ActivityDsc = "Violin", .ActivityGroup = Group.ActivityGroup})
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Return School
    End Function

    ''' <summary>
    ''' The school's card as the console opens it (its lookup row chosen), with its record loaded and
    ''' its schedule's lookups and plans loaded as the schedule tab loads them.
    ''' </summary>
    Private Async Function OpenScheduleAsync(School As ContactModel) As Task(Of ContactViewModel)
        Dim Container As New DisplayContainerViewModel With {.LKViewModelCollection = New LKContactViewModelCollection}
        XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel = Container
        Dim Row As LKContactModel
        Using Proxy As New ContactProxy
            Dim Found = Await Proxy.ContactLookupItemAsync(School.ContactID)
            Assert.True(Found.Success, Found.ErrorContext?.Message)
            Row = Found.Model
        End Using
        Dim Entry As New MenuItem With {.ItemKey = "Contact", .ItemName = "Contact", .ItemType = MenuCommandType.RecordCard, .ItemClass = "Contact"}
        Dim Card As New ContactViewModel
        Card.SetDisplayContainerViewModel(Container)
        Card.DefineInitialMenu(Entry)
        Container.SetMainPanel(New TestView, Card, Entry.ItemKey)
        Card.SetRootViewModel(Card)
        Card.RecordCardViewModelCreate(New LKContactViewModel With {.LKContactModel = Row}, Entry)
        Dim Opened = Await Card.GetItemAsync(School.ContactID)
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)
        Dim Loaded = Await Card.ActivityPlanViewModelCollection.InitialiseDataloadAsync()
        Assert.True(Loaded.Success, Loaded.ErrorContext?.Message)
        Return Card
    End Function

    <Fact>
    Public Async Function AddedActivityPlanIsStoredWithItsYearOnCommit() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim School = Await SeedSchoolAsync()
        Await SyncOnceAsync()
        CreateLocalTables()
        Dim Card = Await OpenScheduleAsync(School)
        Dim Schedule = Card.ActivityPlanViewModelCollection
        Assert.Equal(XperiosEnums.ScheduleOwnerTypeEnum.School, Schedule.ScheduleOwnerType)

        Dim Added = Await Within("AddActivityPlan", Schedule.ProcessCommandAsync("AddActivityPlan"))
        Assert.True(Added.CommandProcessed)
        Assert.True(Platform.Messages.IsEmpty, String.Join(" | ", Platform.Messages))
        Dim Plan = Schedule.NewActivityPlanViewModel
        Assert.NotNull(Plan)
        Assert.Equal(ActivityPlanViewModelCollection.ActivityPlanModeEnum.CreateMode, Schedule.ActivityPlanMode)
        Assert.Equal(School.ContactID, Plan.VenueID)
        Dim Year = Plan.ActivityPlanYearViewModelCollection.CurrentListViewModel
        Assert.NotNull(Year)
        Assert.Equal(Schedule.AcademicYear, Year.AcademicYear)
        Assert.Equal(12, Year.Term1Sessions)
        Assert.Equal(10, Year.Term2Sessions)
        ' The user fills in the plan's description, service type, activity and ledger code.
        Plan.ActivityPlanDsc = "Year 4 violin"
        Plan.ServiceType = Schedule.AvailableServiceTypeLK.Single().ID
        Plan.Activity = Schedule.AvailableActivityLK.Single().ID
        Plan.LedgerCode = Schedule.AvailableLedgerCodeLK.Single().ID

        Dim Committed = Await Within("CommitActivity", Schedule.ProcessCommandAsync("CommitActivity"))

        Assert.True(Committed.CommandProcessed)
        Assert.True(Platform.Messages.IsEmpty, String.Join(" | ", Platform.Messages))
        Assert.Equal(ActivityPlanViewModelCollection.ActivityPlanModeEnum.ViewMode, Schedule.ActivityPlanMode)
        Assert.Contains(Plan, Schedule.VmList)
        Using Proxy As New ActivityPlanProxy
            Dim Stored = Await Proxy.GetActivityPlanModelAsync(Plan.ActivityPlan, 0)
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)
            Assert.Equal("Year 4 violin", Stored.Model.ActivityPlanDsc)
            Assert.Equal(School.ContactID, Stored.Model.VenueID)
        End Using
        Using Proxy As New ActivityPlanYearProxy
            Dim Stored = Await Proxy.GetActivityPlanYearModelListByActivityPlanAsync(Plan.ActivityPlan)
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)
            Dim StoredYear = Assert.Single(Stored.ModelList)
            Assert.Equal(Year.ActivityPlanYear, StoredYear.ActivityPlanYear)
            Assert.Equal(Schedule.AcademicYear, StoredYear.AcademicYear)
            Assert.Equal(12, StoredYear.Term1Sessions)
        End Using
    End Function

    <Fact>
    Public Async Function PupilsAddedToAPlanTakeAnEntryForEachOfItsVenueSessions() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim School = Await SeedSchoolAsync()
        ' A plan of the school for this year, diarised: its two sessions at the school.
        Dim Plan As New ActivityPlanModel With {.ActivityPlanDsc = "Year 4 violin", .ServiceType = ServiceTypeID, .VenueID = School.ContactID,
            .Activity = ActivityID, .LedgerCode = LedgerCodeID, .StartDate = ThisYear.DefaultFirstSession}
        Dim PlanYear As New ActivityPlanYearModel With {.ActivityPlan = Plan.ActivityPlan, .AcademicYear = ThisYear.AcademicYear, .Frequency = "W",
            .Term1Sessions = 2, .Term1StartDate = Date.Today}
        Dim Sessions = {1, 2}.Select(Function(No) New DiaryModel With {.Owner = School.ContactID, .ContactCategory = XperiosEnums.ContactCategoryEnum.School,
            .Subject = Plan.ActivityPlanDsc, .Location = School.ContactName, .ActivityPlanYear = PlanYear.ActivityPlanYear, .AcademicYear = ThisYear.AcademicYear,
            .SessionNo = No, .DiaryEntryType = "S", .Duration = 30, .StartDateTime = Date.Today.AddDays(7 * No).AddHours(9)}).ToList()
        Using Proxy As New ActivityPlanProxy
            Assert.True((Await Proxy.UpdateActivityPlanModelAsync(Plan)).Success)
        End Using
        Using Proxy As New ActivityPlanYearProxy
            Assert.True((Await Proxy.UpdateActivityPlanYearModelAsync(PlanYear)).Success)
        End Using
        Using Proxy As New DiaryProxy
            Assert.True((Await Proxy.UpdateDiaryModelListAsync(Sessions)).Success)
        End Using
        Await SyncOnceAsync()
        CreateLocalTables()
        Dim Card = Await OpenScheduleAsync(School)
        ' The card's own load, which puts the school's schedule keys (Add Pupil) on its toolbar.
        Assert.True((Await Within("Load", Card.InitialiseDataloadAsync())).Success)
        Dim Schedule = Card.ActivityPlanViewModelCollection
        Dim Shown = Schedule.VmList.Single(Function(x) x.ActivityPlan = Plan.ActivityPlan)
        Await Schedule.SetCurrentListItemAsync(Shown)
        ' The plan's year of the schedule's academic year is listed; the user picks it.
        Dim Current = Assert.Single(Shown.ActivityPlanYearViewModelCollection.VmList)
        Assert.Equal(PlanYear.ActivityPlanYear, Current.ActivityPlanYear)
        Await Shown.ActivityPlanYearViewModelCollection.SetCurrentListItemAsync(Current)
        Assert.True((Await Current.LoadDiaryAsync()).Success)

        ' The schedule's Add Pupil command opens the plan's dialog in the card's fly-in panel; two
        ' pupils are added through the dialog's own command, and its save adds them to the plan.
        Assert.True((Await Within("AddPupil", Schedule.ProcessCommandAsync("AddPupil"))).CommandProcessed)
        Dim Dialog = Assert.IsType(Of AddPupilManagerViewModel)(Card.DisplayContainerViewModel.FlyinPanel.ViewModel)
        Assert.Same(Current, Dialog.ActivityPlanYearViewModel)
        For Each Name In {"Ava Stone", "Ben Cole"}
            Assert.True((Await Dialog.ProcessCommandAsync("AddPupil")).CommandProcessed)
            Dim Pupil = Dialog.AddPupilList.Last()
            Pupil.FirstName = Name.Split(" "c)(0)
            Pupil.LastName = Name.Split(" "c)(1)
            Pupil.LessonType = "G"
        Next
        Assert.True((Await Dialog.ProcessCommandAsync("SaveRecord")).CommandProcessed)

        Assert.True(Platform.Messages.IsEmpty, String.Join(" | ", Platform.Messages))
        Assert.False(Card.DisplayContainerViewModel.FlyinPanelShow)
        Assert.True(Card.Modified)
        Dim Applicants = Shown.PupilActivityViewModelCollection.VmList.OfType(Of TuitionApplicantViewModel).ToList()
        Assert.Equal({"Ava", "Ben"}, Applicants.Select(Function(x) x.FirstName).OrderBy(Function(x) x).ToArray())
        For Each Applicant In Applicants
            ' Each pupil has an entry of their own for each session, at its time, with the lookup
            ' row that names them and links their tuition place.
            Dim Own = Card.DiaryViewModelCollection.VmList.Where(Function(x) x.Owner = Applicant.TuitionApplicant).OrderBy(Function(x) x.SessionNo).ToList()
            Assert.Equal({1, 2}, Own.Select(Function(x) x.SessionNo).ToArray())
            Assert.Equal(Sessions.Select(Function(x) x.StartDateTime).ToArray(), Own.Select(Function(x) x.StartDateTime).ToArray())
            Assert.All(Own, Sub(x)
                                Assert.Equal(CInt(XperiosEnums.ContactCategoryEnum.Pupil), CInt(x.ContactCategory))
                                Assert.Equal(PlanYear.ActivityPlanYear, x.ActivityPlanYear)
                                Assert.True(x.ItemModel.IsAdded)
                                Assert.Equal(Applicant.FirstName, x.LKDiaryViewModel.LKDiaryModel.FirstName)
                                Assert.Equal(Applicant.TuitionApplicant, x.LKDiaryViewModel.LKDiaryModel.TuitionApplicant)
                            End Sub)
        Next

        ' The card's save stores the pupils' places and their entries, at the plan's venue.
        Dim Saved = Await Within("Save", Card.SaveDataAsync())
        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Assert.True(Platform.Messages.IsEmpty, String.Join(" | ", Platform.Messages))
        For Each Applicant In Applicants
            Using Proxy As New TuitionApplicantProxy
                Dim Stored = Await Proxy.GetTuitionApplicantModelAsync(Applicant.TuitionApplicant)
                Assert.True(Stored.Success, Stored.ErrorContext?.Message)
                Assert.Equal(ServiceTypeID, Stored.Model.ServiceType)
                Assert.Equal(Plan.ActivityPlan, Stored.Model.ActivityPlan)
            End Using
            Using Proxy As New DiaryProxy
                Dim Stored = Await Proxy.GetDiaryModelListByTuitionApplicantAsync(Applicant.TuitionApplicant)
                Assert.True(Stored.Success, Stored.ErrorContext?.Message)
                Assert.Equal(Sessions.Select(Function(x) x.StartDateTime).ToArray(), Stored.ModelList.OrderBy(Function(x) x.SessionNo).Select(Function(x) x.StartDateTime).ToArray())
                Assert.All(Stored.ModelList, Sub(x) Assert.Equal(School.ContactName, x.Location))
            End Using
        Next
    End Function

    ''' <summary>
    ''' The views (030's ViewLoader in the program): a dialog's view is a stand-in; the loader's
    ''' other calls do nothing.
    ''' </summary>
    Private Class TestViews
        Inherits RealProxy

        Public Sub New()
            MyBase.New(GetType(IViewLoader))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Dim Result As Object = If(Method.MethodName = NameOf(IViewLoader.GetDialogView), New TestView, Nothing)
            Return New ReturnMessage(Result, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

    ''' <summary>
    ''' The card's view (030's in the program), which only takes its data context.
    ''' </summary>
    Private Class TestView
        Implements IDisplayPanelChild

        Public Sub SetDataContext(ViewModel As Object) Implements IDisplayPanelChild.SetDataContext
        End Sub
    End Class

End Class
