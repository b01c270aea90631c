Partial Class frmExtractTeacher
    Inherits Tortenix.CoreV4.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to mail merge the selection of teachers", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send the extracted data to excel", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce a report based on the extracted teacher data", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce labels for the selection of teachers", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractTeacher))
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send an SMS to the selection of teachers", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to email the selection of teachers", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to write to the selection of teachers", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send the data to Insight", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select a specific date for the status of the teachers", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select teachers who have not left at the specified date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select teachers who have left at the specified date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if it is not relevant whether the teacher is active or not", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select teachers who are un-qualified at the specified date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select teachers who are qualified at the specified date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if it is not relevant whether the teacher is qualified or not", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select the teachers with the contract employment status at the specified" & _
                " date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select the teachers with the miscellaneous employment status at the specifie" & _
                "d date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select the teachers with the sub contract employment status at the specifie" & _
                "d date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select the teachers with the claim employment status at the specified dat" & _
                "e", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if the employment status is not relevant", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant date range for the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgSQL = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.rdoMailMerge = New System.Windows.Forms.RadioButton()
        Me.rdoExcel = New System.Windows.Forms.RadioButton()
        Me.rdoReport = New System.Windows.Forms.RadioButton()
        Me.rdoProduceLabels = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.rdoSendSMS = New System.Windows.Forms.RadioButton()
        Me.rdoEmail = New System.Windows.Forms.RadioButton()
        Me.rdoWrite = New System.Windows.Forms.RadioButton()
        Me.rdoExtractSQL = New System.Windows.Forms.RadioButton()
        Me.lblStart = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkIncludeNotes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.gbxStatus = New Infragistics.Win.Misc.UltraGroupBox()
        Me.dtpStatus = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxActive = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rdoTeacherNotLeft = New System.Windows.Forms.RadioButton()
        Me.rdoTeachersLeft = New System.Windows.Forms.RadioButton()
        Me.rdoTeachersAll = New System.Windows.Forms.RadioButton()
        Me.gbxQualified = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rdoUnQualified = New System.Windows.Forms.RadioButton()
        Me.rdoQualified = New System.Windows.Forms.RadioButton()
        Me.rdoQualifiedAll = New System.Windows.Forms.RadioButton()
        Me.gbxEmploymentStatus = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rdoContract = New System.Windows.Forms.RadioButton()
        Me.rdoMisc = New System.Windows.Forms.RadioButton()
        Me.rdoSubContract = New System.Windows.Forms.RadioButton()
        Me.rdoClaim = New System.Windows.Forms.RadioButton()
        Me.rdoStatusAll = New System.Windows.Forms.RadioButton()
        Me.PDRLessons = New Tortenix.Dashboard.TortenixDateRange()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxFaculty = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxPayscaleType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxArea = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkFaculty = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkDepartment = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkPayscaleType = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkArea = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkLessonDetail = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PDRSchoolLessons = New Tortenix.Dashboard.TortenixDateRange()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.pnlLesson = New System.Windows.Forms.Panel()
        Me.cbxSchoolDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSchoolArea = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkSchoolDepartment = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSchoolArea = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxLessonActivity = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxLessonSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkLessonActivity = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkLessonSchool = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.rdoLessonNotAttend = New System.Windows.Forms.RadioButton()
        Me.rdoLessonAny = New System.Windows.Forms.RadioButton()
        Me.rdoLessonNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PDRCentre = New Tortenix.Dashboard.TortenixDateRange()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.pnlCentre = New System.Windows.Forms.Panel()
        Me.cbxCentreActivity = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCentre = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkCentreActivity = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCentre = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.rdoCentreNotAttend = New System.Windows.Forms.RadioButton()
        Me.rdoCentreAny = New System.Windows.Forms.RadioButton()
        Me.rdoCentreNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PDRGroup = New Tortenix.Dashboard.TortenixDateRange()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.pnlGroup = New System.Windows.Forms.Panel()
        Me.lvSelectedGroups = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lvAvailableGroups = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.btnActivityRemoveAllGroup = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityRemoveGroup = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityAddAllGroup = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityAddGroup = New Infragistics.Win.Misc.UltraButton()
        Me.rdoGroupNotAttend = New System.Windows.Forms.RadioButton()
        Me.rdoGroupAny = New System.Windows.Forms.RadioButton()
        Me.rdoGroupSpecific = New System.Windows.Forms.RadioButton()
        Me.rdoGroupNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl13 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pdrEvents = New Tortenix.Dashboard.TortenixDateRange()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.pnlEvents = New System.Windows.Forms.Panel()
        Me.lvSelectedEvents = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lvAvailableEvents = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.btnActivityRemoveAllEvent = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityRemoveEvent = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityAddAllEvent = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityAddEvent = New Infragistics.Win.Misc.UltraButton()
        Me.rdoEventNotAttend = New System.Windows.Forms.RadioButton()
        Me.rdoEventAny = New System.Windows.Forms.RadioButton()
        Me.rdoEventSpecific = New System.Windows.Forms.RadioButton()
        Me.rdoEventNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoActivitiesTeach = New System.Windows.Forms.RadioButton()
        Me.rdoActivitiesNotRelevant = New System.Windows.Forms.RadioButton()
        Me.pnlActivities = New System.Windows.Forms.Panel()
        Me.lvSelectedActivities = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lvAvailableActivities = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.btnActivityRemoveAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityAddAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityAdd = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.pnlDiary = New System.Windows.Forms.Panel()
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtMinutes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtAvailableAtTime = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel()
        Me.calAvailableOnDate = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoDiaryNotRelevant = New System.Windows.Forms.RadioButton()
        Me.rdoAvailableOnDate = New System.Windows.Forms.RadioButton()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtReportTitle = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.frmReportWizard_Fill_Panel = New System.Windows.Forms.Panel()
        Me.tcWizard = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me._frmReportWizard_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmReportWizard_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmReportWizard_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.chkIncludeUserFields = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.chkIncludeNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxStatus.SuspendLayout()
        CType(Me.dtpStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxActive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxActive.SuspendLayout()
        CType(Me.gbxQualified, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxQualified.SuspendLayout()
        CType(Me.gbxEmploymentStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxEmploymentStatus.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFaculty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPayscaleType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFaculty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPayscaleType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLessonDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl6.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLesson.SuspendLayout()
        CType(Me.cbxSchoolDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchoolArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchoolDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchoolArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLessonActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLessonSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLessonActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLessonSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl8.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCentre.SuspendLayout()
        CType(Me.cbxCentreActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCentreActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl9.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGroup.SuspendLayout()
        CType(Me.lvSelectedGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvAvailableGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl13.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlEvents.SuspendLayout()
        CType(Me.lvSelectedEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvAvailableEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl10.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlActivities.SuspendLayout()
        CType(Me.lvSelectedActivities, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvAvailableActivities, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl11.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDiary.SuspendLayout()
        CType(Me.txtMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAvailableAtTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.calAvailableOnDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmReportWizard_Fill_Panel.SuspendLayout()
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcWizard.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeUserFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.dgSQL)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoMailMerge)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExcel)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoReport)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoProduceLabels)
        Me.UltraTabPageControl1.Controls.Add(Me.PictureBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoSendSMS)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoEmail)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoWrite)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExtractSQL)
        Me.UltraTabPageControl1.Controls.Add(Me.lblStart)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(858, 447)
        '
        'dgSQL
        '
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Appearance45.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgSQL.DisplayLayout.Appearance = Appearance45
        Me.dgSQL.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgSQL.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.GroupByBox.Appearance = Appearance1
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSQL.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance2
        Me.dgSQL.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance3.BackColor2 = System.Drawing.SystemColors.Control
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSQL.DisplayLayout.GroupByBox.PromptAppearance = Appearance3
        Me.dgSQL.DisplayLayout.MaxColScrollRegions = 1
        Me.dgSQL.DisplayLayout.MaxRowScrollRegions = 1
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSQL.DisplayLayout.Override.ActiveCellAppearance = Appearance4
        Appearance5.BackColor = System.Drawing.SystemColors.Highlight
        Appearance5.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgSQL.DisplayLayout.Override.ActiveRowAppearance = Appearance5
        Me.dgSQL.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgSQL.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.Override.CardAreaAppearance = Appearance6
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgSQL.DisplayLayout.Override.CellAppearance = Appearance7
        Me.dgSQL.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgSQL.DisplayLayout.Override.CellPadding = 0
        Appearance8.BackColor = System.Drawing.SystemColors.Control
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.Override.GroupByRowAppearance = Appearance8
        Appearance9.TextHAlignAsString = "Left"
        Me.dgSQL.DisplayLayout.Override.HeaderAppearance = Appearance9
        Me.dgSQL.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgSQL.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Me.dgSQL.DisplayLayout.Override.RowAppearance = Appearance10
        Me.dgSQL.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgSQL.DisplayLayout.Override.TemplateAddRowAppearance = Appearance11
        Me.dgSQL.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgSQL.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgSQL.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgSQL.Location = New System.Drawing.Point(460, 268)
        Me.dgSQL.Name = "dgSQL"
        Me.dgSQL.Size = New System.Drawing.Size(343, 134)
        Me.dgSQL.TabIndex = 29
        Me.dgSQL.Text = "UltraGrid1"
        Me.dgSQL.Visible = False
        '
        'rdoMailMerge
        '
        Me.rdoMailMerge.AutoSize = True
        Me.rdoMailMerge.BackColor = System.Drawing.Color.Transparent
        Me.rdoMailMerge.Location = New System.Drawing.Point(90, 175)
        Me.rdoMailMerge.Name = "rdoMailMerge"
        Me.rdoMailMerge.Size = New System.Drawing.Size(125, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoMailMerge, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoMailMerge.TabIndex = 26
        Me.rdoMailMerge.Text = "Mail Merge Teachers"
        UltraToolTipInfo1.ToolTipText = "Tick to mail merge the selection of teachers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoMailMerge, UltraToolTipInfo1)
        Me.rdoMailMerge.UseVisualStyleBackColor = False
        '
        'rdoExcel
        '
        Me.rdoExcel.AutoSize = True
        Me.rdoExcel.BackColor = System.Drawing.Color.Transparent
        Me.rdoExcel.Location = New System.Drawing.Point(90, 385)
        Me.rdoExcel.Name = "rdoExcel"
        Me.rdoExcel.Size = New System.Drawing.Size(170, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoExcel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExcel.TabIndex = 25
        Me.rdoExcel.Text = "Extract data and send to Excel"
        UltraToolTipInfo2.ToolTipText = "Tick to send the extracted data to excel"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExcel, UltraToolTipInfo2)
        Me.rdoExcel.UseVisualStyleBackColor = False
        '
        'rdoReport
        '
        Me.rdoReport.AutoSize = True
        Me.rdoReport.BackColor = System.Drawing.Color.Transparent
        Me.rdoReport.Location = New System.Drawing.Point(90, 343)
        Me.rdoReport.Name = "rdoReport"
        Me.rdoReport.Size = New System.Drawing.Size(218, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoReport, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoReport.TabIndex = 24
        Me.rdoReport.Text = "Produce a report based on Teacher data"
        UltraToolTipInfo13.ToolTipText = "Tick to produce a report based on the extracted teacher data"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoReport, UltraToolTipInfo13)
        Me.rdoReport.UseVisualStyleBackColor = False
        '
        'rdoProduceLabels
        '
        Me.rdoProduceLabels.AutoSize = True
        Me.rdoProduceLabels.BackColor = System.Drawing.Color.Transparent
        Me.rdoProduceLabels.Location = New System.Drawing.Point(90, 301)
        Me.rdoProduceLabels.Name = "rdoProduceLabels"
        Me.rdoProduceLabels.Size = New System.Drawing.Size(162, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoProduceLabels, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoProduceLabels.TabIndex = 23
        Me.rdoProduceLabels.Text = "Produce Labels for Teachers"
        UltraToolTipInfo14.ToolTipText = "Tick to produce labels for the selection of teachers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoProduceLabels, UltraToolTipInfo14)
        Me.rdoProduceLabels.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'rdoSendSMS
        '
        Me.rdoSendSMS.AutoSize = True
        Me.rdoSendSMS.BackColor = System.Drawing.Color.Transparent
        Me.rdoSendSMS.Location = New System.Drawing.Point(90, 259)
        Me.rdoSendSMS.Name = "rdoSendSMS"
        Me.rdoSendSMS.Size = New System.Drawing.Size(136, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSendSMS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSendSMS.TabIndex = 17
        Me.rdoSendSMS.Text = "Send SMS to Teachers"
        UltraToolTipInfo11.ToolTipText = "Tick to send an SMS to the selection of teachers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSendSMS, UltraToolTipInfo11)
        Me.rdoSendSMS.UseVisualStyleBackColor = False
        '
        'rdoEmail
        '
        Me.rdoEmail.AutoSize = True
        Me.rdoEmail.BackColor = System.Drawing.Color.Transparent
        Me.rdoEmail.Location = New System.Drawing.Point(90, 217)
        Me.rdoEmail.Name = "rdoEmail"
        Me.rdoEmail.Size = New System.Drawing.Size(98, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoEmail, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEmail.TabIndex = 16
        Me.rdoEmail.Text = "Email Teachers"
        UltraToolTipInfo12.ToolTipText = "Tick to email the selection of teachers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoEmail, UltraToolTipInfo12)
        Me.rdoEmail.UseVisualStyleBackColor = False
        '
        'rdoWrite
        '
        Me.rdoWrite.AutoSize = True
        Me.rdoWrite.BackColor = System.Drawing.Color.Transparent
        Me.rdoWrite.Location = New System.Drawing.Point(90, 133)
        Me.rdoWrite.Name = "rdoWrite"
        Me.rdoWrite.Size = New System.Drawing.Size(110, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoWrite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoWrite.TabIndex = 15
        Me.rdoWrite.Text = "Write to Teachers"
        UltraToolTipInfo10.ToolTipText = "Tick to write to the selection of teachers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoWrite, UltraToolTipInfo10)
        Me.rdoWrite.UseVisualStyleBackColor = False
        '
        'rdoExtractSQL
        '
        Me.rdoExtractSQL.AutoSize = True
        Me.rdoExtractSQL.BackColor = System.Drawing.Color.Transparent
        Me.rdoExtractSQL.Checked = True
        Me.rdoExtractSQL.Location = New System.Drawing.Point(90, 91)
        Me.rdoExtractSQL.Name = "rdoExtractSQL"
        Me.rdoExtractSQL.Size = New System.Drawing.Size(196, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoExtractSQL, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExtractSQL.TabIndex = 12
        Me.rdoExtractSQL.TabStop = True
        Me.rdoExtractSQL.Text = "Send Extract Query to Tortenix Insight"
        UltraToolTipInfo3.ToolTipText = "Tick to send the data to Insight"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExtractSQL, UltraToolTipInfo3)
        Me.rdoExtractSQL.UseVisualStyleBackColor = False
        '
        'lblStart
        '
        Me.lblStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStart.Location = New System.Drawing.Point(64, 25)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(551, 54)
        Me.lblStart.TabIndex = 5
        Me.lblStart.Text = "This wizard will guide you through the options available when extracting teacher " & _
            "information from the database"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.chkIncludeUserFields)
        Me.UltraTabPageControl2.Controls.Add(Me.chkIncludeNotes)
        Me.UltraTabPageControl2.Controls.Add(Me.gbxStatus)
        Me.UltraTabPageControl2.Controls.Add(Me.PDRLessons)
        Me.UltraTabPageControl2.Controls.Add(Me.PictureBox3)
        Me.UltraTabPageControl2.Controls.Add(Me.cbxDepartment)
        Me.UltraTabPageControl2.Controls.Add(Me.cbxFaculty)
        Me.UltraTabPageControl2.Controls.Add(Me.cbxPayscaleType)
        Me.UltraTabPageControl2.Controls.Add(Me.cbxArea)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel4)
        Me.UltraTabPageControl2.Controls.Add(Me.chkFaculty)
        Me.UltraTabPageControl2.Controls.Add(Me.chkDepartment)
        Me.UltraTabPageControl2.Controls.Add(Me.chkPayscaleType)
        Me.UltraTabPageControl2.Controls.Add(Me.chkArea)
        Me.UltraTabPageControl2.Controls.Add(Me.chkLessonDetail)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel22)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(1, 22)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(858, 447)
        '
        'chkIncludeNotes
        '
        Appearance122.TextHAlignAsString = "Left"
        Me.chkIncludeNotes.Appearance = Appearance122
        Me.chkIncludeNotes.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeNotes.Location = New System.Drawing.Point(426, 340)
        Me.chkIncludeNotes.Name = "chkIncludeNotes"
        Me.chkIncludeNotes.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludeNotes.TabIndex = 69
        Me.chkIncludeNotes.Text = "Include Notes"
        '
        'gbxStatus
        '
        Me.gbxStatus.Controls.Add(Me.dtpStatus)
        Me.gbxStatus.Controls.Add(Me.UltraLabel18)
        Me.gbxStatus.Controls.Add(Me.gbxActive)
        Me.gbxStatus.Controls.Add(Me.gbxQualified)
        Me.gbxStatus.Controls.Add(Me.gbxEmploymentStatus)
        Me.gbxStatus.Location = New System.Drawing.Point(22, 69)
        Me.gbxStatus.Name = "gbxStatus"
        Me.gbxStatus.Size = New System.Drawing.Size(388, 254)
        Me.gbxStatus.TabIndex = 67
        Me.gbxStatus.Text = "Status"
        '
        'dtpStatus
        '
        Me.dtpStatus.Location = New System.Drawing.Point(64, 45)
        Me.dtpStatus.Name = "dtpStatus"
        Me.dtpStatus.Size = New System.Drawing.Size(99, 21)
        Me.dtpStatus.TabIndex = 24
        UltraToolTipInfo8.ToolTipText = "Select a specific date for the status of the teachers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpStatus, UltraToolTipInfo8)
        '
        'UltraLabel18
        '
        Appearance119.TextHAlignAsString = "Right"
        Me.UltraLabel18.Appearance = Appearance119
        Me.UltraLabel18.Location = New System.Drawing.Point(16, 47)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(41, 23)
        Me.UltraLabel18.TabIndex = 23
        Me.UltraLabel18.Text = "As At:"
        '
        'gbxActive
        '
        Me.gbxActive.Controls.Add(Me.rdoTeacherNotLeft)
        Me.gbxActive.Controls.Add(Me.rdoTeachersLeft)
        Me.gbxActive.Controls.Add(Me.rdoTeachersAll)
        Me.gbxActive.Location = New System.Drawing.Point(191, 29)
        Me.gbxActive.Name = "gbxActive"
        Me.gbxActive.Size = New System.Drawing.Size(169, 101)
        Me.gbxActive.TabIndex = 19
        Me.gbxActive.Text = "Active"
        '
        'rdoTeacherNotLeft
        '
        Me.rdoTeacherNotLeft.AutoSize = True
        Me.rdoTeacherNotLeft.BackColor = System.Drawing.Color.Transparent
        Me.rdoTeacherNotLeft.Checked = True
        Me.rdoTeacherNotLeft.Location = New System.Drawing.Point(15, 65)
        Me.rdoTeacherNotLeft.Name = "rdoTeacherNotLeft"
        Me.rdoTeacherNotLeft.Size = New System.Drawing.Size(92, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoTeacherNotLeft, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoTeacherNotLeft.TabIndex = 24
        Me.rdoTeacherNotLeft.TabStop = True
        Me.rdoTeacherNotLeft.Text = "Have Not Left"
        UltraToolTipInfo18.ToolTipText = "Tick to select teachers who have not left at the specified date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoTeacherNotLeft, UltraToolTipInfo18)
        Me.rdoTeacherNotLeft.UseVisualStyleBackColor = False
        '
        'rdoTeachersLeft
        '
        Me.rdoTeachersLeft.AutoSize = True
        Me.rdoTeachersLeft.BackColor = System.Drawing.Color.Transparent
        Me.rdoTeachersLeft.Location = New System.Drawing.Point(15, 42)
        Me.rdoTeachersLeft.Name = "rdoTeachersLeft"
        Me.rdoTeachersLeft.Size = New System.Drawing.Size(72, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoTeachersLeft, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoTeachersLeft.TabIndex = 23
        Me.rdoTeachersLeft.Text = "Have Left"
        UltraToolTipInfo19.ToolTipText = "Tick to select teachers who have left at the specified date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoTeachersLeft, UltraToolTipInfo19)
        Me.rdoTeachersLeft.UseVisualStyleBackColor = False
        '
        'rdoTeachersAll
        '
        Me.rdoTeachersAll.AutoSize = True
        Me.rdoTeachersAll.BackColor = System.Drawing.Color.Transparent
        Me.rdoTeachersAll.Location = New System.Drawing.Point(15, 19)
        Me.rdoTeachersAll.Name = "rdoTeachersAll"
        Me.rdoTeachersAll.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoTeachersAll, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoTeachersAll.TabIndex = 0
        Me.rdoTeachersAll.Text = "Not Relevant"
        UltraToolTipInfo20.ToolTipText = "Tick if it is not relevant whether the teacher is active or not"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoTeachersAll, UltraToolTipInfo20)
        Me.rdoTeachersAll.UseVisualStyleBackColor = False
        '
        'gbxQualified
        '
        Me.gbxQualified.Controls.Add(Me.rdoUnQualified)
        Me.gbxQualified.Controls.Add(Me.rdoQualified)
        Me.gbxQualified.Controls.Add(Me.rdoQualifiedAll)
        Me.gbxQualified.Location = New System.Drawing.Point(191, 132)
        Me.gbxQualified.Name = "gbxQualified"
        Me.gbxQualified.Size = New System.Drawing.Size(169, 99)
        Me.gbxQualified.TabIndex = 21
        Me.gbxQualified.Text = "Qualified"
        '
        'rdoUnQualified
        '
        Me.rdoUnQualified.AutoSize = True
        Me.rdoUnQualified.BackColor = System.Drawing.Color.Transparent
        Me.rdoUnQualified.Location = New System.Drawing.Point(15, 72)
        Me.rdoUnQualified.Name = "rdoUnQualified"
        Me.rdoUnQualified.Size = New System.Drawing.Size(83, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoUnQualified, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoUnQualified.TabIndex = 27
        Me.rdoUnQualified.Text = "Un-Qualified"
        UltraToolTipInfo4.ToolTipText = "Tick to select teachers who are un-qualified at the specified date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoUnQualified, UltraToolTipInfo4)
        Me.rdoUnQualified.UseVisualStyleBackColor = False
        '
        'rdoQualified
        '
        Me.rdoQualified.AutoSize = True
        Me.rdoQualified.BackColor = System.Drawing.Color.Transparent
        Me.rdoQualified.Location = New System.Drawing.Point(15, 49)
        Me.rdoQualified.Name = "rdoQualified"
        Me.rdoQualified.Size = New System.Drawing.Size(66, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoQualified, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoQualified.TabIndex = 26
        Me.rdoQualified.Text = "Qualified"
        UltraToolTipInfo5.ToolTipText = "Tick to select teachers who are qualified at the specified date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoQualified, UltraToolTipInfo5)
        Me.rdoQualified.UseVisualStyleBackColor = False
        '
        'rdoQualifiedAll
        '
        Me.rdoQualifiedAll.AutoSize = True
        Me.rdoQualifiedAll.BackColor = System.Drawing.Color.Transparent
        Me.rdoQualifiedAll.Checked = True
        Me.rdoQualifiedAll.Location = New System.Drawing.Point(15, 26)
        Me.rdoQualifiedAll.Name = "rdoQualifiedAll"
        Me.rdoQualifiedAll.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoQualifiedAll, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoQualifiedAll.TabIndex = 25
        Me.rdoQualifiedAll.TabStop = True
        Me.rdoQualifiedAll.Text = "Not Relevant"
        UltraToolTipInfo21.ToolTipText = "Tick if it is not relevant whether the teacher is qualified or not"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoQualifiedAll, UltraToolTipInfo21)
        Me.rdoQualifiedAll.UseVisualStyleBackColor = False
        '
        'gbxEmploymentStatus
        '
        Me.gbxEmploymentStatus.Controls.Add(Me.rdoContract)
        Me.gbxEmploymentStatus.Controls.Add(Me.rdoMisc)
        Me.gbxEmploymentStatus.Controls.Add(Me.rdoSubContract)
        Me.gbxEmploymentStatus.Controls.Add(Me.rdoClaim)
        Me.gbxEmploymentStatus.Controls.Add(Me.rdoStatusAll)
        Me.gbxEmploymentStatus.Location = New System.Drawing.Point(16, 84)
        Me.gbxEmploymentStatus.Name = "gbxEmploymentStatus"
        Me.gbxEmploymentStatus.Size = New System.Drawing.Size(169, 146)
        Me.gbxEmploymentStatus.TabIndex = 22
        Me.gbxEmploymentStatus.Text = "Employment Status"
        '
        'rdoContract
        '
        Me.rdoContract.AutoSize = True
        Me.rdoContract.BackColor = System.Drawing.Color.Transparent
        Me.rdoContract.Location = New System.Drawing.Point(15, 70)
        Me.rdoContract.Name = "rdoContract"
        Me.rdoContract.Size = New System.Drawing.Size(65, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoContract, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoContract.TabIndex = 27
        Me.rdoContract.Text = "Contract"
        UltraToolTipInfo6.ToolTipText = "Tick to select the teachers with the contract employment status at the specified" & _
            " date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoContract, UltraToolTipInfo6)
        Me.rdoContract.UseVisualStyleBackColor = False
        '
        'rdoMisc
        '
        Me.rdoMisc.AutoSize = True
        Me.rdoMisc.BackColor = System.Drawing.Color.Transparent
        Me.rdoMisc.Location = New System.Drawing.Point(15, 117)
        Me.rdoMisc.Name = "rdoMisc"
        Me.rdoMisc.Size = New System.Drawing.Size(92, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoMisc, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoMisc.TabIndex = 26
        Me.rdoMisc.Text = "Miscellaneous"
        UltraToolTipInfo7.ToolTipText = "Tick to select the teachers with the miscellaneous employment status at the speci" & _
            "fied date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoMisc, UltraToolTipInfo7)
        Me.rdoMisc.UseVisualStyleBackColor = False
        '
        'rdoSubContract
        '
        Me.rdoSubContract.AutoSize = True
        Me.rdoSubContract.BackColor = System.Drawing.Color.Transparent
        Me.rdoSubContract.Location = New System.Drawing.Point(15, 94)
        Me.rdoSubContract.Name = "rdoSubContract"
        Me.rdoSubContract.Size = New System.Drawing.Size(87, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSubContract, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSubContract.TabIndex = 25
        Me.rdoSubContract.Text = "Sub Contract"
        UltraToolTipInfo9.ToolTipText = "Tick to select the teachers with the sub contract employment status at the speci" & _
            "fied date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSubContract, UltraToolTipInfo9)
        Me.rdoSubContract.UseVisualStyleBackColor = False
        '
        'rdoClaim
        '
        Me.rdoClaim.AutoSize = True
        Me.rdoClaim.BackColor = System.Drawing.Color.Transparent
        Me.rdoClaim.Location = New System.Drawing.Point(15, 47)
        Me.rdoClaim.Name = "rdoClaim"
        Me.rdoClaim.Size = New System.Drawing.Size(50, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoClaim, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoClaim.TabIndex = 26
        Me.rdoClaim.Text = "Claim"
        UltraToolTipInfo16.ToolTipText = "Tick to select the teachers with the claim employment status at the specified dat" & _
            "e"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoClaim, UltraToolTipInfo16)
        Me.rdoClaim.UseVisualStyleBackColor = False
        '
        'rdoStatusAll
        '
        Me.rdoStatusAll.AutoSize = True
        Me.rdoStatusAll.BackColor = System.Drawing.Color.Transparent
        Me.rdoStatusAll.Checked = True
        Me.rdoStatusAll.Location = New System.Drawing.Point(15, 24)
        Me.rdoStatusAll.Name = "rdoStatusAll"
        Me.rdoStatusAll.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoStatusAll, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoStatusAll.TabIndex = 25
        Me.rdoStatusAll.TabStop = True
        Me.rdoStatusAll.Text = "Not Relevant"
        UltraToolTipInfo17.ToolTipText = "Tick if the employment status is not relevant"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoStatusAll, UltraToolTipInfo17)
        Me.rdoStatusAll.UseVisualStyleBackColor = False
        '
        'PDRLessons
        '
        Me.PDRLessons.BackColor = System.Drawing.Color.Transparent
        Me.PDRLessons.CalendarDateRangeDescription = "Select teachers delivering lessons during a specified Period"
        Me.PDRLessons.DateRangeDescription = "Select teachers delivering lessons during a specified Date Range"
        Me.PDRLessons.Location = New System.Drawing.Point(426, 153)
        Me.PDRLessons.Name = "PDRLessons"
        Me.PDRLessons.ProvisionPeriodType = "T"
        Me.PDRLessons.Size = New System.Drawing.Size(405, 175)
        Me.PDRLessons.SpecificDateDescription = "Select  teachers delivering lessons on a Specific Date"
        Me.PDRLessons.TabIndex = 66
        Me.PDRLessons.Title = Nothing
        UltraToolTipInfo15.ToolTipText = "Select the relevant date range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.PDRLessons, UltraToolTipInfo15)
        Me.PDRLessons.Visible = False
        Me.PDRLessons.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.PDRLessons.WeekStartVisible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox3.TabIndex = 40
        Me.PictureBox3.TabStop = False
        '
        'cbxDepartment
        '
        Appearance116.BackColor = System.Drawing.SystemColors.Window
        Appearance116.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxDepartment.DisplayLayout.Appearance = Appearance116
        Me.cbxDepartment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxDepartment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
