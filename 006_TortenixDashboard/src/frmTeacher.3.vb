' Builds and loads the teacher record card. The constructor fills the lookup combos, builds the
' print menu and ribbon tabs, and hides or locks tabs according to the user's access rights.
' Populate then loads a teacher, or starts a new one, by ID. It fills only the tabs that are
' currently selected, and it clears the per-tab displayed flags so other tabs load when they are
' opened. getReportParameters supplies the arguments for every print item registered in the
' constructor, and TortenixSchedule_ProgressPercentage relays schedule loading progress to the
' form's progress bar.
Imports System.ComponentModel
Imports Tortenix.CoreV4
Imports Tortenix.Models
Imports Tortenix.Models.dbContext
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports Tortenix.DataProxy
Imports Tortenix.CoreV4.Classes
Imports Tortenix.CoreV4.Constants.SharedConstants

Partial Public Class frmTeacher
    Inherits frmRecordCardBase

    ''' <summary>
    ''' Per-tab flags recording whether a tab's content has been loaded for the current record;
    ''' Populate resets them so each tab reloads for the newly loaded teacher.
    ''' </summary>
    Private ScheduleDisplayed As Boolean = False
    Private HireDetailsDisplayed As Boolean = False
    Private EventsDisplayed As Boolean = False
    Private CorrespondenceDisplayed As Boolean = False
    Private ProfileDisplayed As Boolean = False
    Private AccessDisplayed As Boolean = False
    Private PaymentsDisplayed As Boolean = False
    Private ContactListsDisplayed As Boolean = False
    ''' <summary>
    ''' Holds the teacher returned by the lookup in Populate; the activity sort and the Events
    ''' display read from this field rather than from tblTeacher.
    ''' </summary>
    Private m_tblTeacher As New tblTeacher
    Private m_rowcount As Integer = 1
    Public m_tblContactLists As New List(Of tblContactList)
    Public m_tblContactlistmembers As New List(Of tblContactListMember)
    ''' <summary>
    ''' Once activities have been bound, later Populate calls copy them in stored order instead of
    ''' re-sorting by SequenceNo; nothing shown here resets this flag.
    ''' </summary>
    Private m_activitiesDisplayed As Boolean = False
    Private NumberEntered As Boolean = True

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Function key passed to the contact list and events controls so they know which record
        ' type they serve.
        m_FunctionKey = "Teacher"
        ' Layout is suspended while the combos are filled, and the Finally block resumes it even
        ' if a lookup throws, which keeps the tab from staying frozen.
        TabDetails.SuspendLayout()
        Try
            ComboLookup.LookupArea(cbxGeographicalArea)
            ComboLookup.LookupDepartment(cbxDepartment)
            ComboLookup.LookupFaculty(cbxFaculty)
            ComboLookup.LookupPayScale(cbxPayScale)
            ComboLookup.LookupTeacherContract(cbxContract)
            ComboLookup.LookupTeacher(cbxLineManager)
            ComboLookup.LookupAssessment(cbxFromAssessment, True)
            ComboLookup.LookupAssessment(cbxToAssessment, True)
            ComboLookup.LookupActivity(cbxActivity)
        Catch ex As Exception
            Throw
        Finally
            TabDetails.ResumeLayout()
        End Try
        ' Without any pay scales the tab is disabled and a tooltip explains why; the effective
        ' date still gets a default of today.
        If cbxPayScale.Rows.Count = 0 Then
            tabControl.Tabs("TeacherPayScalesTab").Enabled = False
            tabControl.Tabs("TeacherPayScalesTab").ToolTipText = NO_PAYSCALES_ERROR
            dtpPayScaleEffectiveDate.Value = Today
        End If

        ' Visibility comes from the education parameters and is set after the enable check, so the
        ' tab can be visible yet disabled when no pay scales exist.
        tabControl.Tabs("TeacherPayScalesTab").Visible = ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UsePayscales


        'Check Tab rights
        tbRecordCardBaseToolBarManager.BeginUpdate()

        ' BeginUpdate above and EndUpdate in the Finally block bracket all toolbar changes, so the
        ' ribbon is redrawn once and is never left in update mode if a step throws.
        Try
            '********************************************
            'Setup Icon ToolBar next to minimize
            DefineCommunicationAndExtractMenuItems("{FirstName} {LastName}", "Teachers", Common.PluginDefinition.GetCommunicationInfo("tblTeacher"))
            '********************************************
            '********************************************

            'Setup Print menu
            '********************************************
            AddPrintMenuItem("PrintTeacherSchedule", "Print Teacher Schedules", "Print a Teacher Schedule for the currently selected Teacher", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
            AddPrintMenuItem("TimesheetClaim", "Print Teacher Timesheet", "Print a Timesheet for the currently selected Teacher", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
            AddPrintMenuItem("TeacherPupilAnalysis", "Print Teacher Pupil Analysis", "Print a Pupil Analysis for the currently selected Teacher", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
            AddPrintMenuItem("TeacherPupilList", "Print Pupil Lists", "Print a Pupil List for the currently selected Teacher", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
            AddPrintMenuItem("Register", "Print Pupil Registers", "Print a Pupil Register for the currently selected Teacher", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
            AddPrintMenuItem("InstrumentOnHire", "Print Instruments on Hire", "Print a List of Instruments on Hire for the currently selected Teacher", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
            AddPrintMenuItem("ClaimAdvice", "Print Pay Claim Advice", "Print a Pay Claim Advice for the currently selected Teacher", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
            AddPrintMenuItem("ClaimSummary", "Print Pay Claim Summary", "Print a Pay Claim Summary for the currently selected Teacher", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
            AddPrintMenuItem("ClaimTeacherContract", "Print Teacher Claim Contracts", "Print a Claim Contract for the currently selected Teacher", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
            AddPrintMenuItem("PrintTeacherAgreement", "Print Teacher Agrement", "Print an Agreement for the currently selected Teacher", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
            AddPrintMenuItem("TeacherActivityPlan", "Print Teacher Activity Plan", "Print an Activity Plan for the currently selected Teacher", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
            AddPrintMenuItem("PrintTeacherAbsence", "Print Teacher Absence", "Print Teacher Absence for the currently selected Teacher", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
            '********************************************

            tabControl.Tabs("Schedule").Visible = True

            'Setup Schedule Tab
            '********************************************
            Dim RibbonSchedule As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Schedule", "Schedule", False)
            ' The progress handler is attached before BuildRibbon so that any progress raised
            ' while the schedule is built reaches the form's progress bar.
            AddHandler TortenixSchedule1.ProgressPercentage, AddressOf TortenixSchedule_ProgressPercentage
            TortenixSchedule1.BuildRibbon(RibbonSchedule, "T")
            '********************************************

            'Setup Activites Tab
            '********************************************
            Dim RibbonActivity As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Activity", "Activities", False)
            ' MergeToolbar takes the prefix of the tools to move from the Activity toolbar onto
            ' the ribbon tab, and the same pattern applies to pay scales and qualifications below.
            MergeToolbar("Activity_", RibbonActivity, Activity)
            '********************************************

            'Setup Pay Scales Tab
            '********************************************
            Dim RibbonPayScales As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("PayScale", "Pay Scales", False)
            MergeToolbar("PayScale_", RibbonPayScales, PayScales)
            '********************************************

            'Setup Qualifications Tab
            '********************************************
            Dim RibbonQualifications As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Qualification", "Qualifications", False)
            MergeToolbar("Qualification_", RibbonQualifications, Qualifications)
            '********************************************

            'Setup Correspondence Tab
            '********************************************
            Dim RibbonCorrespondence As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Correspondence", "Correspondence", False)
            '********************************************

            'Setup Events Tab
            '********************************************
            Dim RibbonEvents As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Events", "Events", False)
            TortenixEvents1.BuildRibbon(RibbonEvents)
            '********************************************

            'Setup Notes Tab
            '********************************************
            Dim RibbonNotes As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Notes", "Notes", False)
            TortenixRichTextEditor1.BuildRibbon("Notes_", RibbonNotes, New dShowPopupMenu(AddressOf ShowPopupMenu))
            '********************************************

            'Setup Access Tab
            '********************************************
            Dim RibbonAccess As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Access", "Access", False)
            TortenixUserAccess.BuildRibbon(RibbonAccess)
            '********************************************

            'Setup Hire Details Tab
            '********************************************
            Dim RibbonHireLoan As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("HireLoan", "Hire Details", False)
            TortenixResourceHireLoan1.BuildRibbon(RibbonHireLoan, "T")
            '********************************************

            'Setup ContactLists Tab
            '********************************************
            Dim ContactListRibbon As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("ContactLists", "Contact Lists", False)
            TortenixContactListMembership1.BuildRibbon(ContactListRibbon)
            '********************************************

            'Setup Data Tab
            Dim DataRibbon As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Data", "Data", True)
            ' Of the ribbon tabs added here, only the Data tab is created with the True flag, and
            ' the Timesheets ribbon is merged into it at position 0.
            MergeRibbon("Timesheets_", DataRibbon, Timesheets, 0)

            'Setup Payments Tab
            Dim PaymentsTab As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Payments", "Payments", False)

            ' A second tab also captioned Data is created under the key DataBio and handed to the
            ' bio editor together with the Bio tab.
            Dim RibbonDataBio As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("DataBio", "Data", False)

            Dim RibbonBio As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Bio", "Bio", False)
            htmlBio.BuildRibbon("Bio_", RibbonBio, RibbonDataBio, New dShowPopupMenu(AddressOf ShowPopupMenu))

        Catch
            Throw
        Finally
            tbRecordCardBaseToolBarManager.EndUpdate()
        End Try


        ' Access rights are a bit mask: bit value 1 grants visibility and bit value 2 grants
        ' editing. For example, 3 leaves the tab visible and editable, 1 shows it with its
        ' controls disabled, and 0 or 2 hides it.
        Dim tabAccessrights As Integer
        Using objuser As New User(Common.ConnectionKey)
            tabAccessrights = objuser.AccessRights("TeacherPayDetailsTab")
        End Using
        If (tabAccessrights And 1) = 0 Then
            tabControl.Tabs("TeacherPayDetailsTab").Visible = False
        Else
            If (tabAccessrights And 2) = 0 Then
                ' obj is late-bound here, so the enabled property is resolved at run time on each
                ' control on the tab.
                For Each obj In TabPayDetails.Controls
                    obj.enabled = False
                Next
            End If
        End If


        ' Each access check opens and disposes its own User object, and tabAccessrights is
        ' overwritten by each check.
        Using objuser As New User(Common.ConnectionKey)
            tabAccessrights = objuser.AccessRights("TeacherPayScalesTab")
        End Using
        If (tabAccessrights And 1) = 0 Then
            tabControl.Tabs("TeacherPayScalesTab").Visible = False
        Else
            If (tabAccessrights And 2) = 0 Then
                For Each obj In tabPayScales.Controls
                    obj.enabled = False
                Next
            End If
        End If

        Using objuser As New User(Common.ConnectionKey)
            tabAccessrights = objuser.AccessRights("TeacherActivityTab")
        End Using
        If (tabAccessrights And 1) = 0 Then
            tabControl.Tabs("TeacherActivityTab").Visible = False
        Else
            If (tabAccessrights And 2) = 0 Then
                For Each obj In tabActivities.Controls
                    obj.enabled = False
                Next
            End If
        End If

        Using objuser As New User(Common.ConnectionKey)
            tabAccessrights = objuser.AccessRights("TeacherScheduleTab")
        End Using
        ' The schedule tab follows the same bit rules, but read-only access locks the schedule
        ' control instead of disabling individual controls.
        If (tabAccessrights And 1) = 0 Then
            tabControl.Tabs("Schedule").Visible = False
        Else
            If (tabAccessrights And 2) = 0 Then
                TortenixSchedule1.LockSchedule()
            End If
        End If

        'End of check tab rights

        If Not ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseTeacherContracts Then
            pnlContractFTE.Visible = False
        End If

        ' The first tab is selected explicitly so that the form always opens on the same tab,
        ' whatever the designer left selected.
        tabControl.Tabs(0).Selected = True

        AddHandlers()

        ' Focus starts on the teacher name field.
        ActiveControl = txtTeacherName

    End Sub
    ''' <summary>
    ''' Adds the current teacher's ID as the first report argument. Some reports add a second
    ''' argument: a register report type, or the string "T". Returns True for a recognised key, and
    ''' any other key returns False without adding anything.
    ''' </summary>
    Private Function getReportParameters(ByVal FunctionKey As String, ByVal Arguments As List(Of Object)) As Boolean
        Select Case FunctionKey
            Case "PrintTeacherSchedule"
                Arguments.Add(Me.tblTeacher.TeacherID)
                Return True
            Case "TimesheetClaim"
                Arguments.Add(Me.tblTeacher.TeacherID)
                Return True
            Case "TeacherPupilAnalysis"
                Arguments.Add(Me.tblTeacher.TeacherID)
                Return True
            Case "TeacherPupilList"
                Arguments.Add(Me.tblTeacher.TeacherID)
                ' The pupil list and register items share one print form, and this enum value
                ' tells it which report to produce.
                Arguments.Add(frmPrintPupilRegister.ReportNameEnum.PupilListByTeacher)
                Return True
            Case "Register"
                Arguments.Add(Me.tblTeacher.TeacherID)
                Arguments.Add(frmPrintPupilRegister.ReportNameEnum.PupilRegisterByTeacher)
                Return True
            Case "InstrumentOnHire"
                Arguments.Add(Me.tblTeacher.TeacherID)
                Arguments.Add("T")
                Return True
            Case "ClaimAdvice"
                Arguments.Add(Me.tblTeacher.TeacherID)
                Return True
            Case "ClaimSummary"
                Arguments.Add(Me.tblTeacher.TeacherID)
                Return True
            Case "ClaimTeacherContract"
                Arguments.Add(Me.tblTeacher.TeacherID)
                Return True
            Case "PrintTeacherAgreement"
                Arguments.Add(Me.tblTeacher.TeacherID)
                Return True
            Case "TeacherActivityPlan"
                Arguments.Add(Me.tblTeacher.TeacherID)
                Return True
            Case "PrintWaitingList"
                Arguments.Add(Me.tblTeacher.TeacherID)
                Arguments.Add("T")
                Return True
            Case "PrintTeacherAbsence"
                Arguments.Add(Me.tblTeacher.TeacherID)
                Return True
            Case Else
                Return False
        End Select

    End Function
    ''' <summary>
    ''' A Percentage of 0 hides the progress bar, and any other value shows it against a fixed
    ''' maximum of 100. For example, ("Loading", 40) displays "Loading" at 40 of 100.
    ''' </summary>
    Private Sub TortenixSchedule_ProgressPercentage(ByVal msg As String, ByVal Percentage As Integer)
        If Percentage = 0 Then
            ProgressVisible = False
        Else
            ProgressVisible = True
            ProgressMaximum = 100
            ProgressText = msg
            ProgressValue = Percentage
        End If
    End Sub
    ''' <summary>
    ''' Loads the record identified by ID and returns the teacher's ID, or Guid.Empty when loading
    ''' fails or a prerequisite lookup is empty. An empty ID starts a new teacher, and an ID with no
    ''' teacher row is treated as a contact being converted into a teacher.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid
        Me.CurDisplayType = DisplayType   'just set it to the currently displayed form type
        ' For a new record, a blank teacher is created and the name padlock applies only on
        ' insert.
        If ID = Guid.Empty Then
            tabControl.Tabs("Details").Selected = True
            tblTeacher = New Tortenix.DataObject.Models.tblTeacher
            Me.Exists = False
            ConvertFromContact = False
            Me.PadlockExtender1.SetEnablePadlock(txtTeacherName, EnableType.InsertOnly)
        Else
            Try
                ' The lookup view is synchronised with the requested ID before the teacher is
                ' fetched.
                SyncLookupView(ID)
                Using objTeacher As New Tortenix.Dashboard.Teacher(Common.ConnectionKey)
                    tblTeacher = objTeacher.GetTeacher(ID)
                End Using
                ' This is assigned before the Nothing check, so when no teacher row exists
                ' m_tblTeacher stays Nothing while tblTeacher gets a fresh object.
                m_tblTeacher = tblTeacher
                If tblTeacher Is Nothing Then
                    tblTeacher = New Tortenix.DataObject.Models.tblTeacher
                    ConvertFromContact = True
                Else
                    ConvertFromContact = False
                End If
                ' The contact is fetched with the same ID as the teacher, so the teacher and its
                ' contact share one key, and a contact-only ID still yields a card.
                Using objContact As New Tortenix.Dashboard.Contact(Common.ConnectionKey)
                    tblTeacher.tblContact = objContact.GetContact(ID)
                End Using
                Me.Exists = True
                Me.PadlockExtender1.SetEnablePadlock(txtTeacherName, EnableType.UpdateOnly)
            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Teacher")
                ' Exit Function returns the default Guid, which is Guid.Empty, after the error has
                ' been shown.
                Exit Function
            End Try
        End If
        ' Fallback that guarantees a non-null teacher for the code below.
        If tblTeacher Is Nothing Then
            tabControl.Tabs("Details").Selected = True
            tblTeacher = New Tortenix.DataObject.Models.tblTeacher
            Me.Exists = False
            ConvertFromContact = False
        End If
        Try
            ' The returned ID becomes the loaded teacher's own ID; RecordCardDTO hands the same
            ' object to the base record card.
            ID = tblTeacher.TeacherID
            RecordCardDTO = tblTeacher

            ' A new teacher needs at least one area, department and faculty. The first empty
            ' lookup is reported and Guid.Empty is returned before anything is displayed.
            If Not Exists Then
                If cbxGeographicalArea.DataSource.count = 0 Then
                    ShowErrorMessage("Please define at least one Area before you define your Teachers", "Check Teachers")
                    Return Guid.Empty
                End If
                If cbxDepartment.DataSource.count = 0 Then
                    ShowErrorMessage("Please define at least one Department before you define your Teachers", "Check Teachers")
                    Return Guid.Empty
                End If
                If cbxFaculty.DataSource.count = 0 Then
                    ShowErrorMessage("Please define at least one Faculty before you define your Teachers", "Check Teachers")
                    Return Guid.Empty
                End If
            End If

            'Points to remember if the Code is after the DisplayData() line
            ContactListsDisplayed = False
            ' Contact lists are loaded only when their tab is already selected; otherwise the flag
            ' stays False so the tab can load when it is opened.
            If tabControl.Tabs("ContactLists").Selected Then
                TortenixContactListMembership1.Display(m_FunctionKey, tblTeacher.TeacherID)
                ContactListsDisplayed = True
            End If

            ' Pay scales are bound only when their tab is selected; the grid takes the binding
            ' source's underlying list.
            If tabControl.Tabs("TeacherPayScalesTab").Selected Then
                bsTeacherPayScale.DataSource = tblTeacher.tblTeacherPayScales
                dgPayScales.DataSource = bsTeacherPayScale.DataSource
            End If
            If tabControl.Tabs("TeacherActivityTab").Selected Then
                ' Activities are looked up again here, and the tab is disabled with a tooltip if
                ' none come back.
                ComboLookup.LookupActivity(cbxActivity, "", "")
                If cbxActivity.Rows.Count = 0 Then
                    tabControl.Tabs("TeacherActivityTab").Enabled = False
                    tabControl.Tabs("TeacherActivityTab").ToolTipText = NO_ACTIVITIES_ERROR
                End If
                Dim dtolist As BindingList(Of dtoActivityLookup) = cbxActivity.DataSource
                ' Count is converted to Boolean, so any non-zero count enters the block. The
                ' ArrayList capacity of Count minus 1 is only an initial size; for 3 activities it
                ' starts at 2 and grows to hold all 3 IDs.
                If dtolist.Count Then
                    Activities = New ArrayList(dtolist.Count - 1)
                    For Each dtoItem In dtolist
                        Activities.Add(dtoItem.ID)
                    Next
                End If
                ComboLookup.LookupAssessment(cbxFromAssessment, True)
                ComboLookup.LookupAssessment(cbxToAssessment, True)
                Dim SortActivity As New List(Of tblTeacherActivity)
                If tblTeacher.tblTeacherActivities IsNot Nothing AndAlso Not m_activitiesDisplayed Then
                    'If there is a TeacherActivity
                    Dim seqNo As Integer = 1
                    For Each TeacherActivity In m_tblTeacher.tblTeacherActivities
                        For Each item In m_tblTeacher.tblTeacherActivities
                            If item.SequenceNo = seqNo Then
                                SortActivity.Add(item)
                            End If
                        Next
                        seqNo = seqNo + 1
                    Next
                    bsTeacherActivities.DataSource = SortActivity
                    dgActivities.DataSource = bsTeacherActivities
                    m_activitiesDisplayed = True
                ElseIf m_activitiesDisplayed Then
                    For Each item In tblTeacher.tblTeacherActivities
                        SortActivity.Add(item)
                    Next
                    bsTeacherActivities.DataSource = SortActivity
                    dgActivities.DataSource = bsTeacherActivities
                End If
            End If

            ' Code after this point runs once the main fields are shown, and the flags are then
            ' cleared so tabs not handled above reload for this record.
            DisplayData()
            CorrespondenceDisplayed = False
            ScheduleDisplayed = False
            EventsDisplayed = False
            ProfileDisplayed = False
            AccessDisplayed = False
            ProfileDisplayed = False
            PaymentsDisplayed = False

            ' The schedule is loaded immediately only when its tab is the one on view.
            If tabControl.SelectedTab.Key = "Schedule" Then
                showSchedule()
            End If

            If tabControl.SelectedTab.Key = "Events" Then
                ' EventsDisplayed was cleared just above, so the events always reload here; the
                ' modified callback and popup menu delegates are passed through to the events
                ' control.
                If Not EventsDisplayed Then
                    TortenixEvents1.DisplayForTeacher(m_FunctionKey, m_tblTeacher.TeacherID, New dModifiedCallBack(AddressOf ModifiedCallback), New dShowPopupMenu(AddressOf ShowPopupMenu))
                End If
            End If


            If tabControl.SelectedTab.Key = "Profile" Then
                ShowProfile()
            End If

            ' Marks the card as showing a teacher once all of the loading above has succeeded.
            TeacherDisplayed = True


            ' The FTE date is reset to today's date on every load.
            dtpFTEDate.Value = Now.Date

        Catch ex As Exception
            ' Any failure during display is reported and signalled to the caller with Guid.Empty.
            ShowErrorMessage(ex.Message, "Teacher")
            Return Guid.Empty
        End Try
        Return ID
    End Function
End Class
