Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' The ledger toolbar's posting keys, pressed on a debtor's contact card as LedgerAndSLATests presses
' ReAllocate, with its set-up (a picked database, the stand-in server, the card opened from the
' console's list).
Partial Public Class LedgerAndSLATests

    ''' <summary>
    ''' A debtor with one invoice of 120 on the server, synced, and the card opened on the debtor's
    ''' Tab (the posts section, on TabIndex); the ledger's invoice current.
    ''' </summary>
    Private Async Function OpenDebtorInvoiceAsync(Name As String, TabIndex As DebtorViewModel.TabIndexEnum, Optional WithPlan As Boolean = False) As Task(Of (Card As ContactViewModel, Debtor As ContactModel, Invoice As DLInvoiceModel))
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim Year = Await StoreAcademicYearAsync()
        Dim Debtor = Await StoreDebtorContactAsync(Name, "payer@example.org")
        Dim Plan As New PaymentScheduleModel With {.Debtor = Debtor.ContactID, .AcademicYear = Year.AcademicYear, .InstallmentOption = "M", .Status = "A"}
        If WithPlan Then
            Using Proxy As New PaymentScheduleProxy
                Assert.True((Await Proxy.UpdatePaymentScheduleModelListAsync(New List(Of PaymentScheduleModel) From {Plan})).Success)
            End Using
            Using Proxy As New PaymentScheduleLineProxy
                Assert.True((Await Proxy.UpdatePaymentScheduleLineModelListAsync(New List(Of PaymentScheduleLineModel) From {New PaymentScheduleLineModel With {
                    .PaymentSchedule = Plan.PaymentSchedule, .Amount = 120, .Status = "P", .DueDate = Date.Today.AddMonths(1), .ScheduleDate = Date.Today.AddMonths(1)}})).Success)
            End Using
        End If
        Dim Fees As New DLInvoiceModel With {.TransNo = 4, .Debtor = Debtor.ContactID, .TransValue = 120, .Status = "N", .InvoiceHeading = "Lessons", .AcademicYear = Year.AcademicYear, .PaymentSchedule = If(WithPlan, Plan.PaymentSchedule, CType(Nothing, Guid?))}
        Using Proxy As New DLInvoiceProxy
            Assert.True((Await Proxy.UpdateDLInvoiceModelListAsync(New List(Of DLInvoiceModel) From {Fees})).Success)
        End Using
        Await OpenCardTablesAsync()
        Await SyncOnceAsync()

        Dim Card = Await OpenContactCardAsync(Debtor)
        Await TabChoice.ChooseDebtorTabAsync(Card, TabIndex, Function() String.Join(" | ", Platform.Errors))
        Dim Ledger = Card.ContactLedgerViewModelCollection
        If WithPlan Then
            Dim Schedules = Ledger.PaymentScheduleViewModelCollection
            Await Schedules.SetCurrentListItemAsync(Schedules.VmList.Single(Function(x) x.PaymentSchedule = Plan.PaymentSchedule))
        End If
        Await Ledger.SetCurrentListItemAsync(Ledger.InvoiceList.Single(Function(x) x.TransID = Fees.TransID))
        Platform.Clear()
        Return (Card, Debtor, Fees)
    End Function

    ''' <summary>
    ''' Runs the dialog's save and waits until it has closed the flyin panel.
    ''' </summary>
    Private Async Function SaveDialogAsync(Card As ContactViewModel) As Task
        Dim Dialog = CType(Card.DisplayContainerViewModel.FlyinPanel.ViewModel, DialogViewModel)
        Assert.True(Card.DisplayContainerViewModel.FlyinPanelShow)
        Dialog.SaveAction.Invoke()
        Dim Deadline = Date.Now.AddSeconds(30)
        Do While Card.DisplayContainerViewModel.FlyinPanelShow
            Assert.True(Date.Now < Deadline, "The dialog was not posted: " & String.Join("; ", Platform.Errors))
            Await Task.Delay(50)
        Loop
    End Function

    <Fact>
    Public Async Function PostAdjustmentCreditKeyStoresTheCreditOnTheInvoice() As Task
        Dim Opened = Await OpenDebtorInvoiceAsync("Lee Shaw", DebtorViewModel.TabIndexEnum.TabLedger)
        Await ToolbarAsync(Opened.Card, "PostAdjustmentCredit")
        Dim Adjustment = CType(Opened.Card.DisplayContainerViewModel.FlyinPanel.ViewModel, PostDLAdjustmentViewModel).DLAdjustmentViewModel
        Adjustment.GoodsValue = -20
        Await SaveDialogAsync(Opened.Card)

        Using Proxy As New DLAdjustmentProxy
            Dim Stored = Await Proxy.GetDLAdjustmentModelAsync(Adjustment.TransID)
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)
            Assert.Equal(Opened.Invoice.TransID, Stored.Model.InvoiceTransID)
            Assert.Equal(CInt(XperiosEnums.TransTypeEnum.DebtorLedgerCredit), Stored.Model.TransType)
            Assert.Equal(-20D, Stored.Model.GoodsValue)
        End Using
        Assert.True(Platform.Errors.IsEmpty, String.Join(" | ", Platform.Errors))
    End Function

    <Fact>
    Public Async Function PostInvoiceKeyStoresTheNewInvoice() As Task
        Dim Opened = Await OpenDebtorInvoiceAsync("Mo Patel", DebtorViewModel.TabIndexEnum.TabInvoices)
        Await ToolbarAsync(Opened.Card, "PostInvoice")
        Dim Invoice = CType(Opened.Card.DisplayContainerViewModel.FlyinPanel.ViewModel, PostTransactionViewModel).PostDLInvoiceViewModel
        Invoice.InvoiceHeading = "Summer course"
        Invoice.TransValue = 75
        Await SaveDialogAsync(Opened.Card)

        Using Proxy As New DLInvoiceProxy
            Dim Stored = Await Proxy.GetDLInvoiceModelAsync(Invoice.TransID, 0)
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)
            Assert.Equal("Summer course", Stored.Model.InvoiceHeading)
            Assert.Equal(75D, Stored.Model.TransValue)
            Assert.Equal(Opened.Debtor.ContactID, Stored.Model.Debtor)
        End Using
        Assert.True(Platform.Errors.IsEmpty, String.Join(" | ", Platform.Errors))
    End Function

    <Fact>
    Public Async Function ToggleInvoiceStatusKeyStoresTheNextStatus() As Task
        Dim Opened = Await OpenDebtorInvoiceAsync("Ana Ruiz", DebtorViewModel.TabIndexEnum.TabInvoices)
        Await ToolbarAsync(Opened.Card, "ToggleInvoiceStatus")

        Using Proxy As New DLInvoiceProxy
            Dim Stored = Await Proxy.GetDLInvoiceModelAsync(Opened.Invoice.TransID, 0)
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)
            Assert.Equal("D", Stored.Model.Status)
        End Using
        Assert.True(Platform.Errors.IsEmpty, String.Join(" | ", Platform.Errors))
    End Function

End Class
