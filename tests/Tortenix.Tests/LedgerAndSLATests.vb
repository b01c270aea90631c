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

' The ledger's and the SLA list's jobs through 013's view models against the
' data server's stand-in (stubs/DataServer): a debtor's contact card opened on its ledger, whose
' toolbar keys reach ContactLedgerViewModelCollection, and a school's SLA chosen in its list. The
' state a picked database leaves is set up as DatabaseManagerViewModel sets it (as
' ViewModelDataTests does); the views are stand-ins that take nothing (WPF does not run here).
<Collection("LocalDatabase")>
Public Class LedgerAndSLATests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("ledger", 400000, Sub()
                                         Bootstrapper.Bind(Of Tortenix.Core.ICommandFactory)(New TestCommands)
                                         Bootstrapper.Bind(Of Tortenix.Xperios.Core.ICommandFactory)(New TestCommands)
                                         Bootstrapper.Bind(Of IViewLoader)(CType(New TestViews().GetTransparentProxy(), IViewLoader))
                                     End Sub)
        XperiosViewModel.CurrentConfiguration = New Configuration_SelectSummaryModel With {.StartAcademicYearMonth = 9, .NoOfTerms = 3, .FinalInstallmentDue = 14, .EducationSystem = ConfigurationModel.EducationSystemEnum.English}
    End Sub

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
    ''' The current academic year (from StartAcademicYearMonth) with its three terms stored on the server.
    ''' </summary>
    Private Async Function StoreAcademicYearAsync() As Task(Of AcademicYearModel)
        Dim Start = XperiosViewModel.AcademicYearStart
        Dim Year As New AcademicYearModel With {.AcademicYear = Guid.NewGuid, .AcademicYearNo = Start.Year, .AcademicYearDsc = $"{Start.Year}/{Start.Year + 1}", .DefaultFirstSession = Start, .DefaultSessions = 10}
        Using Proxy As New AcademicYearProxy
            Dim Saved = Await Proxy.UpdateAcademicYearModelAsync(Year)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Dim Terms = Enumerable.Range(0, 3).Select(Function(No) New AcademicYearTermModel With {.AcademicYearTerm = Guid.NewGuid, .AcademicYear = Year.AcademicYear, .TermNo = CByte(No + 1),
            .AcademicYearTermDsc = "Term " & (No + 1), .FromDate = Start.AddMonths(4 * No), .ToDate = Start.AddMonths(4 * No + 4).AddDays(-1), .DefaultFirstSession = Start.AddMonths(4 * No), .DefaultSessions = 10}).ToList()
        Using Proxy As New AcademicYearTermProxy
            Dim Saved = Await Proxy.UpdateAcademicYearTermModelListAsync(Terms)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Return Year
    End Function

    ''' <summary>
    ''' The ledger's other tables, empty, as a customer's database holds them (the stand-in makes a
    ''' table when it is first read), so the sync brings them into the cache the card reads.
    ''' </summary>
    Private Shared Async Function OpenCardTablesAsync() As Task
        Dim Replies As New List(Of ServerReplyContext)
        Using Proxy As New CardTransactionProxy
            Replies.Add(Await Proxy.GetCardTransactionModelListAsync())
        End Using
        Using Proxy As New DLAdjustmentProxy
            Replies.Add(Await Proxy.GetDLAdjustmentModelAsync(Guid.Empty))
        End Using
        Using Proxy As New DLRefundProxy
            Replies.Add(Await Proxy.GetDLRefundModelListAsync())
        End Using
        Using Proxy As New DLJournalProxy
            Replies.Add(Await Proxy.GetDLJournalModelListAsync())
        End Using
        Using Proxy As New PaymentScheduleProxy
            Replies.Add(Await Proxy.GetPaymentScheduleModelListAsync())
        End Using
        Using Proxy As New PaymentScheduleLineProxy
            Replies.Add(Await Proxy.GetPaymentScheduleLineModelListAsync())
        End Using
        Using Proxy As New DepositProxy
            Replies.Add(Await Proxy.GetDepositModelListAsync())
        End Using
        For Each Reply In Replies
            Assert.True(Reply.Success, Reply.ErrorContext?.Message)
        Next
    End Function

    ''' <summary>
    ''' The contact card as the console opens it for a row of its list (DisplayContainerViewModel.SelectRecordCardAsync):
    ''' in the console's container, made from the row, its record loaded and its parts set up.
    ''' </summary>
    Private Async Function OpenContactCardAsync(Contact As ContactModel) As Task(Of ContactViewModel)
        Dim Row As New LKContactViewModel With {.LKContactModel = New LKContactModel With {.ContactID = Contact.ContactID, .ContactName = Contact.ContactName, .ContactCategory = Contact.ContactCategory}}
        Dim Card As New ContactViewModel
        Dim Container As New DisplayContainerViewModel With {.MainDisplayPanel = New DisplayPanelViewModel}
        Card.SetDisplayContainerViewModel(Container)
        Card.SetRootViewModel(Card)
        Container.MainDisplayPanel.ViewModel = Card
        Card.RecordCardViewModelCreate(Row, New MenuItem With {.ItemKey = "Contact", .ItemClass = "Contact", .ItemType = MenuCommandType.RecordCard})
        Dim Loaded = Await Card.LoadSelectedRecordCardAsync()
        Assert.True(Loaded.Success, Loaded.ErrorContext?.Message)
        Loaded = Await Card.InitialiseDataloadAsync()
        Assert.True(Loaded.Success, Loaded.ErrorContext?.Message)
        Return Card
    End Function

    ''' <summary>
    ''' Presses a toolbar button of the card (its MenuBarButtonCommand, as the view's button does) and
    ''' waits until its command has run.
    ''' </summary>
    Private Shared Async Function ToolbarAsync(Card As IRecordCardBaseViewModel, Key As String) As Task
        CType(Card.MenuBarButtonCommand, Action(Of Object))(Key)
        Dim Deadline = Date.Now.AddSeconds(30)
        Do While CType(Card, BaseViewModel).ExecutingCommand
            Assert.True(Date.Now < Deadline, Key & " did not finish")
            Await Task.Delay(50)
        Loop
    End Function

    <Fact>
    Public Async Function ReAllocatedReceiptIsSavedOnTheInvoiceChosenInTheDialog() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Await StoreAcademicYearAsync()
        Dim Debtor = Await StoreDebtorContactAsync("Sam Reid")
        Dim Autumn As New DLInvoiceModel With {.TransNo = 1, .Debtor = Debtor.ContactID, .TransValue = 120, .Status = "N", .InvoiceHeading = "Autumn lessons"}
        Dim Spring As New DLInvoiceModel With {.TransNo = 2, .Debtor = Debtor.ContactID, .TransValue = 90, .Status = "N", .InvoiceHeading = "Spring lessons"}
        Using Proxy As New DLInvoiceProxy
            Assert.True((Await Proxy.UpdateDLInvoiceModelListAsync(New List(Of DLInvoiceModel) From {Autumn, Spring})).Success)
        End Using
        Dim Paid As New DLReceiptModel With {.TransID = Guid.NewGuid, .TransNo = 7, .TransType = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt, .Debtor = Debtor.ContactID, .TransValue = 90, .Status = "A", .InvoiceTransID = Autumn.TransID}
        Using Proxy As New DLReceiptProxy
            Assert.True((Await Proxy.UpdateDLReceiptModelListAsync(New List(Of DLReceiptModel) From {Paid})).Success)
        End Using
        Await OpenCardTablesAsync()
        Await SyncOnceAsync()

        ' The card's ledger tab lists the debtor's postings; the receipt is chosen and ReAllocate pressed.
        Dim Card = Await OpenContactCardAsync(Debtor)
        Await TabChoice.ChooseDebtorTabAsync(Card, DebtorViewModel.TabIndexEnum.TabLedger, Function() String.Join(" | ", Platform.Errors))
        Dim Ledger = Card.ContactLedgerViewModelCollection
        Await Ledger.SetCurrentListItemAsync(Ledger.VmList.Single(Function(x) x.TransID = Paid.TransID))
        ' The card's lookups of tables this database holds no rows of (the cache has no such table)
        ' have reported their errors; the job starts from a clean list.
        Platform.Clear()
        Await ToolbarAsync(Card, "ReAllocate")

        ' The dialog takes the whole receipt to the spring invoice, and its save posts it.
        Dim Dialog = CType(Card.DisplayContainerViewModel.FlyinPanel.ViewModel, PostTransactionViewModel)
        Assert.True(Card.DisplayContainerViewModel.FlyinPanelShow)
        Dialog.AllocateToDLInvoiceViewModel = CType(Ledger.InvoiceList.Single(Function(x) x.TransID = Spring.TransID), DLInvoiceViewModel)
        Dialog.SaveAction.Invoke()
        Dim Deadline = Date.Now.AddSeconds(30)
        Do While Card.DisplayContainerViewModel.FlyinPanelShow
            Assert.True(Date.Now < Deadline, "The reallocation was not posted: " & String.Join("; ", Platform.Errors))
            Await Task.Delay(50)
        Loop

        Using Proxy As New DLReceiptProxy
            Dim Stored = Await Proxy.GetDLReceiptModelAsync(Paid.TransID)
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)
            Assert.Equal(Spring.TransID, Stored.Model.InvoiceTransID)
        End Using
        Assert.True(Platform.Errors.IsEmpty, String.Join(" | ", Platform.Errors))
    End Function

    <Fact>
    Public Async Function TermlyScheduleKeyPlansOnePaymentForEachOpenTerm() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim Year = Await StoreAcademicYearAsync()
        Dim Debtor = Await StoreDebtorContactAsync("Ana Lopes")
        ' A yearly invoice of 120 paid by a monthly plan of two pending payments.
        Dim Plan As New PaymentScheduleModel With {.Debtor = Debtor.ContactID, .AcademicYear = Year.AcademicYear, .InstallmentOption = "M", .Status = "A"}
        Using Proxy As New PaymentScheduleProxy
            Assert.True((Await Proxy.UpdatePaymentScheduleModelListAsync(New List(Of PaymentScheduleModel) From {Plan})).Success)
        End Using
        Using Proxy As New PaymentScheduleLineProxy
            Assert.True((Await Proxy.UpdatePaymentScheduleLineModelListAsync(Enumerable.Range(1, 2).Select(Function(n) New PaymentScheduleLineModel With {
                .PaymentSchedule = Plan.PaymentSchedule, .Amount = 60, .Status = "P", .DueDate = Date.Today.AddMonths(n), .ScheduleDate = Date.Today.AddMonths(n)}).ToList())).Success)
        End Using
        Dim Fees As New DLInvoiceModel With {.TransNo = 3, .Debtor = Debtor.ContactID, .TransValue = 120, .Status = "N", .InvoiceHeading = "Lessons", .AcademicYear = Year.AcademicYear, .PaymentSchedule = Plan.PaymentSchedule}
        Using Proxy As New DLInvoiceProxy
            Assert.True((Await Proxy.UpdateDLInvoiceModelListAsync(New List(Of DLInvoiceModel) From {Fees})).Success)
        End Using
        Await OpenCardTablesAsync()
        Await SyncOnceAsync()

        ' The card's payment schedule tab: the plan chosen (its lines load), then the invoice, and TermlySchedule pressed.
        Dim Card = Await OpenContactCardAsync(Debtor)
        Await TabChoice.ChooseDebtorTabAsync(Card, DebtorViewModel.TabIndexEnum.TabPaymentSchedule, Function() String.Join(" | ", Platform.Errors))
        Dim Ledger = Card.ContactLedgerViewModelCollection
        Dim Schedules = Ledger.PaymentScheduleViewModelCollection
        Await Schedules.SetCurrentListItemAsync(Schedules.VmList.Single(Function(x) x.PaymentSchedule = Plan.PaymentSchedule))
        Await Ledger.SetCurrentListItemAsync(Ledger.InvoiceList.Single(Function(x) x.TransID = Fees.TransID))
        Platform.Clear()
        Await ToolbarAsync(Card, "TermlySchedule")

        ' The invoice's plan: three terms are open (the year's first term holds today), so the 120
        ' is paid as 40 a term, the two monthly payments changed and one added.
        Dim Schedule = CType(Ledger.CurrentListViewModel, DLInvoiceViewModel).PaymentScheduleViewModel
        Assert.True(Platform.Errors.IsEmpty, String.Join(" | ", Platform.Errors))
        Assert.Equal({40D, 40D, 40D}, Schedule.PaymentScheduleLineViewModelCollection.VmList.Where(Function(x) x.ItemModel Is Nothing OrElse Not x.ItemModel.IsDeleted).Select(Function(x) x.Amount).ToArray())
    End Function

    <Fact>
    Public Async Function MonthlyScheduleKeyPastThePlansLastPaymentDateLeavesOnePaymentOfWhatIsOwed() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        ' Last academic year, with no term open: the plan's last payment date has passed.
        Dim Start = XperiosViewModel.AcademicYearStart.AddYears(-1)
        Dim Year As New AcademicYearModel With {.AcademicYear = Guid.NewGuid, .AcademicYearNo = Start.Year, .AcademicYearDsc = $"{Start.Year}/{Start.Year + 1}", .DefaultFirstSession = Start, .DefaultSessions = 10}
        Using Proxy As New AcademicYearProxy
            Assert.True((Await Proxy.UpdateAcademicYearModelAsync(Year)).Success)
        End Using
        Dim Debtor = Await StoreDebtorContactAsync("Ivo Kent")
        ' An invoice of 120 on a monthly plan of two payments of 60: the first taken today, and its receipt
        ' stored; the second pending.
        Dim Plan As New PaymentScheduleModel With {.Debtor = Debtor.ContactID, .AcademicYear = Year.AcademicYear, .InstallmentOption = "M", .Status = "A"}
        Using Proxy As New PaymentScheduleProxy
            Assert.True((Await Proxy.UpdatePaymentScheduleModelListAsync(New List(Of PaymentScheduleModel) From {Plan})).Success)
        End Using
        Using Proxy As New PaymentScheduleLineProxy
            Assert.True((Await Proxy.UpdatePaymentScheduleLineModelListAsync(New List(Of PaymentScheduleLineModel) From {
                New PaymentScheduleLineModel With {.PaymentSchedule = Plan.PaymentSchedule, .Amount = 60, .Status = "S", .DueDate = Date.Today, .ScheduleDate = Date.Today, .ProcessDate = Date.Today},
                New PaymentScheduleLineModel With {.PaymentSchedule = Plan.PaymentSchedule, .Amount = 60, .Status = "P", .DueDate = Date.Today.AddMonths(1), .ScheduleDate = Date.Today.AddMonths(1)}})).Success)
        End Using
        Dim Fees As New DLInvoiceModel With {.TransNo = 3, .Debtor = Debtor.ContactID, .TransValue = 120, .Status = "N", .InvoiceHeading = "Lessons", .AcademicYear = Year.AcademicYear, .PaymentSchedule = Plan.PaymentSchedule}
        Using Proxy As New DLInvoiceProxy
            Assert.True((Await Proxy.UpdateDLInvoiceModelListAsync(New List(Of DLInvoiceModel) From {Fees})).Success)
        End Using
        Using Proxy As New DLReceiptProxy
            Assert.True((Await Proxy.UpdateDLReceiptModelListAsync(New List(Of DLReceiptModel) From {
                New DLReceiptModel With {.TransID = Guid.NewGuid, .TransNo = 7, .TransType = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt, .Debtor = Debtor.ContactID, .TransValue = 60, .Status = "A", .InvoiceTransID = Fees.TransID}})).Success)
        End Using
        Await OpenCardTablesAsync()
        Await SyncOnceAsync()

        Dim Card = Await OpenContactCardAsync(Debtor)
        Await TabChoice.ChooseDebtorTabAsync(Card, DebtorViewModel.TabIndexEnum.TabPaymentSchedule, Function() String.Join(" | ", Platform.Errors))
        Dim Ledger = Card.ContactLedgerViewModelCollection
        Dim Schedules = Ledger.PaymentScheduleViewModelCollection
        Await Schedules.SetCurrentListItemAsync(Schedules.VmList.Single(Function(x) x.PaymentSchedule = Plan.PaymentSchedule))
        Await Ledger.SetCurrentListItemAsync(Ledger.InvoiceList.Single(Function(x) x.TransID = Fees.TransID))
        Platform.Clear()
        Await ToolbarAsync(Card, "MonthlySchedule")

        ' The pending payment takes the 60 still owed, a month after the one taken today.
        Dim Schedule = CType(Ledger.CurrentListViewModel, DLInvoiceViewModel).PaymentScheduleViewModel
        Assert.True(Platform.Errors.IsEmpty, String.Join(" | ", Platform.Errors))
        Assert.Equal({(60D, Date.Today.AddMonths(1))}, Schedule.PaymentScheduleLineViewModelCollection.VmList.Where(Function(x) x.Status = "P" AndAlso (x.ItemModel Is Nothing OrElse Not x.ItemModel.IsDeleted)).Select(Function(x) (x.Amount, x.DueDate)).ToArray())
    End Function

    <Fact>
    Public Async Function SLAChosenOnTheSchoolCardTagsTheBookingsOfItsHirePlans() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim Year = Await StoreAcademicYearAsync()
        Dim School As New ContactModel With {.ContactName = "Hill Primary", .ContactCategory = XperiosEnums.ContactCategoryEnum.ContactCategorySchool}
        Using Proxy As New ContactProxy
            Assert.True((Await Proxy.UpdateContactModelAsync(School)).Success)
        End Using
        Using Proxy As New SchoolProxy
            Assert.True((Await Proxy.UpdateSchoolModelAsync(New SchoolModel With {.SchoolID = School.ContactID, .ContactModel = School})).Success)
        End Using
        ' A hire plan at the school (an organisation resource hire) and a booking made for its activity this year.
        Dim Hire As New ServiceTypeModel With {.ServiceType = Guid.NewGuid, .ServiceTypeDsc = "Instrument hire", .ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.OrganisationResourceHire}
        Using Proxy As New ServiceTypeProxy
            Assert.True((Await Proxy.UpdateServiceTypeModelAsync(Hire)).Success)
        End Using
        Dim Plan As New ActivityPlanModel With {.ActivityPlanDsc = "Violin hire", .ServiceType = Hire.ServiceType, .SchoolID = School.ContactID, .VenueID = School.ContactID, .Activity = Guid.NewGuid, .StartDate = XperiosViewModel.AcademicYearStart}
        Using Proxy As New ActivityProxy
            Assert.True((Await Proxy.UpdateActivityModelAsync(New ActivityModel With {.Activity = Plan.Activity, .ActivityDsc = "Violin"})).Success)
        End Using
        Using Proxy As New ActivityPlanProxy
            Assert.True((Await Proxy.UpdateActivityPlanModelAsync(Plan)).Success)
        End Using
        ' The plan list's other tables, empty, as the ledger's are (OpenCardTablesAsync).
        Using Proxy As New ActivityGroupProxy
            Assert.True((Await Proxy.GetActivityGroupModelListAsync()).Success)
        End Using
        Using Proxy As New DebtorProxy
            Assert.True((Await Proxy.GetDebtorModelListAsync()).Success)
        End Using
        Dim Booking As New BookingModel With {.BookingRef = "HP-1", .Debtor = School.ContactID}
        Using Proxy As New BookingProxy(False)
            Assert.True((Await Proxy.UpdateBookingModelAsync(Booking)).Success)
        End Using
        Using Proxy As New BookingLineProxy
            Assert.True((Await Proxy.UpdateBookingLineModelAsync(New BookingLineModel With {.BookingID = Booking.BookingID, .AcademicYear = Year.AcademicYear, .ActivityID = Plan.Activity, .ServiceType = Hire.ServiceType})).Success)
        End Using
        Dim Agreement As New SLAModel With {.ContactID = School.ContactID, .AcademicYear = Year.AcademicYear}
        Using Proxy As New SLAProxy
            Assert.True((Await Proxy.UpdateSLAModelAsync(Agreement)).Success)
        End Using
        Await OpenCardTablesAsync()
        Await SyncOnceAsync()

        ' The school's SLAs as its SLA tab lists them (ActivityPlanViewModelCollection.LoadSLAsAsync),
        ' and this year's chosen, which loads what it relates to.
        Dim Card = Await OpenContactCardAsync(School)
        Dim Plans = Card.ActivityPlanViewModelCollection
        Assert.True((Await Plans.LoadSLAsAsync(School.ContactID)).Success)
        Await Plans.SLAViewModelCollection.SetCurrentListItemAsync(Plans.SLAViewModelCollection.VmList.Single(Function(x) x.SLA = Agreement.SLA))

        Dim PlanShown = Plans.VmList.Single(Function(x) x.ActivityPlan = Plan.ActivityPlan)
        Dim Deadline = Date.Now.AddSeconds(30)
        ' The bookings are listed first and tagged after, both in the background.
        Do Until If(PlanShown.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.BookingViewModelCollection?.Any(Function(x) x.SLA <> Guid.Empty AndAlso Not String.IsNullOrEmpty(x.SetupTypeCode)), False)
            Assert.True(Date.Now < Deadline, "The SLA's bookings were not loaded and tagged: " & String.Join(" | ", Platform.Errors))
            Await Task.Delay(50)
        Loop
        Dim Listed = Assert.Single(PlanShown.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.BookingViewModelCollection)
        Assert.Equal(Booking.BookingID, Listed.BookingID)
        Assert.Equal(Agreement.SLA, Listed.SLA)
        Assert.Equal("Y", Listed.SetupTypeCode)
    End Function

    ''' <summary>
    ''' The views (030's ViewLoader in the program): none is made here.
    ''' </summary>
    Private Class TestViews
        Inherits RealProxy

        Public Sub New()
            MyBase.New(GetType(IViewLoader))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Return New ReturnMessage(Nothing, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

End Class
