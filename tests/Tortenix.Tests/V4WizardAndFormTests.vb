Imports Xunit
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Windows.Forms
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

''' <summary>
''' V4 forms under Windows Forms as the program opens them: record cards as
''' PluginDefinition.DisplayForms opens them from the console's list (Properties, the record and
''' the console's list), frmExternalSync as it shows it, the Insight wizards (046's report
''' wizard, 035's chart wizard) as the analysis opens them, the contact search, the activity plan
''' details, the debtor's tuition credits and the external pupil import, against the V4 data
''' services hosted on this machine (V4FormSession).
''' </summary>
<Collection("V4 data services")>
Public Class V4WizardAndFormTests

    ''' <summary>The dashboard's plugin, as far as the forms ask it: no communication columns.</summary>
    Private Class Plugin
        Inherits RealProxy

        Public Sub New()
            MyBase.New(GetType(IPluginDefinitionInterface))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            If Method.MethodName <> NameOf(IPluginDefinitionInterface.GetCommunicationInfo) Then Return New ReturnMessage(New NotSupportedException(Method.MethodName), Method)
            Return New ReturnMessage(New List(Of CommunicationInfo), Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

    Friend Shared ReadOnly CardServices As (String, String)() = {("UserField", "Dashboard"), ("UserData", "Dashboard"), ("CacheManager", "Dashboard"), ("AuditEntry", "Dashboard"), ("DocumentManager", "Dashboard")}

    Friend Shared Function OpenSession(CustomerNo As Integer, FunctionKey As String, FunctionName As String) As V4FormSession
        Dim Session As New V4FormSession(CustomerNo, FunctionKey, FunctionName)
        Common.PluginDefinition = CType(New Plugin().GetTransparentProxy, IPluginDefinitionInterface)
        Return Session
    End Function

    ''' <summary>Runs Act on the form once it shows (a wizard shows itself modally).</summary>
    Private Shared Sub WhenShown(Form As Form, Act As Action)
        AddHandler Form.Shown, Sub() Act()
    End Sub

    Private Shared Function Toolbars(Form As Form) As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
        Return CType(Form.GetType.GetProperty("tbManager", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Form), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager)
    End Function

    <Fact>
    Public Sub JobRoleCard_OpenedFromTheConsole_SaveUpdatesItsRowInTheConsolesList()
        Dim Record As New tblJobRole With {.JobRoleDsc = "Peripatetic Teacher"}
        Dim Saved As tblJobRole = Nothing
        Dim Services As New V4FormTests.DataServices
        Services.Answers("GetJobRole") = Function(Args) If(CType(Args(1), Guid) = Record.JobRole, Record, Nothing)
        Services.Answers("UpdateJobRole") = Function(Args)
                                                 Saved = CType(Args(2), tblJobRole)
                                                 Return Nothing
                                             End Function

        Using Session As V4FormSession = OpenSession(90421, "JobRole", "Job Roles")
            Services.HostIn(Session, CardServices)
            Services.HostIn(Session, ("JobRole", "Education"))

            ' The console's list, the card's record second.
            Dim Other As New dtoJobRoleLookup With {.ID = Guid.NewGuid, .JobRoleDsc = "Accompanist"}
            Dim ConsoleList As New BindingList(Of dtoJobRoleLookup) From {Other, New dtoJobRoleLookup With {.ID = Record.JobRole, .JobRoleDsc = Record.JobRoleDsc}}
            Dim Card As New Tortenix.Dashboard.frmJobRole
            Try
                Card.Display(formDisplayType.Properties, Record.JobRole, ConsoleList)
                Card.Controls.Find("txtJobRole", True).Single.Text = "Head of Strings"
                Card.tbRecordCardBaseToolBarManager.Tools("Save").PerformClick()

                Assert.Equal("Head of Strings", Saved.JobRoleDsc)
                Assert.Equal("Head of Strings", ConsoleList(1).JobRoleDsc)
                Assert.Equal("Accompanist", ConsoleList(0).JobRoleDsc)
                Assert.Equal(2, ConsoleList.Count)
            Finally
                Card.Close()
                Card.Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub PayScaleCard_OpensWithItsEffectiveDateOnTheHomeTab()
        Dim Record As New tblPayScale With {.PayScaleDsc = "Main Pay Scale"}
        Dim Services As New V4FormTests.DataServices
        Services.Answers("GetPayScale") = Function(Args) If(CType(Args(1), Guid) = Record.PayScale, Record, Nothing)

        Using Session As V4FormSession = OpenSession(90422, "PayScale", "Pay Scales")
            Services.HostIn(Session, CardServices)
            Services.HostIn(Session, ("PayScale", "Education"))

            Dim ConsoleList As New BindingList(Of dtoPayScaleLookup) From {New dtoPayScaleLookup With {.ID = Record.PayScale}}
            Dim Card As New Tortenix.Dashboard.frmPayScale
            Try
                Card.Display(formDisplayType.Properties, Record.PayScale, ConsoleList)

                Assert.True(Card.Exists)
                Assert.Equal("Main Pay Scale", Card.Controls.Find("txtPayScaleDsc", True).Single.Text)
                Assert.Same(Card.Controls.Find("dtpEffectiveDate", True).Single, Card.tbRecordCardBaseToolBarManager.Tools("PayScale_EffectiveDate").Control)
            Finally
                Card.Close()
                Card.Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ExternalSync_ShowsTheSyncBatches()
        Dim Batch As New tblExternalSyncBatch With {.BatchNo = 7, .BatchDate = #2026-11-30#}
        Dim Services As New V4FormTests.DataServices
        Services.Answers("GetSyncBatch") = Function(Args) New List(Of tblExternalSyncBatch) From {Batch}

        Using Session As V4FormSession = OpenSession(90423, "ExternalSync", "External Sync")
            Services.HostIn(Session, CardServices)
            Services.HostIn(Session, ("ExternalSync", "Education"))

            Dim Form As New Tortenix.Dashboard.frmExternalSync
            Try
                Form.Show()

                Dim Grid = CType(Form.Controls.Find("dgExternalSync", True).Single, Infragistics.Win.UltraWinGrid.UltraGrid)
                Assert.Equal(7, CType(Grid.Rows.Single.ListObject, tblExternalSyncBatch).BatchNo)
            Finally
                Form.Close()
                Form.Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub JobRoleCard_OfALicensedProduct_LoadsWithTheProductsLogo()
        Dim Record As New tblJobRole With {.JobRoleDsc = "Peripatetic Teacher"}
        Dim Services As New V4FormTests.DataServices
        Services.Answers("GetJobRole") = Function(Args) If(CType(Args(1), Guid) = Record.JobRole, Record, Nothing)
        ' StyleManager writes the product's logos beside 044 from its resources once.
        Dim Images As New DirectoryInfo(Path.Combine(Path.GetDirectoryName(GetType(StyleManager).Assembly.Location), "Images"))
        Dim ClearLogos = Sub()
                             If Images.Exists Then Images.GetFiles("Logo*Quorum.png").ToList.ForEach(Sub(F) F.Delete())
                         End Sub

        Using Session As V4FormSession = OpenSession(90424, "JobRole", "Job Roles")
            Services.HostIn(Session, CardServices)
            Services.HostIn(Session, ("JobRole", "Education"))
            ClearLogos()
            ' As the console sets it for a licensed customer (frmConsole.9).
            Common.Product = New TortenixQuorum

            Dim Card As New Tortenix.Dashboard.frmJobRole
            Try
                Card.Display(formDisplayType.Properties, Record.JobRole, New BindingList(Of dtoJobRoleLookup))

                Assert.True(Card.Visible)
                Assert.Equal("Peripatetic Teacher", Card.Controls.Find("txtJobRole", True).Single.Text)
                Assert.NotNull(Card.tbRecordCardBaseToolBarManager.Ribbon.ApplicationMenuButtonImage)
                Assert.True(File.Exists(Path.Combine(Images.FullName, "Logo32Quorum.png")))
            Finally
                Card.Close()
                Card.Dispose()
                ClearLogos()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ReportWizard_ListsTheQuerysColumns_OnlyNumericOnesAsSummaries()
        Dim Table As New DataTable("Pupils")
        Table.Columns.Add("Surname", GetType(String))
        Table.Columns.Add("Lessons", GetType(Integer))
        Table.Rows.Add("Adams", 12)
        Dim Available As String() = Nothing
        Dim Summaries As String() = Nothing

        Dim Wizard As New Tortenix.Insight.frmReportWizard
        WhenShown(Wizard, Sub()
                              Available = CType(Wizard.Controls.Find("tvAvailable", True).Single, Infragistics.Win.UltraWinTree.UltraTree).Nodes.Cast(Of Infragistics.Win.UltraWinTree.UltraTreeNode).Select(Function(N) N.Text).ToArray
                              Summaries = CType(Wizard.Controls.Find("tvAvailableSummaryFields", True).Single, Infragistics.Win.UltraWinTree.UltraTree).Nodes.Cast(Of Infragistics.Win.UltraWinTree.UltraTreeNode).Select(Function(N) N.Text).ToArray
                              Toolbars(Wizard).Tools("Quit").PerformClick()
                          End Sub)
        Try
            Dim Result = Wizard.NewReport(Nothing, New DataTable, Table.DefaultView, "Pupil - Lessons", "SELECT Surname, Lessons FROM Pupils")

            Assert.Equal(DialogResult.Cancel, Result)
            Assert.Equal({"Lessons", "Surname"}, Available)
            Assert.Equal({"Lessons"}, Summaries)
        Finally
            Wizard.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ReportWizard_AGroupAddedAfterASummaryGoesLastInItsLevel_AndRemovesCleanly()
        Dim Table As New DataTable("Pupils")
        Table.Columns.Add("Surname", GetType(String))
        Table.Columns.Add("Lessons", GetType(Integer))
        Table.Rows.Add("Adams", 12)
        Dim Failure As Exception = Nothing

        Dim Wizard As New Tortenix.Insight.frmReportWizard
        Dim Tree = Function(Name As String) CType(Wizard.Controls.Find(Name, True).Single, Infragistics.Win.UltraWinTree.UltraTree)
        Dim Click = Sub(Name As String) CType(Wizard.Controls.Find(Name, True).Single, Button).PerformClick()
        ' The wizard's page, as Next and Previous select it; a button off the shown page takes no click.
        Dim Page = Sub(Key As String) CType(Wizard.Controls.Find("tcWizard", True).Single, Infragistics.Win.UltraWinTabControl.UltraTabControl).Tabs(Key).Selected = True
        WhenShown(Wizard, Sub()
                              Try
                                  Page("Summarized")
                                  Tree("tvAvailableSummaryFields").Nodes("S_Lessons").Selected = True
                                  Click("btnAddSummary")
                                  Page("GroupColumns")
                                  Tree("tvAvailableGroups").Nodes("G_Surname").Selected = True
                                  Click("btnAddGroup")
                                  Dim Root = Tree("tvSelectedSummaryFields").Nodes("__ReportSummary")
                                  ' The group copy is the level's last child, not a summary field's child.
                                  Assert.Equal("G_Surname", Root.Nodes(Root.Nodes.Count - 1).Key)
                                  Assert.Equal(0, Root.Nodes(0).Nodes.Count)

                                  ' With a summary at the group's level too, removing the group leaves the root's summary alone.
                                  Page("Summarized")
                                  Click("btnAddSummary")
                                  Page("GroupColumns")
                                  Tree("tvSelectedGroups").Nodes("G_Surname").Selected = True
                                  Click("btnRemoveGroup")
                                  Assert.Equal({"Report Summary\S_Lessons"}, Root.Nodes.Select(Function(N) N.Key))
                              Catch Ex As Exception
                                  Failure = Ex
                              Finally
                                  Toolbars(Wizard).Tools("Quit").PerformClick()
                              End Try
                          End Sub)
        Try
            Assert.Equal(DialogResult.Cancel, Wizard.NewReport(Nothing, New DataTable, Table.DefaultView, "Pupil - Lessons", "SELECT Surname, Lessons FROM Pupils"))
            If Failure IsNot Nothing Then System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Failure).Throw()
        Finally
            Wizard.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ChartWizard_MakesAColumnChartFromATwoRowTable()
        Dim Table As New DataTable("Instruments")
        Table.Columns.Add("Instrument", GetType(String))
        Table.Columns.Add("Pupils", GetType(Integer))
        Table.Rows.Add("Violin", 14)
        Table.Rows.Add("Cello", 6)
        Dim Chart As New Tortenix.Insight.Chart.AnalysisChart
        Chart.ChartControl.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.ColumnChart

        Dim Wizard As New Tortenix.Insight.Chart.frmChartWizard
        WhenShown(Wizard, Sub() Toolbars(Wizard).Tools("CreateChart").PerformClick())
        Try
            Assert.Equal(DialogResult.OK, Wizard.Display(Table.DefaultView, Chart, True))

            Assert.Equal(Infragistics.UltraChart.Shared.Styles.ChartType.ColumnChart, Chart.ChartControl.ChartType)
            Assert.Equal({"Instrument", "Pupils"}, Chart.Columns.Select(Function(C) C.ColumnName))
            Dim Data = CType(Chart.ChartControl.DataSource, DataTable)
            ' One row a label, in the label's order.
            Assert.Equal({"Cello", "Violin"}, Data.Rows.Cast(Of DataRow).Select(Function(R) R("Instrument")))
            Assert.Equal({6, 14}, Data.Rows.Cast(Of DataRow).Select(Function(R) CInt(R("Pupils"))))
            ' The column chart's options: the legend and the series labels shown.
            Assert.True(Chart.ChartControl.Legend.Visible)
        Finally
            Wizard.Dispose()
            Chart.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ChartWizard_3DDoughnutOptions_TurnConcentricOffForThePlainDoughnut()
        Dim Example As New Infragistics.Win.UltraWinChart.UltraChart
        Dim Chart As New Tortenix.Insight.Chart.AnalysisChart
        Dim Options As New Tortenix.Insight.Chart.ChartOptions3DPieAndDoughnut
        Try
            Options.Initialize(Example, Chart, "3DConcentricDoughnut", True)
            Assert.True(Example.DoughnutChart.Concentric)
            ' Picking the plain 3D doughnut in the gallery after the concentric one.
            Options.Initialize(Example, Chart, "3DDoughnut", True)
            Assert.False(Example.DoughnutChart.Concentric)
        Finally
            Options.Dispose()
            Chart.Dispose()
            Example.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ContactSearch_BySurname_ListsTheContactFound()
        Dim Found As New dtoContactLookup With {.ID = Guid.NewGuid, .ContactName = "Riverside Music Trust"}
        Dim Services As New V4FormTests.DataServices
        Services.Answers("ContactLookup") = Function(Args) If(CStr(Args(2)) = "LastName" AndAlso CStr(Args(3)) = "Riverside", New List(Of dtoContactLookup) From {Found}, New List(Of dtoContactLookup))

        Using Session As V4FormSession = OpenSession(90438, "Search", "Search")
            Services.HostIn(Session, CardServices)
            ' The search form holds a contact card, which reads its lookups and the product as it is made.
            Services.HostIn(Session, ("Contact", "Dashboard"), ("JobRole", "Education"), ("BusinessType", "Education"), ("Department", "Education"), ("User", "Dashboard"))
            Common.Product = New TortenixQuorum

            Dim Search As New Tortenix.Dashboard.frmContactSearch
            Try
                Search.Show()
                CType(Search.Controls.Find("rdoSurname", True).Single, RadioButton).Checked = True
                Search.Controls.Find("txtSearch", True).Single.Text = "Riverside"
                CType(Search.Controls.Find("btnSearch", True).Single, Button).PerformClick()

                Dim Results = CType(Search.Controls.Find("dgSearchResult", True).Single, Infragistics.Win.UltraWinGrid.UltraGrid)
                Assert.Equal({"Riverside Music Trust"}, Results.Rows.Select(Function(R) R.Cells("ContactName").Text))
            Finally
                Search.Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ActivityPlanMaintain_PupilActivitySavedWithItsVenueUnchanged_KeepsTheVenueAndItsRooms()
        Dim Activity As New dtoActivityLookup With {.ID = Guid.NewGuid, .ActivityDsc = "Piano"}
        Dim School As Guid = Guid.NewGuid
        Dim Room As Guid = Guid.NewGuid
        Dim Diary As New tblDiaryVenue With {.VenueRoom = Room}
        Dim Schedule As New tblSchedule
        Schedule.tblDiaryVenues.Add(Diary)
        Dim Provision As New tblProvision
        Provision.tblSchedules.Add(Schedule)
        Dim Plan As New tblActivityPlan With {.ActivityPlanDsc = "Piano - Amy Shaw", .Activity = Activity.ID.Value, .PupilActivity = True,
                                              .VenueContactID = School, .VenueContactCategory = 8, .VenueDsc = "Hill Primary"}
        Plan.tblProvisions.Add(Provision)
        Dim Services As New V4FormTests.DataServices
        Services.Answers("ActivityLK") = Function(Args) V4FormTests.Lookup(Activity)

        Using Session As V4FormSession = OpenSession(90439, "ActivityPlanMaintain", "Activity Plan")
            Services.HostIn(Session, CardServices)
            Services.HostIn(Session, ("Activity", "Education"), ("ActivityRate", "Education"), ("ProvisionType", "Education"), ("BillingType", "Education"), ("School", "Education"))
            ' As the console sets it (frmConsole.9): the charge options read the product.
            Common.Product = New TortenixQuorum

            Dim Saved As tblActivityPlan = Nothing
            Dim Maintain As New Tortenix.Dashboard.frmActivityPlanMaintain
            Try
                ' The user saves the plan as it opened.
                WhenShown(Maintain, Sub() Maintain.ApplyChanges())
                Maintain.Display("P", Plan, "Amy Shaw", New Action(Of tblActivityPlan, Boolean)(Sub(Updated, RateChanged) Saved = Updated))

                Assert.Same(Plan, Saved)
                Assert.Equal(School, Plan.VenueContactID)
                Assert.Equal(Room, Diary.VenueRoom)
            Finally
                Maintain.Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub TuitionCredits_NewCredit_IsInvoicedUnderTheLedgerCodeOfItsRate()
        Dim Pupil As New dtoPupilNameLookup With {.ID = Guid.NewGuid, .PupilName = "Amy Shaw"}
        Dim Rate As New tblActivityRate With {.ActivityRateDsc = "Piano credits"}
        Rate.tblActivityRateCharges.Add(New tblActivityRateCharge With {.Band1Charge = 30D})
        Dim Ledger As New tblLedgerCode With {.LedgerCodeDsc = "Tuition credits"}
        Dim Invoiced As tblDLInvoice = Nothing
        Dim Services As New V4FormTests.DataServices
        Services.Answers("GetPupilNameLookup") = Function(Args) New List(Of dtoPupilNameLookup) From {Pupil}
        Services.Answers("ActivityRateLK") = Function(Args) V4FormTests.Lookup(New dtoActivityRateLookup With {.ID = Rate.ActivityRate, .ActivityRateDsc = Rate.ActivityRateDsc, .CreditBased = True})
        Services.Answers("GetActivityRate") = Function(Args) Rate
        Services.Answers("GetLedgerCodeByActivityRate") = Function(Args) Ledger
        Services.Answers("LedgerCodeLK") = Function(Args) V4FormTests.Lookup(New dtoLedgerCodeLookup With {.ID = Guid.NewGuid, .LedgerCodeDsc = "Instrument hire"},
                                                                              New dtoLedgerCodeLookup With {.ID = Ledger.LedgerCodeId, .LedgerCodeDsc = Ledger.LedgerCodeDsc})
        Services.Answers("GetParameterFinanceNoCaching") = Function(Args) New tblParameterFinance With {.VATCode = Guid.NewGuid}
        Services.Answers("InvoiceSetLK") = Function(Args) V4FormTests.Lookup(New dtoInvoiceSetLookup With {.ID = Guid.NewGuid, .RecordDsc = "Tuition"})
        Services.Answers("UpdateDLInvoice") = Function(Args)
                                                  Invoiced = CType(Args(2), tblDLInvoice)
                                                  Return Nothing
                                              End Function

        Using Session As V4FormSession = OpenSession(90440, "TuitionCredit", "Tuition Credits")
            Services.HostIn(Session, CardServices)
            Services.HostIn(Session, ("Pupil", "Education"), ("PupilTuitionCredit", "Finance"), ("ActivityRate", "Education"), ("BillingType", "Education"), ("LedgerCode", "EducationFinance"),
                            ("InvoiceSet", "EducationFinance"), ("VatCode", "EducationFinance"), ("ParameterFinance", "Finance"), ("ParameterEducation", "Education"), ("Department", "Education"),
                            ("Funding", "Education"), ("DLInvoice", "EducationFinance"), ("Payslip", "EducationFinance"), ("LedgerAllocation", "Finance"))

            ' The debtor's tuition credits tab, as the debtor card holds it.
            Dim Card As New Form
            Dim Credits As New Tortenix.Dashboard.TortenixTuitionCredits
            Try
                Card.Controls.Add(Credits)
                Card.Show()
                Credits.Display("TuitionCredit", Guid.NewGuid)
                Assert.True(Credits.RibbonToolClick(New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(New Infragistics.Win.UltraWinToolbars.ButtonTool("TuitionCredit_New"), Nothing)))

                Using NewCredit = Application.OpenForms.OfType(Of Tortenix.Dashboard.frmNewPupilTuitionCredit).Single
                    CType(NewCredit.Controls.Find("cbxPupil", True).Single, Infragistics.Win.UltraWinGrid.UltraCombo).Value = Pupil.ID.Value
                    CType(NewCredit.Controls.Find("cbxActivityRate", True).Single, Infragistics.Win.UltraWinGrid.UltraCombo).Value = Rate.ActivityRate
                    CType(NewCredit.Controls.Find("nupDuration", True).Single, NumericUpDown).Value = 60
                    Assert.True(NewCredit.UpdateOK())
                End Using
                Assert.True(Credits.UpdateOk())

                Assert.Equal(Ledger.LedgerCodeId, Invoiced.tblDLInvoiceLines.Single.LedgerCodeID)
            Finally
                Card.Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ExternalPupilImport_ReplacingWithAFileOfHeadersOnly_RemovesThePupilsAndSucceeds()
        Dim Called As New List(Of String)
        Dim Services As New V4FormTests.DataServices
        For Each Operation In {"RemoveExternalPupils", "UpdateExternalPupils"}
            Dim Name = Operation
            Services.Answers(Name) = Function(Args)
                                         Called.Add(Name)
                                         Return Nothing
                                     End Function
        Next
        Dim ImportFile As String = Path.GetTempFileName
        File.WriteAllText(ImportFile, "UPID,FirstName,LastName" & vbCrLf)

        Using Session As V4FormSession = OpenSession(90442, "ExternalPupilImport", "External Pupil Import")
            Services.HostIn(Session, CardServices)
            Services.HostIn(Session, ("EthnicGroup", "Education"), ("Pupil", "Education"))
            Dim Import As New Tortenix.Dashboard.frmExternalPupilImport
            Try
                Import.Show()
                ' Replace all existing external pupils, the option the form opens with.
                Import.Controls.Find("txtImportFile", True).Single.Text = ImportFile

                Assert.True(Import.StartProcess())
                Assert.Equal({"RemoveExternalPupils"}, Called)
            Finally
                Import.Dispose()
                File.Delete(ImportFile)
            End Try
        End Using
    End Sub

End Class
