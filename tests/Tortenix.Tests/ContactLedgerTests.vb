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

' A contact chosen from the console's Contacts > Contact list, its tabs and the ledger's
' jobs on them (an invoice's payments, Post Invoice with its lines, Email Credit Link) and the
' refund approval task, through 013's view models as the console joins them, against the data
' server's stand-in. The views are stand-ins that take their data context; questions are answered Yes.
<Collection("LocalDatabase")>
Public Class ContactLedgerTests
    Inherits XperiosStandInTests

    Private ReadOnly Console As ConsoleViewModel

    Public Sub New()
        MyBase.New("contactledger", 600000)
        Bootstrapper.Bind(Of Tortenix.Core.ICommandFactory)(New TestCommands)
        Bootstrapper.Bind(Of Tortenix.Xperios.Core.ICommandFactory)(New TestCommands)
        Bootstrapper.Bind(Of IViewLoader)(CType(New TestViews().GetTransparentProxy(), IViewLoader))
        XperiosViewModel.CurrentConfiguration.NoOfTerms = 3
        Console = CType(XperiosViewModel.ConsoleViewModel, ConsoleViewModel)
    End Sub

    ''' <summary>
    ''' A debtor contact (with its debtor record) and the current academic year stored on the server.
    ''' </summary>
    Private Async Function StoreDebtorAsync(Name As String) As Task(Of (Debtor As ContactModel, Year As AcademicYearModel))
        Await PickDatabaseAsync(SignedIn:=True)
        Dim Start = XperiosViewModel.AcademicYearStart
        Dim Year As New AcademicYearModel With {.AcademicYear = Guid.NewGuid, .AcademicYearNo = Start.Year, .AcademicYearDsc = $"{Start.Year}/{Start.Year + 1}", .DefaultFirstSession = Start, .DefaultSessions = 10}
        Using Proxy As New AcademicYearProxy
            Assert.True((Await Proxy.UpdateAcademicYearModelAsync(Year)).Success)
        End Using
        Dim Debtor = Await StoreDebtorContactAsync(Name, "payer@example.org")
        Return (Debtor, Year)
    End Function

    Private Shared Async Function StoreInvoicesAsync(ParamArray Invoices As DLInvoiceModel()) As Task
        Using Proxy As New DLInvoiceProxy
            Assert.True((Await Proxy.UpdateDLInvoiceModelListAsync(Invoices.ToList())).Success)
        End Using
    End Function

    ''' <summary>
    ''' One sync pass of the stored rows into the cache, the cache's other tables as the first sync
    ''' of a whole database leaves them (each proxy of 039 makes its own local table), and the
    ''' console started on the picked database as winSplash starts it (its menu built; an
    ''' administrator sees every entry).
    ''' </summary>
    Private Async Function StartConsoleAsync() As Task
        Dim Before = LocalDatabase.GetLastSyncDateTime().ReplyObject
        LocalDatabase.CancellationTokenSource = New CancellationTokenSource
        Dim Manager = XperiosViewModel.DatabaseManagerViewModel
        Manager.FirstSyncOfThisSession = True
        Dim Syncing = Manager.ManageDatabaseSyncAsync(Sub(TableName, TableProgress, SyncProgress, Complete)
                                                      End Sub)
        Await UntilAsync(Function() LocalDatabase.GetLastSyncDateTime().ReplyObject > Before AndAlso Not LocalDatabase.SyncInProgress, "The sync did not finish")
        LocalDatabase.CancellationTokenSource.Cancel()
        Manager.AbortWorkerProcesses = True
        Await Syncing
        For Each ProxyType In GetType(ContactProxy).Assembly.GetTypes().Where(Function(t) t.IsClass AndAlso Not t.IsAbstract AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing)
            Dim Validate = ProxyType.GetMethod("ValidateLocalTable", Type.EmptyTypes)
            If Validate Is Nothing Then Continue For
            Using Proxy = CType(Activator.CreateInstance(ProxyType), IDisposable)
                Assert.True(CType(Validate.Invoke(Proxy, Nothing), ServerReplyContext).Success, ProxyType.Name)
            End Using
        Next
        MenuManager.UserIsAnAdministrator = True
        ' The start's reply is not asked for: its desktop tasks' scan of every loaded assembly fails
        ' under Mono once other tests have loaded WPF types; the menu is built before it.
        Await Console.InitialiseConsoleViewModelAsync()
        Assert.NotNull(Console.HamburgerMenuItems)
        Platform.Clear()
    End Function

    ''' <summary>
    ''' Contacts, then its Contact entry, as the menu's buttons press them; the contact's name typed
    ''' into the list's filter, its row chosen and the card the console shows for it returned.
    ''' </summary>
    Private Async Function OpenContactAsync(Contact As ContactModel) As Task(Of ContactViewModel)
        Dim Press = CType(Console.MenuBarButtonCommand, Action(Of Object))
        Press("Contacts")
        Press("Contact")
        Dim List = TryCast(Console.DisplayContainerViewModel.LKViewModelCollection, LKContactViewModelCollection)
        Assert.True(List IsNot Nothing, "The contact list was not shown: " & String.Join(" | ", Platform.Errors))
        ' The name typed into the list's filter; its view reads the filtered rows, which load them.
        List.LKFilter = Contact.ContactName
        Await UntilAsync(Function() If(List.VMFilteredLK?.Any(Function(x) x.ID = Contact.ContactID), False), "The contact list did not load")
        Await List.SetCurrentLKViewModelAsync(List.VMLK.Single(Function(x) x.ID = Contact.ContactID))
        ' The list may have chosen its one row itself as it loaded; the console shows the container
        ' again once the chosen row's card is loaded.
        Await UntilAsync(Function() TryCast(Console.DisplayContainerViewModel.RecordCardViewModel, ContactViewModel)?.ItemModel?.ContactID = Contact.ContactID AndAlso Console.ShowCollectionDisplayContainer, "The contact's card was not loaded")
        Return CType(Console.DisplayContainerViewModel.RecordCardViewModel, ContactViewModel)
    End Function

    Private Async Function ChooseDebtorTabAsync(Card As ContactViewModel, Tab As DebtorViewModel.TabIndexEnum) As Task(Of ContactLedgerViewModelCollection)
        Await TabChoice.ChooseDebtorTabAsync(Card, Tab, Function() String.Join(" | ", Platform.Errors))
        Return Card.ContactLedgerViewModelCollection
    End Function

    Private Async Function UntilAsync(Condition As Func(Of Boolean), Message As String) As Task
        Dim Deadline = Date.Now.AddSeconds(60)
        Do Until Condition()
            Assert.True(Date.Now < Deadline, Message & ": " & String.Join(" | ", Platform.Errors))
            Await Task.Delay(50)
        Loop
    End Function

    <Fact>
    Public Async Function ContactChosenFromTheListLoadsItsCardAndItsStatementTabTheLedger() As Task
        Dim Stored = Await StoreDebtorAsync("Ana Ruiz")
        Dim Fees As New DLInvoiceModel With {.TransNo = 1, .Debtor = Stored.Debtor.ContactID, .TransValue = 120, .Status = "N", .InvoiceHeading = "Lessons", .AcademicYear = Stored.Year.AcademicYear}
        Await StoreInvoicesAsync(Fees)
        Await StartConsoleAsync()

        Dim Card = Await OpenContactAsync(Stored.Debtor)
        Assert.Same(Card, Card.RootViewModel)
        Assert.NotNull(Card.ActivityPlanViewModelCollection)
        Dim Ledger = Await ChooseDebtorTabAsync(Card, DebtorViewModel.TabIndexEnum.TabLedger)

        Assert.Equal(Fees.TransID, Assert.Single(Ledger.InvoiceList).TransID)
        Assert.Equal(120D, Ledger.OutstandingAmount)
    End Function

    <Fact>
    Public Async Function AnInvoiceShowsOnlyThePaymentsAllocatedToIt() As Task
        Dim Stored = Await StoreDebtorAsync("Sam Reid")
        Dim Autumn As New DLInvoiceModel With {.TransNo = 1, .Debtor = Stored.Debtor.ContactID, .TransValue = 120, .Status = "N", .InvoiceHeading = "Autumn lessons"}
        Dim Spring As New DLInvoiceModel With {.TransNo = 2, .Debtor = Stored.Debtor.ContactID, .TransValue = 90, .Status = "N", .InvoiceHeading = "Spring lessons"}
        Await StoreInvoicesAsync(Autumn, Spring)
        Using Proxy As New DLReceiptProxy
            Assert.True((Await Proxy.UpdateDLReceiptModelListAsync(New List(Of DLReceiptModel) From {
                New DLReceiptModel With {.TransID = Guid.NewGuid, .TransNo = 7, .TransType = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt, .Debtor = Stored.Debtor.ContactID, .TransValue = 50, .Status = "A", .InvoiceTransID = Autumn.TransID}})).Success)
        End Using
        Await StartConsoleAsync()
        Dim Ledger = Await ChooseDebtorTabAsync(Await OpenContactAsync(Stored.Debtor), DebtorViewModel.TabIndexEnum.TabInvoices)

        ' Each invoice's allocated postings read, as the refund task reads its invoice's.
        Dim Invoices = Ledger.InvoiceList.Cast(Of DLInvoiceViewModel).ToList()
        For Each Invoice In Invoices
            Await Invoice.EnsureAssociatedTransactionsLoadedAsync()
        Next
        Assert.Equal(50D, Invoices.Single(Function(x) x.TransID = Autumn.TransID).Payments)
        Assert.Equal(0D, Invoices.Single(Function(x) x.TransID = Spring.TransID).Payments)
        Assert.Equal("", String.Join(" | ", Platform.Errors))
    End Function

    <Fact>
    Public Async Function DeleteOnTheDebtorTabDeletesTheDebtor() As Task
        Dim Stored = Await StoreDebtorAsync("Kit Lane")
        ' An individual's card is named by the first and last names, as the delete question names it.
        Stored.Debtor.FirstName = "Kit"
        Stored.Debtor.LastName = "Lane"
        Stored.Debtor.MarkAsModified()
        Using Proxy As New ContactProxy
            Assert.True((Await Proxy.UpdateContactModelAsync(Stored.Debtor)).Success)
        End Using
        Await StartConsoleAsync()
        Dim Card = Await OpenContactAsync(Stored.Debtor)
        Await ChooseDebtorTabAsync(Card, DebtorViewModel.TabIndexEnum.TabLedger)
        Platform.Clear()
        Await ToolbarAsync(Card, "DeleteRecord")

        ' The question answered Yes: the debtor, which nothing else uses, is deleted.
        Assert.Equal("", String.Join(" | ", Platform.Errors))
        Using Proxy As New DebtorProxy
            Dim Read = Await Proxy.GetDebtorModelAsync(Stored.Debtor.ContactID, False)
            Assert.True(Read.Success, Read.ErrorContext?.Message)
            Assert.Null(Read.Model)
        End Using
    End Function

    ''' <summary>
    ''' The ledger's Post Invoice key pressed on the debtor's Invoices tab; its dialog returned.
    ''' </summary>
    Private Async Function OpenPostInvoiceAsync() As Task(Of (Card As ContactViewModel, Dialog As PostTransactionViewModel, Debtor As ContactModel))
        Dim Stored = Await StoreDebtorAsync("Mo Patel")
        Await StoreInvoicesAsync(New DLInvoiceModel With {.TransNo = 4, .Debtor = Stored.Debtor.ContactID, .TransValue = 120, .Status = "N", .InvoiceHeading = "Lessons", .AcademicYear = Stored.Year.AcademicYear})
        ' What a new line takes by default: the first VAT code, service type and ledger code.
        Using Proxy As New VATCodeProxy
            Assert.True((Await Proxy.UpdateVATCodeModelAsync(New VATCodeModel With {.VATCodeDsc = "Exempt"})).Success)
        End Using
        Using Proxy As New ServiceTypeProxy
            Assert.True((Await Proxy.UpdateServiceTypeModelAsync(New ServiceTypeModel With {.ServiceTypeDsc = "Tuition", .InvoiceFrequency = "Y", .ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Tuition})).Success)
        End Using
        Using Proxy As New LedgerCodeProxy
            Assert.True((Await Proxy.UpdateLedgerCodeModelAsync(New LedgerCodeModel With {.LedgerCodeDsc = "Fees"})).Success)
        End Using
        Await StartConsoleAsync()
        Dim Card = Await OpenContactAsync(Stored.Debtor)
        Await ChooseDebtorTabAsync(Card, DebtorViewModel.TabIndexEnum.TabInvoices)
        Await ToolbarAsync(Card, "PostInvoice")
        Assert.True(Console.DisplayContainerViewModel.FlyinPanelShow)
        Return (Card, CType(Console.DisplayContainerViewModel.FlyinPanel.ViewModel, PostTransactionViewModel), Stored.Debtor)
    End Function

    ''' <summary>
    ''' Presses a toolbar button of the card (its MenuBarButtonCommand, as the view's button does)
    ''' and waits until its command has run.
    ''' </summary>
    Private Async Function ToolbarAsync(Card As IRecordCardBaseViewModel, Key As String) As Task
        CType(Card.MenuBarButtonCommand, Action(Of Object))(Key)
        Await UntilAsync(Function() Not CType(Card, BaseViewModel).ExecutingCommand, Key & " did not finish")
    End Function

    <Fact>
    Public Async Function PostedInvoiceKeepsTheLinesAddedInItsDialog() As Task
        Dim Opened = Await OpenPostInvoiceAsync()
        Dim Invoice = Opened.Dialog.PostDLInvoiceViewModel
        Invoice.InvoiceHeading = "Summer course"
        For Each Line In {("Tuition", 60D), ("Books", 15D)}
            Dim Lines = Invoice.DLInvoiceLineViewModelCollection.VmList.Count
            Await Opened.Dialog.MenuBarButtonCommandExecuteAsync("AddLine")
            ' The new line is made the lines' current one, which the dialog's line fields show.
            Await UntilAsync(Function() Invoice.DLInvoiceLineViewModelCollection.VmList.Count > Lines AndAlso Invoice.DLInvoiceLineViewModelCollection.CurrentListViewModel Is Invoice.DLInvoiceLineViewModelCollection.VmList.Last(), "No line was added")
            Dim Added = CType(Invoice.DLInvoiceLineViewModelCollection.CurrentListViewModel, DLInvoiceLineViewModel)
            Added.Narrative = Line.Item1
            Added.Cost = Line.Item2
        Next
        Opened.Dialog.SaveAction.Invoke()
        Await UntilAsync(Function() Not Console.DisplayContainerViewModel.FlyinPanelShow, "The invoice was not posted")

        Using Proxy As New DLInvoiceProxy
            Dim Read = Await Proxy.GetDLInvoiceModelAsync(Invoice.TransID, DLInvoiceDependantEnum.DLInvoiceLineModel)
            Assert.True(Read.Success, Read.ErrorContext?.Message)
            Assert.Equal("Summer course", Read.Model.InvoiceHeading)
            Assert.Equal({("Books", 15D), ("Tuition", 60D)}, Read.Model.DLInvoiceLineModels.Select(Function(x) (x.Narrative, x.Cost)).OrderBy(Function(x) x.Item1).ToArray())
        End Using
        Assert.Equal("", String.Join(" | ", Platform.Errors))
    End Function

    <Fact>
    Public Async Function LineAddedInThePostInvoiceDialogReadsItsPupilFieldsWithNoPupil() As Task
        Dim Opened = Await OpenPostInvoiceAsync()
        Dim Lines = Opened.Dialog.PostDLInvoiceViewModel.DLInvoiceLineViewModelCollection
        Await Opened.Dialog.MenuBarButtonCommandExecuteAsync("AddLine")
        Await UntilAsync(Function() Lines.VmList.Count > 0 AndAlso Lines.CurrentListViewModel Is Lines.VmList.Last(), "No line was added")
        Dim Added = CType(Lines.CurrentListViewModel, DLInvoiceLineViewModel)

        ' The new line has no pupil: its pupil fields read as empty.
        Assert.Null(Added.PupilID)
        Assert.Equal((0, False, False), (Added.PupilID_SchoolYearOffset, Added.PupilID_PupilPremium, Added.PupilID_Archive))
    End Function

    <Fact>
    Public Async Function PostInvoiceWithNoHeadingIsRefusedAndStoresNothing() As Task
        Dim Opened = Await OpenPostInvoiceAsync()
        Opened.Dialog.PostDLInvoiceViewModel.TransValue = 75
        Opened.Dialog.SaveAction.Invoke()
        Await UntilAsync(Function() String.Join(" | ", Platform.Errors) <> "", "The missing heading was not reported")

        Assert.Equal("Post Invoice: Please enter an Invoice Heading", String.Join(" | ", Platform.Errors))
        Assert.True(Console.DisplayContainerViewModel.FlyinPanelShow)
        Using Proxy As New DLInvoiceProxy
            Assert.Single((Await Proxy.GetDLInvoiceModelListByDebtorAsync(Opened.Debtor.ContactID, 0)).ModelList)
        End Using
    End Function

    <Fact>
    Public Async Function EmailCreditLinkMailsTheCreditNoteChosenToTheDebtor() As Task
        Dim Stored = Await StoreDebtorAsync("Jo Marsh")
        Dim Fees As New DLInvoiceModel With {.TransNo = 3, .Debtor = Stored.Debtor.ContactID, .TransValue = 120, .Status = "N", .InvoiceHeading = "Lessons"}
        Await StoreInvoicesAsync(Fees)
        Dim Credit As New DLAdjustmentModel With {.TransNo = 9, .TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit, .Debtor = Stored.Debtor.ContactID,
            .InvoiceTransID = Fees.TransID, .GoodsValue = -20, .TransDate = Date.Today, .Narrative = "Credit re Lessons"}
        Using Proxy As New DLAdjustmentProxy
            Assert.True((Await Proxy.UpdateDLAdjustmentModelAsync(Credit)).Success)
        End Using
        Await StartConsoleAsync()
        Dim Card = Await OpenContactAsync(Stored.Debtor)
        Dim Ledger = Await ChooseDebtorTabAsync(Card, DebtorViewModel.TabIndexEnum.TabInvoices)

        ' The credit note chosen among the invoice's postings, then Email Credit Link pressed.
        Dim Invoice = CType(Ledger.CurrentListViewModel, DLInvoiceViewModel)
        Await Invoice.EnsureAssociatedTransactionsLoadedAsync()
        Invoice.CurrentRelatedTransaction = Invoice.RelatedTransactions.Single(Function(x) x.TransID = Credit.TransID)
        Assert.True(Ledger.ShowToolBarTool("EmailCreditLink"))
        Await ToolbarAsync(Card, "EmailCreditLink")

        Using Proxy As New ContactActivityItemProxy
            Dim Queued = Await Proxy.GetContactActivityItemModelListByLinkTypeLinkIDAsync(XperiosEnums.TransTypeEnum.DebtorLedgerCredit, Credit.TransID)
            Assert.True(Queued.Success, Queued.ErrorContext?.Message)
            Dim Mail = Assert.Single(Queued.ModelList)
            Assert.Equal(Stored.Debtor.ContactID, Mail.ContactID)
            Assert.Equal("payer@example.org", Mail.ToAddress)
        End Using
        Assert.Equal("", String.Join(" | ", Platform.Errors))
    End Function

    ''' <summary>
    ''' The refund of a task of the refund approval list opened, as a click on the task opens it
    ''' (the list's SelectedItem); the refund the task shows is returned once it is shown.
    ''' </summary>
    Private Async Function OpenRefundTaskAsync(Tasks As RefundApprovalTaskViewModelCollection, Refund As DLRefundModel) As Task(Of DLRefundViewModel)
        Dim Desktop = XperiosViewModel.DesktopTasksViewModel
        Desktop.TaskItemView = Nothing
        Tasks.TaskViewModelList.Single(Function(x) x.ID = Refund.TransID).ItemClicked()
        Await UntilAsync(Function() Desktop.TaskItemView IsNot Nothing AndAlso Not Desktop.IsBusy, "The refund task was not shown")
        Return CType(CType(Desktop.TaskItemView, XperiosConsoleTests.TestView).DataContext, DLRefundViewModel)
    End Function

    ''' <summary>
    ''' Presses a key of the refund the task shows (its MenuBarButtonCommand) and waits until the
    ''' task has closed, its refund saved.
    ''' </summary>
    Private Async Function DecideRefundAsync(Refund As DLRefundViewModel, Key As String) As Task
        CType(Refund.MenuBarButtonCommand, Action(Of Object))(Key)
        Await UntilAsync(Function() XperiosViewModel.DesktopTasksViewModel.TaskItemView Is Nothing, Key & " did not close the task")
    End Function

    <Fact>
    Public Async Function RefundTasksAcceptedAndRejectedAreStoredSo() As Task
        Dim Stored = Await StoreDebtorAsync("Lea Marsh")
        Dim Fees As New DLInvoiceModel With {.TransNo = 5, .Debtor = Stored.Debtor.ContactID, .TransValue = 120, .Status = "N", .InvoiceHeading = "Lessons"}
        Await StoreInvoicesAsync(Fees)
        Dim Refunds = {20D, 30D}.Select(Function(Value, No) New DLRefundModel With {.TransID = Guid.NewGuid, .TransNo = 8 + No, .TransDate = Date.Today, .TransType = XperiosEnums.TransTypeEnum.DebtorLedgerRefund,
            .Debtor = Stored.Debtor.ContactID, .TransValue = Value, .Status = "P", .InvoiceTransID = Fees.TransID, .Narrative = "Lesson cancelled"}).ToList()
        Using Proxy As New DLRefundProxy
            Dim Saved = Await Proxy.UpdateDLRefundModelListAsync(Refunds)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        Await StartConsoleAsync()

        ' Tasks, then Refund Approvals, as the menu's buttons press them. The desktop's task types
        ' come from its scan of the loaded assemblies, which Mono fails once other tests have
        ' loaded WPF types: the refund approval type is then listed as the scan lists it.
        Dim Desktop = XperiosViewModel.DesktopTasksViewModel
        If Not If(Desktop.XperiosTaskTypesList?.Any(Function(x) x.TaskType = "DLRefundAuthorise"), False) Then
            Desktop.XperiosTaskTypesList = {New XperiosTaskType With {.Type = GetType(RefundApprovalTaskViewModelCollection), .TaskType = "DLRefundAuthorise", .TaskTypeDsc = "Refund Approvals"}}
        End If
        Dim Press = CType(Console.MenuBarButtonCommand, Action(Of Object))
        Press("Tasks_Band")
        Press("DLRefundAuthorise")
        Await UntilAsync(Function() If(TryCast(Desktop.SelectedTaskViewModelCollection, RefundApprovalTaskViewModelCollection)?.TaskViewModelList.Count, 0) = 2, "The refund approvals were not listed")
        Dim Tasks = CType(Desktop.SelectedTaskViewModelCollection, RefundApprovalTaskViewModelCollection)
        Dim Accepted = Await OpenRefundTaskAsync(Tasks, Refunds(0))
        Assert.NotNull(Accepted.ItemModel)
        Await DecideRefundAsync(Accepted, "Accept")
        Dim Rejected = Await OpenRefundTaskAsync(Tasks, Refunds(1))
        Await DecideRefundAsync(Rejected, "Reject")
        ' The list stops fetching its tasks, as leaving the task type stops it.
        Tasks.StopTaskGetList()

        Using Proxy As New DLRefundProxy
            Dim Read = Await Proxy.GetDLRefundModelAsync(Refunds(0).TransID, DLRefundDependantEnum.DLRefundLineModel)
            Assert.Equal("A", Read.Model.Status)
            Dim Line = Assert.Single(Read.Model.DLRefundLineModels)
            Assert.Equal((20D, "Manually Refunded"), (Line.TransValue, Line.ManualRef))
            Read = Await Proxy.GetDLRefundModelAsync(Refunds(1).TransID, 0)
            Assert.Equal("R", Read.Model.Status)
        End Using
        Assert.Equal("", String.Join(" | ", Platform.Errors))
    End Function

    ''' <summary>
    ''' The views (030's ViewLoader in the program): each is a stand-in that takes its data context
    ''' (a view got by name is given its data context at once).
    ''' </summary>
    Friend Class TestViews
        Inherits RealProxy

        Public Sub New()
            MyBase.New(GetType(IViewLoader))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Dim Result As XperiosConsoleTests.TestView = Nothing
            If Method.MethodName.StartsWith("Get") AndAlso CType(Method.MethodBase, Reflection.MethodInfo).ReturnType Is GetType(Object) Then
                Result = New XperiosConsoleTests.TestView
                If Method.ArgCount = 2 Then Result.DataContext = Method.Args(1)
            End If
            Return New ReturnMessage(Result, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

End Class

''' <summary>
''' A contact card's tabs chosen as its tab controls choose them: each SelectedTabIndex set starts
''' its tab's load in the background, which the choice waits for.
''' </summary>
Friend Module TabChoice

    ''' <summary>
    ''' The card's Debtor tab, then the debtor's Tab; returns once the debtor is loaded and the
    ''' ledger, filled for Tab, has chosen its current posting and the card has gone quiet.
    ''' </summary>
    Public Async Function ChooseDebtorTabAsync(Card As ContactViewModel, Tab As DebtorViewModel.TabIndexEnum, Shown As Func(Of String)) As Task
        Dim Changes As Integer = 0
        Dim Chosen As Boolean = False
        Dim Count As ComponentModel.PropertyChangedEventHandler = Sub(Sender, e)
                                                                      Threading.Interlocked.Increment(Changes)
                                                                      If e.PropertyName = NameOf(ContactLedgerViewModelCollection.CurrentListViewModel) Then Chosen = True
                                                                  End Sub
        AddHandler Card.PropertyChanged, Count
        AddHandler Card.ContactLedgerViewModelCollection.PropertyChanged, Count
        Try
            Card.SelectedTabIndex = ContactLedgerViewModelCollection.TabsEnum.TabPosts
            Await QuietAsync(Function() Card.DebtorLoaded, Function() Changes, "The debtor tab did not load its debtor: " & Shown())
            Chosen = False
            Card.DebtorViewModel.SelectedTabIndex = Tab
            Await QuietAsync(Function() Chosen, Function() Changes, "The debtor's tab did not load the ledger: " & Shown())
        Finally
            RemoveHandler Card.PropertyChanged, Count
            RemoveHandler Card.ContactLedgerViewModelCollection.PropertyChanged, Count
        End Try
    End Function

    ''' <summary>
    ''' Waits until Done holds and then until Changes has stood still for half a second.
    ''' </summary>
    Private Async Function QuietAsync(Done As Func(Of Boolean), Changes As Func(Of Integer), Message As String) As Task
        Dim Deadline = Date.Now.AddSeconds(60)
        Dim Seen = -1
        Do Until Done() AndAlso Seen = Changes()
            Assert.True(Date.Now < Deadline, Message)
            Seen = If(Done(), Changes(), -1)
            Await Task.Delay(500)
        Loop
    End Function

End Module
