Imports Xunit
Imports System.ComponentModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

''' <summary>
''' V4 record cards opened over the console's list as PluginDefinition.DisplayForms opens them
''' (Properties, the record and the console's list) and saved, against the V4 data services hosted
''' on this machine (V4WizardAndFormTests' session); and 046's label wizard as ProduceLabels makes
''' it, with the label definitions it reads from its assembly.
''' </summary>
<Collection("V4 data services")>
Public Class V4ConsoleRowAndLabelTests

    <Fact>
    Public Sub GroupAndExpenseCards_OpenedFromTheConsole_SaveUpdatesTheirRowInTheConsolesList()
        Dim Group As New tblGroup With {.tblContact = New tblContact With {.ContactName = "Junior Choir", .isGroup = True}}
        Group.tblContact.ContactID = Group.GroupId
        Dim Vat As New dtoVatCodeLookup With {.ID = Guid.NewGuid, .VatCodeDsc = "Standard", .VatRate = 20}
        Dim Expense As New tblExpense With {.ExpenseDsc = "Travel", .VATCode = Vat.ID.Value}
        Dim SavedGroup As tblGroup = Nothing
        Dim SavedExpense As tblExpense = Nothing
        Dim SaveContext As UpdateContext = Nothing
        Dim Services As New V4FormTests.DataServices
        Services.Answers("GetGroup") = Function(Args) If(CType(Args(1), Guid) = Group.GroupId, Group, Nothing)
        Services.Answers("UpdateGroup") = Function(Args)
                                               SavedGroup = CType(Args(2), tblGroup)
                                               Return Nothing
                                           End Function
        Services.Answers("GetExpense") = Function(Args) If(CType(Args(1), Guid) = Expense.Expense, Expense, Nothing)
        Services.Answers("VATCodeLK") = Function(Args) New Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoVatCodeLookup)(New List(Of dtoVatCodeLookup) From {Vat})
        Services.Answers("UpdateExpense") = Function(Args)
                                                 SaveContext = CType(Args(1), UpdateContext)
                                                 SavedExpense = CType(Args(2), tblExpense)
                                                 Return Nothing
                                             End Function

        Using Session As V4FormSession = V4WizardAndFormTests.OpenSession(90425, "Group", "Groups")
            Services.HostIn(Session, V4WizardAndFormTests.CardServices)
            Services.HostIn(Session, ("Group", "Education"), ("GroupWaitingList", "Education"), ("ParameterEducation", "Education"),
                            ("Genre", "Education"), ("BillingType", "Education"), ("VatCode", "EducationFinance"), ("LedgerCode", "EducationFinance"),
                            ("Teacher", "Education"), ("Department", "Education"), ("Area", "Education"), ("Funding", "Education"),
                            ("ActivityRate", "Education"), ("Subject", "Education"), ("LeaveReason", "Education"), ("CoachRoute", "Education"),
                            ("ResourceGroup", "Education"))

            ' The console's list, the card's record second.
            Dim Groups As New BindingList(Of dtoGroupLookup) From {New dtoGroupLookup With {.ID = Guid.NewGuid, .Name = "Brass Band"}, New dtoGroupLookup With {.ID = Group.GroupId, .Name = "Junior Choir"}}
            Dim Card As New Tortenix.Dashboard.frmGroup
            Try
                Card.Display(formDisplayType.Properties, Group.GroupId, Groups)
                Card.Controls.Find("txtGroupName", True).Single.Text = "Junior Choir (revised)"
                Card.tbRecordCardBaseToolBarManager.Tools("Save").PerformClick()

                Assert.Equal("Junior Choir (revised)", SavedGroup.tblContact.ContactName)
                Assert.Equal("Junior Choir (revised)", Groups(1).Name)
                Assert.Equal("Brass Band", Groups(0).Name)
            Finally
                Card.Close()
                Card.Dispose()
            End Try
        End Using

        Using Session As V4FormSession = V4WizardAndFormTests.OpenSession(90426, "Expense", "Expenses")
            Services.HostIn(Session, V4WizardAndFormTests.CardServices)
            Services.HostIn(Session, ("Expense", "EducationFinance"), ("VatCode", "EducationFinance"))

            Dim Expenses As New BindingList(Of dtoExpenseLookup) From {New dtoExpenseLookup With {.ID = Guid.NewGuid, .ExpenseDsc = "Postage"}, New dtoExpenseLookup With {.ID = Expense.Expense, .ExpenseDsc = "Travel"}}
            Dim Card As New Tortenix.Dashboard.frmExpense
            Try
                Card.Display(formDisplayType.Properties, Expense.Expense, Expenses)
                Card.Controls.Find("txtExpenseDsc", True).Single.Text = "Travel and Parking"
                Card.tbRecordCardBaseToolBarManager.Tools("Save").PerformClick()

                Assert.Equal("Travel and Parking", SavedExpense.ExpenseDsc)
                ' The desktop program's save reaches the service as its own ("A", Admin in the audit log), not as Live Parent's "P".
                Assert.Equal("A", SaveContext.SourceType)
                Assert.Equal("Travel and Parking", Expenses(1).ExpenseDsc)
                Assert.Equal("Postage", Expenses(0).ExpenseDsc)
            Finally
                Card.Close()
                Card.Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LabelWizard_OpensOnTheFirstLabelDefinitionOfItsAssembly()
        Dim Wizard As New Tortenix.Insight.frmLabelWizard
        Try
            Dim Style = Wizard.LabelStyles(Wizard.LabelStyleNames(0))
            Assert.Equal("PageSize_A4", Style.PageSize)
            ' The first definition is chosen and its sheet shown.
            Assert.Equal(Style.StyleName, Wizard.Controls.Find("cboLabelStyle", True).Single.Text)
            Assert.Equal(Style.HorizontalPitch, CDbl(CType(Wizard.Controls.Find("txtHorizontalPitch", True).Single, Infragistics.Win.UltraWinEditors.UltraNumericEditor).Value))
            Assert.Equal(Style.VirticalPitch, CDbl(CType(Wizard.Controls.Find("txtVirticalPitch", True).Single, Infragistics.Win.UltraWinEditors.UltraNumericEditor).Value))
        Finally
            Wizard.Dispose()
        End Try
    End Sub

End Class
