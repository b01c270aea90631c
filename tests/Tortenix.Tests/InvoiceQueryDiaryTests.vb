Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' A membership's fee worked out from its card's record, and a stored query run through the
' query screen's RunQuery (ExtractDataViewModel) against the data server's stand-in, which runs its
' select read-only on the key's database.
<Collection("LocalDatabase")>
Public Class InvoiceQueryDiaryTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("invoicequery", 700000)
    End Sub

    Private Async Function UntilAsync(Condition As Func(Of Boolean), Message As String) As Task
        Dim Deadline = Date.Now.AddSeconds(30)
        Do Until Condition()
            Assert.True(Date.Now < Deadline, Message & ": " & String.Join(" | ", Platform.Errors))
            Await Task.Delay(50)
        Loop
    End Function

    <Fact>
    Public Async Function MembershipFeeFollowsTheRemissionSetOnItsCard() As Task
        Await PickDatabaseAsync()
        Dim Year = Guid.NewGuid
        Dim Rate As New ActivityRateModel With {.ActivityRateDsc = "Orchestra", .ActivityRateType = "G"}
        Using Proxy As New ActivityRateProxy
            Assert.True((Await Proxy.UpdateActivityRateModelAsync(Rate)).Success)
        End Using
        Using Proxy As New ActivityRateChargeProxy
            Assert.True((Await Proxy.UpdateActivityRateChargeModelAsync(New ActivityRateChargeModel With {.ActivityRate = Rate.ActivityRate, .AcademicYear = Year, .Charge = 40})).Success)
        End Using
        Dim Half As New RemissionModel With {.RemissionDsc = "Half", .RemissionValue = 50}
        Using Proxy As New RemissionProxy
            Assert.True((Await Proxy.UpdateRemissionModelAsync(Half)).Success)
        End Using
        ' The card's record as read, under its list row (which stays as the list read it).
        Dim Row As New LKGroupMemberModel With {.GroupMemberID = Guid.NewGuid, .AcademicYear = Year, .StartDate = New Date(2025, 9, 1), .ActivityRate = Rate.ActivityRate}
        Dim Card As New GroupMemberViewModel(Nothing, False, New GroupMemberModel With {.GroupMemberID = Row.GroupMemberID, .AcademicYear = Year, .StartDate = Row.StartDate, .ActivityRate = Rate.ActivityRate},
                                             New LKGroupMemberViewModel With {.LKGroupMemberModel = Row})
        Card.PerformCalculationOnChange = True

        Card.Remission = Half.Remission

        Await UntilAsync(Function() Card.CalculationOutput IsNot Nothing, "The fee was not recalculated")
        Assert.Equal((40D, 20D, 20D), (Card.CalculationOutput.FeeApplied, Card.CalculationOutput.RemissionAmtApplied, Card.NettValue))
    End Function

    ''' <summary>
    ''' The query screen (ExtractDataViewModel) of the dashboard that the console's Dashboard button
    ''' opens, with its stored queries listed: each of QuerySQL stored in the customer's database as
    ''' the sync stores it.
    ''' </summary>
    Private Async Function OpenQueriesAsync(ParamArray QuerySQL As String()) As Task(Of ExtractDataViewModel)
        Using Proxy As New QueryProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
            For Each Query In QuerySQL
                Assert.True((Await Proxy.UpdateQueryToSyncAsync(True, New QueryModel With {.QueryID = Guid.NewGuid, .QueryDsc = Query, .QuerySQL = Query, .Tags = ""})).Success)
            Next
        End Using
        Using Proxy As New DashboardPartProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
        End Using
        Tortenix.Core.ViewModels.Bootstrapper.Bind(Of Tortenix.Xperios.Core.ICommandFactory)(New TestCommands)
        Dim Console = CType(XperiosViewModel.ConsoleViewModel, ConsoleViewModel)
        Console.DisplayContainerViewModel = New DisplayContainerViewModel
        CType(Console.MenuBarButtonCommand, Action(Of Object))("Dashboard")
        Await UntilAsync(Function() Console.DashboardMode = ConsoleViewModel.DashboardModeEnum.Dashboards, "The dashboard did not open")
        Return Console.DashboardViewModel.ExtractDataViewModel
    End Function

    ''' <summary>
    ''' The query whose text is Sql chosen in the list and Run Query pressed; returns once its data
    ''' is shown or its error is.
    ''' </summary>
    Private Async Function RunQueryAsync(Queries As ExtractDataViewModel, Sql As String) As Task(Of DataTable)
        Platform.Clear()
        Await Queries.ProcessCommandAsync("Previous")
        Await Queries.LKQueryViewModelCollection.SetCurrentLKViewModelAsync(Queries.LKQueryViewModelCollection.VMLK.Single(Function(x) x.QueryDsc = Sql))
        Await Queries.ProcessCommandAsync("RunQuery")
        Await UntilAsync(Function() Queries.ExtractDataTable IsNot Nothing OrElse Not Platform.Errors.IsEmpty, "The query did not run")
        Return Queries.ExtractDataTable
    End Function

    <Fact>
    Public Async Function StoredQueryRunsItsSelectOnTheCustomersDatabase() As Task
        Await PickDatabaseAsync()
        Using Proxy As New ContactProxy
            For Each Name In {"Ana Ruiz", "Sam Reid"}
                Assert.True((Await Proxy.UpdateContactModelAsync(New ContactModel With {.ContactName = Name, .Individual = True})).Success)
            Next
            Assert.True((Await Proxy.UpdateContactModelAsync(New ContactModel With {.ContactName = "Hill School", .Individual = False})).Success)
        End Using
        Const People = "select ContactName from tblContact where Individual = 1 order by ContactName"
        Dim Queries = Await OpenQueriesAsync(People)

        Dim Rows = Await RunQueryAsync(Queries, People)

        Assert.Equal("", String.Join(" | ", Platform.Errors))
        Assert.Equal({"Ana Ruiz", "Sam Reid"}, Rows.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ContactName"))).ToArray())
    End Function

    <Fact>
    Public Async Function StoredQueryThatIsNoSelectOrThatItsDatabaseCannotRunIsRefused() As Task
        Await PickDatabaseAsync()
        Using Proxy As New ContactProxy
            Assert.True((Await Proxy.UpdateContactModelAsync(New ContactModel With {.ContactName = "Ana Ruiz", .Individual = True})).Success)
        End Using
        Const Purge = "delete from tblContact", Sneak = "select 1; delete from tblContact", Missing = "select Name from tblNowhere"
        Dim Queries = Await OpenQueriesAsync(Purge, Sneak, Missing)

        For Each Query In {Purge, Sneak}
            Assert.Null(Await RunQueryAsync(Queries, Query))
            Assert.Contains("a select and nothing else, not " & Query, Assert.Single(Platform.Errors))
        Next
        Assert.Null(Await RunQueryAsync(Queries, Missing))
        Assert.Contains("no such table: tblNowhere", Assert.Single(Platform.Errors))
        Using Proxy As New ContactProxy
            Assert.Single((Await Proxy.GetContactModelListAsync()).ModelList)
        End Using
    End Function

End Class

' An invoice's Outstanding on the debtor's card (ContactLedgerTests' set-up): its value
' less the receipts and authorised credits allocated to it.
Partial Public Class ContactLedgerTests

    <Fact>
    Public Async Function InvoiceOutstandingIsItsValueLessItsReceiptAndAuthorisedCredit() As Task
        Dim Stored = Await StoreDebtorAsync("Morgan Ellis")
        Dim Fees As New DLInvoiceModel With {.TransNo = 1001, .Debtor = Stored.Debtor.ContactID, .TransValue = 120, .Status = "N", .InvoiceHeading = "Lessons"}
        Await StoreInvoicesAsync(Fees)
        Using Proxy As New DLReceiptProxy
            Assert.True((Await Proxy.UpdateDLReceiptModelListAsync(New List(Of DLReceiptModel) From {
                New DLReceiptModel With {.TransID = Guid.NewGuid, .TransNo = 501, .TransType = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt, .Debtor = Stored.Debtor.ContactID, .TransValue = 50, .Status = "A", .InvoiceTransID = Fees.TransID}})).Success)
        End Using
        ' Credits hold negative values, as the card's Post Adjustment Credit stores them; one still
        ' pending takes nothing off.
        Using Proxy As New DLAdjustmentProxy
            For Each Credit In {(No:=601, Status:="A"), (No:=602, Status:="P")}
                Assert.True((Await Proxy.UpdateDLAdjustmentModelAsync(New DLAdjustmentModel With {.TransNo = Credit.No, .TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit,
                    .Debtor = Stored.Debtor.ContactID, .InvoiceTransID = Fees.TransID, .GoodsValue = -20, .Status = Credit.Status, .TransDate = Date.Today})).Success)
            Next
        End Using
        Await StartConsoleAsync()
        Dim Ledger = Await ChooseDebtorTabAsync(Await OpenContactAsync(Stored.Debtor), DebtorViewModel.TabIndexEnum.TabInvoices)

        Dim Invoice = CType(Ledger.InvoiceList.Single(Function(x) x.TransID = Fees.TransID), DLInvoiceViewModel)
        Await Invoice.EnsureAssociatedTransactionsLoadedAsync()

        Assert.Equal((120D, 70D, 50D), (Invoice.InvoiceTransValue, Invoice.Payments, Invoice.Outstanding))
        Assert.Equal("", String.Join(" | ", Platform.Errors))
    End Function

End Class

' Diarise ("Diarise from this Session forward") on a school's schedule opened again after its
' plan was committed and saved (ActivityPlanAndImportTests' set-up): the calendar's session chosen as the
' view hands it on (030 ucDiaryDisplay's SelectedActivitiesChanged, through ScheduleCommandConverter, to
' the schedule's ScheduleCommand).
Partial Public Class ActivityPlanAndImportTests

    <Fact>
    Public Async Function DiariseFromASessionChosenOnTheReopenedScheduleRunsOnItsPlanYear() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Tortenix.Core.ViewModels.Bootstrapper.Bind(Of ICommandFactory, Tortenix.Core.WPF.GenericCommand)()
        Dim School = Await SeedSchoolAsync()
        Using Proxy As New AcademicYearTermProxy
            Assert.True((Await Proxy.UpdateAcademicYearTermModelListAsync({New AcademicYearTermModel With {.AcademicYearTerm = Guid.NewGuid, .AcademicYear = ThisYear.AcademicYear,
                .AcademicYearTermDsc = "Summer", .TermNo = 3, .FromDate = New Date(ThisYear.AcademicYearNo + 1, 4, 20),
                .ToDate = New Date(ThisYear.AcademicYearNo + 1, 7, 17), .DefaultFirstSession = New Date(ThisYear.AcademicYearNo + 1, 4, 20)}}.ToList)).Success)
        End Using
        Await SyncOnceAsync()
        CreateLocalTables()
        Dim Card = Await OpenScheduleAsync(School)
        Dim Year = Await CommitPlanAsync(Card.ActivityPlanViewModelCollection, "Year 3 cello", DayOfWeek.Monday, 3)
        Assert.True((Await Within("Save", Card.SaveDataAsync())).Success)
        Await SyncOnceAsync()
        ' The card opened again, on its Diary tab: the calendar shows the sessions of its first plan.
        Card = Await OpenScheduleAsync(School)
        Dim Schedule = Card.ActivityPlanViewModelCollection
        Assert.True((Await Within("Diary", Schedule.DiaryPreLoadAsync())).Success)
        Dim Session = Schedule.DiaryViewModelCollection.VmList.Single(Function(x) x.SessionNo = 1)

        Dim Chosen As New ScheduleEventArgs With {.EventName = "SelectedActivitiesChanged", .ActivityList = New List(Of DiaryViewModel) From {Session}}
        CType(Schedule.ScheduleCommand, System.Windows.Input.ICommand).Execute(Chosen)
        Dim Deadline = Date.Now.AddSeconds(30)
        Do Until Session.OrgStartDateTime IsNot Nothing
            Assert.True(Date.Now < Deadline, "The session was not chosen")
            Await Task.Delay(50)
        Loop
        Dim Diarised = Await Within("Diarise", Schedule.ProcessCommandAsync("Diarise"))

        Assert.True(Diarised.CommandProcessed)
        Assert.Equal("", String.Join(" | ", Platform.Errors))
        Assert.Equal(Year.ActivityPlanYear, Schedule.CurrentListViewModel.CurrentActivityPlanYearViewModel.ActivityPlanYear)
        Assert.Same(Session, Schedule.SelectedActivity)
        Assert.True(Card.Modified)
    End Function

End Class

' A schedule's diary months (DiaryViewModelCollection's Get...YearMonthLookupAsync, which the
' schedule's Load...DiaryForDateRangeAsync call month by month) read from the picked database's
' local cache, and the entries they load.
<Collection("LocalDatabase")>
Public Class DiaryMonthLoadTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("diarymonth", 800000)
    End Sub

    ''' <summary>
    ''' A contact card's diary, with one lesson in October 2025 stored for each of Owners (as the
    ''' sync stores them).
    ''' </summary>
    Private Async Function StoreLessonsAsync(ParamArray Owners As Guid()) As Task(Of DiaryViewModelCollection)
        Await PickDatabaseAsync()
        CreateLocalTables()
        Using Proxy As New DiaryProxy
            Dim Synced = Await Proxy.UpdateDiaryListToSyncAsync(True, Owners.Select(Function(o) New DiaryModel With {.Owner = o, .ContactCategory = XperiosEnums.ContactCategoryEnum.School,
                .StartDateTime = New Date(2025, 10, 13, 16, 0, 0), .Duration = 30}).ToList)
            Assert.True(Synced.Success, Synced.ErrorContext?.Message)
        End Using
        Dim Contact As New ContactViewModel
        Contact.SetRootViewModel(Contact)
        Contact.InitialiseViewModel()
        Return Contact.DiaryViewModelCollection
    End Function

    <Fact>
    Public Async Function AMonthLoadedForOneVenueIsStillLoadedForAnother() As Task
        Dim Hall = Guid.NewGuid, School = Guid.NewGuid
        Dim Diary = Await StoreLessonsAsync(Hall, School)

        Assert.True((Await Diary.GetDiaryByVenueYearMonthLookupAsync(Hall, 2025, 10)).Success)
        Assert.True((Await Diary.GetDiaryByVenueYearMonthLookupAsync(School, 2025, 10)).Success)

        Assert.Equal({Hall, School}.OrderBy(Function(x) x), Diary.VmList.Select(Function(x) x.Owner).OrderBy(Function(x) x))
    End Function

    <Fact>
    Public Async Function ALessonWithNoApplicantShowsNoApplicantAmounts() As Task
        Dim Hall = Guid.NewGuid
        Dim Diary = Await StoreLessonsAsync(Hall)
        Assert.True((Await Diary.GetDiaryByVenueYearMonthLookupAsync(Hall, 2025, 10)).Success)
        Dim Lesson = Diary.VmList.Single()

        Assert.Equal((0D, 0D), (Lesson.TuitionApplicant_Discount, Lesson.TuitionApplicant_Bursary2Amt))
    End Function

End Class

' A teacher row of the diary entry editor (EditDiaryInfoViewModel's Add Teacher), with the teacher
' and contract lookups that the schedule hands the editor (ActivityPlanViewModelCollection).
<Collection("LocalDatabase")>
Public Class DiaryTeacherTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("diaryteacher", 810000)
    End Sub

    <Fact>
    Public Async Function ChoosingATeacherWithNoPrimaryContractTakesItsFirstContract() As Task
        Dim Adams As New LKTeacherModel With {.TeacherID = Guid.NewGuid, .FirstName = "Ann", .LastName = "Adams"}
        Dim Baker As New LKTeacherModel With {.TeacherID = Guid.NewGuid, .FirstName = "Ben", .LastName = "Baker"}
        Dim Hourly As New LKTeacherContractViewModel With {.LKTeacherContractModel = New LKTeacherContractModel With {.TeacherContract = Guid.NewGuid, .TeacherID = Baker.TeacherID, .PrimaryContract = False}}
        ' The schedule's editor, on the contact card shown in the console's display container.
        Await PickDatabaseAsync()
        Dim Contact As New ContactViewModel
        Contact.SetRootViewModel(Contact)
        Contact.InitialiseViewModel()
        Contact.SetDisplayContainerViewModel(New DisplayContainerViewModel)
        Dim Editor As New EditDiaryInfoViewModel(Contact, Contact.ActivityPlanViewModelCollection) With {
            .TeacherLK = {Adams, Baker}.Select(Function(t) New LKTeacherViewModel With {.LKTeacherModel = t}).ToList,
            .TeacherContractLK = New List(Of LKTeacherContractViewModel) From {Hourly},
            .TaskResultLK = New List(Of LKTaskResultViewModel)}
        Await Editor.ProcessCommandAsync("AddTeacher")
        Dim Row = Editor.DiaryTeacherList.Single()

        Row.LKTeacherViewModel = Editor.AvailableTeacherLK.Single(Function(t) t.ID = Baker.TeacherID)

        Assert.Same(Hourly, Row.LKTeacherContractViewModel)
        Assert.True(Row.IsContract)
    End Function

End Class
