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
''' The program as a new user meets it against the data server's stand-in (stubs/DataServer): the
''' console's start (the pick, the first sync that fills the new cache and builds the menu), record
''' cards opened from the menu and added through their toolbar, and the report screens' rows.
''' </summary>
<Collection("LocalDatabase")>
Public Class SyncCardsReportsTests
    Inherits XperiosConsoleStandInTests

    Public Sub New()
        MyBase.New("newuser", 880000, "r.lane@fenwick.example", "Rae", "Lane")
    End Sub

    ''' <summary>
    ''' The console started with the user's read and write on the cards named, the configuration (all
    ''' modules) and the rows Store writes.
    ''' </summary>
    Private Overloads Function StartConsoleAsync(Store As Func(Of String, Task), MakeEveryTable As Boolean, ParamArray FunctionKeys As String()) As Task(Of ConsoleViewModel)
        Return StartConsoleAsync(New ConfigurationModel With {.BusinessName = "Fenwick Music Service", .Modules = &HFFFF, .StartAcademicYearMonth = 9, .NoOfTerms = 3}, Store, MakeEveryTable, FunctionKeys)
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
            End Function, False)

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
            End Function, True, "AcademicYear", "ActivityRate", "Prospectus", "ServiceType", "Study")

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
        Dim Detailed = Await DisplayAsync(Answers, New rptDebtorBalancesViewModel With {.DebtorBalances = False, .OutstandingInvoicesDetailed = True, .ToDate = Date.Today})
        Assert.Equal({$"1 | {Lessons.TransDate:dd-MMM-yy} | 150.00 | 60.00 | 100.00 | 40.00 | Lessons | Violin | Marsh",
                      $"1 | {Lessons.TransDate:dd-MMM-yy} | 150.00 | 60.00 | 50.00 | 20.00 | Lessons | Theory | Marsh"}, Detailed.Where(Function(l) l.Contains("| Lessons |")))
        Dim Cards = Await DisplayAsync(Answers, New rptListCardTransactionsViewModel With {.FromDate = Date.Today.AddDays(-1), .ToDate = Date.Today, .rdoByDate = True})
        Assert.Contains($"{Date.Today:dd-MMM-yy} | Harbour Trust", Cards)
        Dim Scheduled = Await DisplayAsync(Answers, New rptPaymentScheduleDuePaymentsViewModel With {.ScheduledDate = Date.Today})
        Assert.Contains("40.00 | SCH-1 | Harbour Trust", Scheduled)
        ' The lesson's day, its start and end as text, then as times, and its length.
        Dim Schedules = Await DisplayAsync(Answers, New rptTeacherScheduleViewModel With {.ToDate = Date.Today})
        Assert.Contains($"{Lesson.DayOfWeek} | 10:30 | 11:15 | 10:30 | 11:15 | 45 | 0", Schedules)
    End Function

End Class
