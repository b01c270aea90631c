Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

''' <summary>
''' A report of the menu run as its screen's Display Report runs it (PreviewReportAsync): its
''' definition read from the embedded .rptx, its query's rows read from the data server's stand-in
''' (SQLManager/ExecuteSelectQuery), and its pages made; the test reads the text the pages show.
''' </summary>
<Collection("LocalDatabase")>
Public Class ReportTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("reports", 860000)
    End Sub

    Private Shared Async Function StoreDebtorAsync(Name As String) As Task(Of Guid)
        Dim Contact As New ContactModel With {.ContactName = Name, .LastName = Name, .Individual = True, .ContactCategory = XperiosEnums.ContactCategoryEnum.ContactCategoryDebtor}
        Using Proxy As New ContactProxy
            Assert.True((Await Proxy.UpdateContactModelAsync(Contact)).Success)
        End Using
        Using Proxy As New DebtorProxy
            Assert.True((Await Proxy.UpdateDebtorModelAsync(New DebtorModel With {.Debtor = Contact.ContactID, .AccountNo = Name.ToUpper, .DebtorStatus = "N", .ContactModel = Contact})).Success)
        End Using
        Return Contact.ContactID
    End Function

    <Fact>
    Public Async Function DebtorBalancesListsWhatEachDebtorOwesAtTheToDate() As Task
        Await PickDatabaseAsync()
        Dim Owing = Await StoreDebtorAsync("Marsh")
        Dim Settled = Await StoreDebtorAsync("Reid")
        Dim Fees As New DLInvoiceModel With {.TransNo = 1, .TransDate = Date.Today.AddDays(-20), .Debtor = Owing, .TransValue = 200, .Status = "N", .InvoiceHeading = "Lessons"}
        Dim Exams As New DLInvoiceModel With {.TransNo = 2, .TransDate = Date.Today.AddDays(-20), .Debtor = Settled, .TransValue = 60, .Status = "N", .InvoiceHeading = "Exams"}
        Using Proxy As New DLInvoiceProxy
            Assert.True((Await Proxy.UpdateDLInvoiceModelListAsync(New List(Of DLInvoiceModel) From {Fees, Exams})).Success)
        End Using
        ' Marsh paid 80 and was credited 30 (a credit holds negative values); the 90 paid after the
        ' To Date does not count. Reid paid the whole invoice.
        Using Proxy As New DLReceiptProxy
            Assert.True((Await Proxy.UpdateDLReceiptModelListAsync(New List(Of DLReceiptModel) From {
                New DLReceiptModel With {.TransID = Guid.NewGuid, .TransNo = 1, .TransDate = Date.Today.AddDays(-10), .Debtor = Owing, .TransValue = 80, .Status = "A", .InvoiceTransID = Fees.TransID},
                New DLReceiptModel With {.TransID = Guid.NewGuid, .TransNo = 2, .TransDate = Date.Today.AddDays(2), .Debtor = Owing, .TransValue = 90, .Status = "A", .InvoiceTransID = Fees.TransID},
                New DLReceiptModel With {.TransID = Guid.NewGuid, .TransNo = 3, .TransDate = Date.Today.AddDays(-5), .Debtor = Settled, .TransValue = 60, .Status = "A", .InvoiceTransID = Exams.TransID}})).Success)
        End Using
        Using Proxy As New DLAdjustmentProxy
            Assert.True((Await Proxy.UpdateDLAdjustmentModelAsync(New DLAdjustmentModel With {.TransNo = 1, .TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit,
                .TransDate = Date.Today.AddDays(-3), .Debtor = Owing, .InvoiceTransID = Fees.TransID, .GoodsValue = -25, .VATValue = -5, .Status = "A"})).Success)
        End Using

        Dim Report As New rptDebtorBalancesViewModel With {.ToDate = Date.Today}
        Dim Lines = Await DisplayAsync(Platform, Report)

        ' The title, the two lines of headings, then one debtor: Marsh's row (its balance on the row's
        ' second line, under Balance); Reid owes nothing. The page's foot names the definition.
        Assert.Equal($"Debtor Balances - as at {Date.Today:dd-MMM-yy}", Lines(0))
        Assert.EndsWith("| Email | Balance", Lines(2))
        Assert.Equal({"MARSH | N | Normal | Marsh", "90.00", " rptx_DebtorBalances V8.1.1"}, Lines.Skip(3))
    End Function

    <Fact>
    Public Async Function ActivityHierarchyListsEachActivityUnderItsGroupAndType() As Task
        Await PickDatabaseAsync()
        Dim Tuition As New TeacherActivityTypeModel With {.TeacherActivityTypeDsc = "Tuition"}
        Using Proxy As New TeacherActivityTypeProxy
            Assert.True((Await Proxy.UpdateTeacherActivityTypeModelAsync(Tuition)).Success)
        End Using
        Dim Strings As New ActivityGroupModel With {.ActivityGroupDsc = "Strings", .TeacherActivityType = Tuition.TeacherActivityType}
        Using Proxy As New ActivityGroupProxy
            Assert.True((Await Proxy.UpdateActivityGroupModelAsync(Strings)).Success)
        End Using
        Using Proxy As New ActivityProxy
            Assert.True((Await Proxy.UpdateActivityModelListAsync(New List(Of ActivityModel) From {
                New ActivityModel With {.Activity = Guid.NewGuid, .ActivityDsc = "Violin", .ActivityGroup = Strings.ActivityGroup},
                New ActivityModel With {.Activity = Guid.NewGuid, .ActivityDsc = "Cello", .ActivityGroup = Strings.ActivityGroup},
                New ActivityModel With {.Activity = Guid.NewGuid, .ActivityDsc = "Viol", .ActivityGroup = Strings.ActivityGroup, .Archive = True}})).Success)
        End Using

        Dim Lines = Await DisplayAsync(Platform, New rptActivityHierarchyViewModel)

        ' The archived activity is left out.
        Assert.Equal({"Activity Hierarchy Report", "TeacherActivityTypeDsc | ActivityGroupDsc | ActivityDsc",
                      "Tuition | Strings | Cello", "Tuition | Strings | Violin", " rptx_ActivityHierarchy V8.1.1"}, Lines)
    End Function

End Class
