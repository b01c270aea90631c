' Builds and fills the school record card. The constructor loads the lookup combos, registers
' report menu items and one ribbon tab per embedded control, and shows or hides tabs depending on
' whether the product ID is GOVERNORSERVICE. Populate loads a school by ID, turns a plain contact
' into a new school when no school row exists, or starts a blank record. It then attaches a debtor
' and shows the selected tab's content, plus appointments and positions for GOVERNORSERVICE. Print
' menu items call back into getReportParameters for their arguments, and ValidateData hands the
' record to the School data object for checking.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject.Models

Partial Public Class frmSchool
    Inherits frmRecordCardBase

    ''' <summary>
    ''' Supplies the function key to the base class; the constructor also assigns the same "School"
    ''' value directly after InitializeComponent.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "School"
    End Sub

    Public Sub New()
        InitializeComponent()

        MyBase.m_FunctionKey = "School" ' This is required to be set to the Function that your RecordCard is controlling.

        ' Layout of the detail tab is held while the combos fill; the Finally resumes it even if a
        ' lookup throws, and Throw passes the original exception on to the caller.
        Me.tabDetail.SuspendLayout()
        Try

            ' Area, Department, Funding and School Type loaded here are where Populate takes its
            ' defaults for a new record (the first row of each), so these combos must be filled
            ' before Populate runs.
            ComboLookup.LookupArea(Me.cbxArea)
            ComboLookup.LookupFunding(Me.cbxFunding)
            ComboLookup.LookupSchoolType(Me.cbxSchoolType)
            ComboLookup.LookupDepartment(Me.cbxDepartment)
            ComboLookup.LookupAllocHours(Me.cboAllocatedHoursPlan)
            ComboLookup.LookupProspectus(Me.cbxProspectus)
            ComboLookup.LookupProvisionType(Me.cbxProvisionType)

        Catch ex As Exception
            Throw
        Finally
            Me.tabDetail.ResumeLayout()
        End Try
        ' Menu and ribbon changes are batched between BeginUpdate and EndUpdate; EndUpdate sits in
        ' Finally so the toolbar manager is released whether building succeeds or throws.
        Me.tbRecordCardBaseToolBarManager.BeginUpdate()

        Try
            ' Set up the communication and extract menu items
            DefineCommunicationAndExtractMenuItems("{ContactName}", "Schools", CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblSchool"))


            ' Add any Print Menu Items.....
            If Common.Product.ProductID <> TortenixProductID.GOVERNORSERVICE Then
                ' Report menu items are registered only when the product ID is not
                ' GOVERNORSERVICE. Each passes getReportParameters as the delegate, and its first
                ' argument is the key that method switches on.
                AddPrintMenuItem("SchoolActivityPlan", "Print Activity Plan", "Print an Activity Plan for the currently selected School", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
                AddPrintMenuItem("SchoolSchedule", "Print School Schedules", "Print a Schedule for the currently selected School", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
                AddPrintMenuItem("SchoolAdvice", "Print Service Advice", "Print a Service Advice Document", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
                AddPrintMenuItem("SchoolSLA", "Print School Contracts", "Print a SLA", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
                AddPrintMenuItem("PrintActivityAnalysis", "Print Activity Analysis", "Print an Activity Analysis for the currently selected School", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
                AddPrintMenuItem("InstrumentOnHire", "Print Instruments on Hire", "Print a List of Instruments on Hire for the currently selected School", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
                AddPrintMenuItem("SchoolPupilList", "Print Pupil Lists", "Print a Pupil List for the currently selected School", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
                AddPrintMenuItem("PrintPupilListingByConsentDate", "Print Pupil Listing By Consent Date", "Print a List of Pupils by Consent Date for the currently selected School", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
                AddPrintMenuItem("SchoolContractSummary", "Print School Tuition Requirements", "Print Tuition Requirements for the currently selected School", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
                AddPrintMenuItem("PrintUnscheduledRequirements", "Print Unscheduled Requirements", "Print the Unscheduled Requirements for the currently selected School", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
                AddPrintMenuItem("PrintWaitingList", "Print Waiting List", "Print a Waiting List for the currently selected School", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
                AddPrintMenuItem("Register", "Print Register", "Print a Register for the currently selected School", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
            End If

            ' Maps the generic contact keys to the captions set in the education parameters,
            ' converted to valid column names, so the configured wording replaces
            ' "PrimaryContact", "SecondaryContact" and "ThirdContact".
            SubstituteColumnNames.Add("PrimaryContact", DataObject.DataFunctions.ConvertToValidColumnName(ParameterEducation.tblParameterEducation(Common.ConnectionKey).SchoolPrimaryContactText))
            SubstituteColumnNames.Add("SecondaryContact", DataObject.DataFunctions.ConvertToValidColumnName(ParameterEducation.tblParameterEducation(Common.ConnectionKey).SchoolSecondaryContactText))
            SubstituteColumnNames.Add("ThirdContact", DataObject.DataFunctions.ConvertToValidColumnName(ParameterEducation.tblParameterEducation(Common.ConnectionKey).SchoolThirdContactText))

            ' The ledger control is created here but only added to tabLedger after the other
            ' ribbons are built, just before its own ribbon tab.
            TortenixLedger = New TortenixLedger
            ' Correspondence is the only ribbon tab here created with an explicit False third
            ' argument; the others use AddRibbonTab's default.
            Dim lRibbonTab As RibbonTab = AddRibbonTab("Correspondence", "Correspondence", False)
            TortenixCorrespondence.BuildRibbon(lRibbonTab)
            lRibbonTab = AddRibbonTab("Notes", "Notes")
            TortenixRichTextEditor1.BuildRibbon("Notes_", lRibbonTab, New dShowPopupMenu(AddressOf ShowPopupMenu))
            lRibbonTab = AddRibbonTab("Contact", "Contact")
            TortenixContactList1.BuildRibbon(lRibbonTab)
            lRibbonTab = AddRibbonTab("Appointment", "Appointment")
            TortenixGovAppointment1.BuildRibbon(lRibbonTab)
            lRibbonTab = AddRibbonTab("Composition", "Composition")
            TortenixGovComposition1.BuildRibbon(lRibbonTab)
            lRibbonTab = AddRibbonTab("Meeting", "Meetings")
            TortenixGovMeeting1.BuildRibbon(lRibbonTab)
            lRibbonTab = AddRibbonTab("Ofsted", "Ofsted")
            TortenixOfstedInspection1.BuildRibbon(lRibbonTab)
            lRibbonTab = AddRibbonTab("Schedule", "Schedule")
            ' The progress handler is attached before the schedule ribbon is built. The "S" code
            ' passed here and to the hire-loan ribbon is the same code getReportParameters adds
            ' for several reports.
            AddHandler TortenixSchedule1.ProgressPercentage, AddressOf TortenixSchedule_ProgressPercentage
            TortenixSchedule1.BuildRibbon(lRibbonTab, "S")
            lRibbonTab = AddRibbonTab("HireLoan", "Hire Details")
            TortenixResourceHireLoan1.BuildRibbon(lRibbonTab, "S")
            ' The billing adjustment tab is made visible here, and the GOVERNORSERVICE branch
            ' below hides it again.
            TabControl1.Tabs("SchoolBillingAdjustmentTab").Visible = True
            lRibbonTab = AddRibbonTab("BillingAdjustment", "Billing Adjustment")
            TortenixDebtorBillingAdjustment1.BuildRibbon(lRibbonTab)
            tabLedger.Controls.Add(TortenixLedger)

            lRibbonTab = AddRibbonTab("Ledger", "Ledger")
            TortenixLedger.BuildRibbon(lRibbonTab)

        Catch ex As Exception
            Throw
        Finally
            Me.tbRecordCardBaseToolBarManager.EndUpdate()
        End Try
        ' Cached for Populate, which reads ManualDebtorAccountNo and DefaultDebtorAccountNo when
        ' it has to create a debtor, so the constructor must run first.
        m_tblParameterFinance = ParameterFinance.tblParameterFinance(Common.ConnectionKey)

        ' A second layout hold covers the product-specific visibility changes that follow.
        Me.tabDetail.SuspendLayout()
        Try

            ' The allocated-hours checkbox takes its caption from the education parameters rather
            ' than the designer.
            chkAllocatedHoursPlan.Text = ParameterEducation.tblParameterEducation(Common.ConnectionKey).AllocHoursText
            ' For GOVERNORSERVICE the governor tabs appear. The schedule, hire, ledger, billing
            ' adjustment and invoice tabs are hidden, along with prospectus, pupil count,
            ' financial code, billing type and SLA fields, and the status panel is shown instead.
            If Common.Product.ProductID = TortenixProductID.GOVERNORSERVICE Then
                TabControl1.Tabs("GovCompositionTab").Visible = True
                TabControl1.Tabs("GovAppointmentTab").Visible = True
                TabControl1.Tabs("GovPositionTab").Visible = True
                TabControl1.Tabs("GovMeetingTab").Visible = True
                TabControl1.Tabs("GovOfstedTab").Visible = True
                TabControl1.Tabs("SchoolScheduleTab").Visible = False
                TabControl1.Tabs("HireLoan").Visible = False
                TabControl1.Tabs("SchoolLedgerTab").Visible = False
                TabControl1.Tabs("SchoolBillingAdjustmentTab").Visible = False
                TabControl1.Tabs("InvoiceDetails").Visible = False
                chkProspectus.Visible = False
                cbxProspectus.Visible = False
                chkAllocatedHoursPlan.Visible = False
                lblPupilCount.Visible = False
                txtPupilCount.Visible = False
                lblFinancialCode.Visible = False
                txtFinancialCode.Visible = False
                gbxBillingType.Visible = False
                lblSLAAgreed.Visible = False
                dtpSLAAgreed.Visible = False
                pnlGovStatus.Visible = True
                ' Moves the status panel to the account-number label's left edge and a fixed top
                ' position.
                pnlGovStatus.Left = Me.lblAccountNo.Left
                pnlGovStatus.Top = 67
            Else
                ' For any other product the schedule and ledger tabs are shown and every governor
                ' tab is hidden.
                TabControl1.Tabs("SchoolScheduleTab").Visible = True
                TabControl1.Tabs("SchoolLedgerTab").Visible = True
                TabControl1.Tabs("GovCompositionTab").Visible = False
                TabControl1.Tabs("GovAppointmentTab").Visible = False
                TabControl1.Tabs("GovPositionTab").Visible = False
                TabControl1.Tabs("GovMeetingTab").Visible = False
                TabControl1.Tabs("GovOfstedTab").Visible = False

                ' The hire tab is hidden only when UseResources is off; otherwise it keeps the
                ' visibility set in the designer.
                If Not ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseResources Then
                    TabControl1.Tabs("HireLoan").Visible = False
                End If
                pnlGovStatus.Visible = False
            End If
        Catch ex As Exception
            Throw
        Finally
            Me.tabDetail.ResumeLayout()
        End Try

        ' Event handlers are attached only after combos, ribbons and tab visibility are set up.
        AddHandlers()

        Me.ActiveControl = Me.txtSchoolName
    End Sub

    ''' <summary>
    ''' Adds the current school's ID to Arguments for every known key, and for some keys a second
    ''' value: the code "S" or a frmPrintPupilRegister report enum. For example, "PrintWaitingList"
    ''' leaves Arguments as {SchoolID, "S"} and returns True, while "SchoolSLA" leaves {SchoolID}.
    ''' The report therefore uses whichever school tblSchool holds at print time.
    ''' </summary>
    Private Function getReportParameters(ByVal FunctionKey As String, ByVal Arguments As List(Of Object)) As Boolean
        Select Case FunctionKey
            Case "SchoolSchedule"
                Arguments.Add(tblSchool.SchoolID)
                Return True
            Case "SchoolContract"
                Arguments.Add(tblSchool.SchoolID)
                Return True
            Case "SchoolContractSummary"
                Arguments.Add(tblSchool.SchoolID)
                Return True
            Case "PrintActivityAnalysis"
                Arguments.Add(tblSchool.SchoolID)
                Arguments.Add("S")
                Return True
            Case "SchoolActivityPlan"
                Arguments.Add(tblSchool.SchoolID)
                Arguments.Add("S")
                Return True
            Case "InstrumentOnHire"
                Arguments.Add(tblSchool.SchoolID)
                Arguments.Add("S")
                Return True
            Case "PrintPupilListingByConsentDate"
                Arguments.Add(tblSchool.SchoolID)
                Arguments.Add("S")
                Return True
            ' Both keys need only the school ID, so they share one branch.
            Case "SchoolAdvice", "SchoolSLA"
                Arguments.Add(tblSchool.SchoolID)
                Return True
            Case "PrintUnscheduledRequirements"
                Arguments.Add(tblSchool.SchoolID)
                Arguments.Add("S")
                Return True
            Case "PrintWaitingList"
                Arguments.Add(tblSchool.SchoolID)
                Arguments.Add("S")
                Return True
            Case "SchoolPupilList"
                Arguments.Add(tblSchool.SchoolID)
                ' Pupil List and Register both pass an frmPrintPupilRegister report enum as the
                ' second argument, and the enum value tells them apart.
                Arguments.Add(frmPrintPupilRegister.ReportNameEnum.PupilListBySchool)
                Return True
            Case "Register"
                Arguments.Add(tblSchool.SchoolID)
                Arguments.Add(frmPrintPupilRegister.ReportNameEnum.PupilRegisterBySchool)
                Return True

        End Select
        ' An unmatched key adds nothing and returns False.
        Return False
    End Function

    ''' <summary>
    ''' Returns the loaded school's ID, or Guid.Empty when loading fails or a required lookup list
    ''' is empty. Every per-tab displayed flag is reset first, so tab content from the previous
    ''' record is not treated as current.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid
        ' Tell the System this Data is not yet displayed
        SchoolDisplayed = False
        ProspectusDisplayed = False
        HireDetailsDisplayed = False
        CompositionDisplayed = False
        AppointmentDisplayed = False
        PositionDisplayed = False
        MeetingDisplayed = False
        CurDisplayType = DisplayType
        CorrespondenceDisplayed = False
        ProfileDisplayed = False

        'This is our procedure for populating the form from the ID sent.
        'The ID will be null for a new record
        If ID = Nothing Then
            ' We are adding a new record, so let's create a record
            tblSchool = New DataObject.Models.tblSchool
            ' Brand-new record: neither existing nor converted, and the name field's padlock is
            ' put in Insert mode, whereas loaded records get Padlock mode.
            Me.Exists = False
            Me.ConvertFromContact = False
            PadlockExtender1.SetEnablePadlock(Me.txtSchoolName, EnableType.Insert)
        Else
            Try
                ' The lookup view is synchronised to the ID before the record is fetched.
                SyncLookupView(ID)

                ' Get the associated DataObject.Models object
                Using lSchool As New School(Common.ConnectionKey)
                    tblSchool = lSchool.GetSchoolWithContactAndDebtor(ID)
                End Using
                ' If the DataObject.Models object is nothing then there not a school for this contact, let create one.
                If tblSchool Is Nothing Then
                    tblSchool = New DataObject.Models.tblSchool
                    ' No school row for this ID, so the ID is treated as a contact ID. A new
                    ' school wraps that contact, and ConvertFromContact makes Exists False just
                    ' below.
                    ConvertFromContact = True
                    ' Get the associated DataObject.Models object
                    Using lContact As New Contact(Common.ConnectionKey)
                        tblSchool.tblContactBySchoolID = lContact.GetContact(ID)
                    End Using
                Else
                    ConvertFromContact = False
                End If
                ' If the DataObject.Models object is nothing get it from the contact object.
                If tblSchool.tblContactBySchoolID Is Nothing Then
                    ' Covers a school row that was loaded without its contact; the contact is
                    ' fetched with the same ID.
                    Using lContact As New Contact(Common.ConnectionKey)
                        tblSchool.tblContactBySchoolID = lContact.GetContact(ID)
                    End Using
                End If

                PadlockExtender1.SetEnablePadlock(Me.txtSchoolName, EnableType.Padlock)
                ' Exists is True only when a real school row was found, not when converting a
                ' contact.
                Me.Exists = Not ConvertFromContact
            Catch lexception As Exception
                ' Any load failure is shown to the user, and Return Nothing on a Guid gives
                ' Guid.Empty.
                CoreFunctions.ShowErrorMessage(lexception.Message, "School")
                Return Nothing
            End Try
        End If
        ' If the tblSchool is Nothing then this is a new school
        If tblSchool Is Nothing Then
            ' Fallback so the code below always has a school object to work with.
            tblSchool = New DataObject.Models.tblSchool
            Me.Exists = False
            Me.ConvertFromContact = False
        End If
        ' Ensures the contact has a debtor. One is looked up by SchoolID first. If none is found,
        ' a new debtor gets Classification 1 and, when manual account numbering is on, the default
        ' account number from the cached finance parameters.
        If tblSchool.tblContactBySchoolID.tblDebtorByDebtor Is Nothing Then
            Dim lDebtor As DataObject.Models.tblDebtor
            Using ldb As New Debtor(Common.ConnectionKey)
                lDebtor = ldb.GetDebtor(tblSchool.SchoolID)
            End Using
            If lDebtor Is Nothing Then
                tblSchool.tblContactBySchoolID.tblDebtorByDebtor = New DataObject.Models.tblDebtor
                tblSchool.tblContactBySchoolID.tblDebtorByDebtor.Classification = 1
                If m_tblParameterFinance.ManualDebtorAccountNo Then
                    tblSchool.tblContactBySchoolID.tblDebtorByDebtor.AccountNo = m_tblParameterFinance.DefaultDebtorAccountNo
                End If
            Else
                ' Tracking on the contact and the loaded debtor is stopped while the debtor is
                ' attached, then restarted on both.
                CType(tblSchool.tblContactBySchoolID, DataObject.Models.IObjectWithChangeTracker).StopTrackingAll()
                CType(lDebtor, DataObject.Models.IObjectWithChangeTracker).StopTracking()
                tblSchool.tblContactBySchoolID.tblDebtorByDebtor = lDebtor
                CType(tblSchool.tblContactBySchoolID, DataObject.Models.IObjectWithChangeTracker).StartTrackingAll()
                CType(lDebtor, DataObject.Models.IObjectWithChangeTracker).StartTrackingAll()
            End If

        End If
        Try
            ' The caller's ID is replaced by the record's own SchoolID, and the record becomes the
            ' base class's RecordCardDTO.
            ID = Me.tblSchool.SchoolID
            Me.RecordCardDTO = Me.tblSchool

            ' Empty lookup fields on a non-existing record take the first combo row's ID. For
            ' example, an empty Area with rows in cbxArea becomes Rows(0)'s ID. An empty combo
            ' shows an error and returns Guid.Empty before DisplayData runs.
            If Me.Exists = False Then
                With Me.tblSchool
                    If .Area = Nothing Then
                        If Me.cbxArea.Rows.Count <> 0 Then .Area = Me.cbxArea.Rows(0).ListObject.ID Else CoreFunctions.ShowErrorMessage("Please define at least one Area before you define your schools", "Check School") : Return Guid.Empty
                    End If
                    If .Department = Nothing Then
                        If Me.cbxDepartment.Rows.Count <> 0 Then .Department = Me.cbxDepartment.Rows(0).ListObject.ID Else CoreFunctions.ShowErrorMessage("Please define at least one Department before you define your schools", "Check School") : Return Guid.Empty
                    End If
                    If .Funding = Nothing Then
                        If Me.cbxFunding.Rows.Count <> 0 Then .Funding = Me.cbxFunding.Rows(0).ListObject.ID Else CoreFunctions.ShowErrorMessage("Please define at least one Charge Category before you define your schools", "Check School") : Return Guid.Empty
                    End If
                    If .SchoolType = Nothing Then
                        If Me.cbxSchoolType.Rows.Count <> 0 Then .SchoolType = Me.cbxSchoolType.Rows(0).ListObject.ID Else CoreFunctions.ShowErrorMessage("Please define at least one School Type before you define your schools", "Check School") : Return Guid.Empty
                    End If
                End With
            End If

            ' After DisplayData, the schedule, billing adjustment and ledger flags are cleared.
            ' Then only the loader for the currently selected tab runs; the other tabs keep their
            ' flags False.
            DisplayData()
            ScheduleDisplayed = False
            SchoolBillingAdjustmentsDisplayed = False
            LedgerDisplayed = False
            If TabControl1.SelectedTab.Key = "SchoolScheduleTab" Then Call showSchedule()
            ' For GOVERNORSERVICE the meeting control is given the appointment control's list.
            ' Then the appointment and position loaders run whatever tab is selected.
            If Common.Product.ProductID = TortenixProductID.GOVERNORSERVICE Then
                TortenixGovMeeting1.CurrentSchoolAppointmentList = TortenixGovAppointment1.ListGovApp
                Call showAppointment()
                Call showPosition()
            End If

            If TabControl1.SelectedTab.Key = "HireLoan" Then Call showHireDetails()
            If TabControl1.SelectedTab.Key = "SchoolLedgerTab" Then Call ShowLedger()
            If TabControl1.SelectedTab.Key = "SchoolBillingAdjustmentTab" Then Call ShowSchoolBillingAdjustments()
            If TabControl1.SelectedTab.Key = "GovCompositionTab" Then Call showComposition()
            If TabControl1.SelectedTab.Key = "GovMeetingTab" Then Call showMeetings()
            If TabControl1.SelectedTab.Key = "Correspondence" Then Call showCorrespondence()
            If TabControl1.SelectedTab.Key = "Profile" Then Call showProfile()

            ' Set only when every step above has succeeded.
            SchoolDisplayed = True
            Return ID
        Catch err As Exception
            ' Exit Function returns the default Guid, Guid.Empty, and SchoolDisplayed stays False.
            CoreFunctions.ShowErrorMessage(err.Message, "School")
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Delegates to School.ValidateSchool with the current record and the allocated-hours checkbox
    ''' state, and returns whatever string that call produces.
    ''' </summary>
    Public Overrides Function ValidateData() As String
        Using ls As New School(Common.ConnectionKey)
            Return ls.ValidateSchool(Me.tblSchool, Me.chkAllocatedHoursPlan.Checked)
        End Using
    End Function

End Class
