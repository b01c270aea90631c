Partial Class frmExtractPupil
    Inherits Tortenix.CoreV4.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to mail merge to pupils", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send extracted data to Excel", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce a report based on Pupil Data", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce Labels for Pupils or Parents", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractPupil))
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send SMS to Pupils or Parents", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to email Pupils or Parents", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to write to Pupils", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send the data to Insight", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RecordSelect As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("RecordSelect", -1)
        Dim RecordId As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordId")
        Dim RecordDsc As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordDsc")
        Dim Selected As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Selected")
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick the relevant information regarding Starters and Leavers", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant date range for the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick the relevant information to include in report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgSQL = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.rdoMailMerge = New System.Windows.Forms.RadioButton()
        Me.rdoExcel = New System.Windows.Forms.RadioButton()
        Me.rdoReport = New System.Windows.Forms.RadioButton()
        Me.rdoProduceLabels = New System.Windows.Forms.RadioButton()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.rdoSendSMS = New System.Windows.Forms.RadioButton()
        Me.rdoEmail = New System.Windows.Forms.RadioButton()
        Me.rdoWrite = New System.Windows.Forms.RadioButton()
        Me.rdoExtractSQL = New System.Windows.Forms.RadioButton()
        Me.lblStart = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkIncludeUserFields = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkIncludeNotes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.gbxIncludeInResults = New Infragistics.Win.Misc.UltraGroupBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.rdoIncludeSpecified = New System.Windows.Forms.RadioButton()
        Me.rdoIncludeAll = New System.Windows.Forms.RadioButton()
        Me.dgInclude = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsRecordSelect = New System.Windows.Forms.BindingSource(Me.components)
        Me.gbxStarterLeaver = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optStarterLeaver = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.PDRPerPupilActivity = New TortenixDateRange()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlRecordperActivity = New System.Windows.Forms.Panel()
        Me.optRecords = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlSchool = New System.Windows.Forms.Panel()
        Me.cbxSchoolType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoPupilAttendSchoolType = New System.Windows.Forms.RadioButton()
        Me.rdoPupilAttendSchool = New System.Windows.Forms.RadioButton()
        Me.rdoPupilAll = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.rdoRecordperActivity = New System.Windows.Forms.RadioButton()
        Me.rdoRecordperPupil = New System.Windows.Forms.RadioButton()
        Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.rdoKS5 = New System.Windows.Forms.RadioButton()
        Me.gbxYear = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cbxAcademicYears = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoKS1 = New System.Windows.Forms.RadioButton()
        Me.rdoKS2 = New System.Windows.Forms.RadioButton()
        Me.rdoKS3 = New System.Windows.Forms.RadioButton()
        Me.rdoKS4 = New System.Windows.Forms.RadioButton()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.txtSchoolYear = New System.Windows.Forms.NumericUpDown()
        Me.rdoSchoolYearEqual = New System.Windows.Forms.RadioButton()
        Me.rdoSchoolYearYounger = New System.Windows.Forms.RadioButton()
        Me.rdoSchoolYearOlder = New System.Windows.Forms.RadioButton()
        Me.rdoSchoolYearAdults = New System.Windows.Forms.RadioButton()
        Me.rdoSchoolYearAny = New System.Windows.Forms.RadioButton()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cbxReceivesTuitionAtSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoReceivesTuitionAtSchool = New System.Windows.Forms.RadioButton()
        Me.PDRSchoolLesson = New TortenixDateRange()
        Me.cbxSchoolActivityType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoSchoolActivityType = New System.Windows.Forms.RadioButton()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.cbxLessonSubject = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxLessonActivity = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoLessonSubject = New System.Windows.Forms.RadioButton()
        Me.rdoLessonNotAttend = New System.Windows.Forms.RadioButton()
        Me.rdoLessonAny = New System.Windows.Forms.RadioButton()
        Me.rdoLessonActivity = New System.Windows.Forms.RadioButton()
        Me.rdoLessonNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PDRCentreLessons = New TortenixDateRange()
        Me.cbxCentreActivityType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoCentreActivityType = New System.Windows.Forms.RadioButton()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.cbxCentreActivity = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCentreSubject = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCentre = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoCentreSubject = New System.Windows.Forms.RadioButton()
        Me.rdoCentreActivity = New System.Windows.Forms.RadioButton()
        Me.rdoCentreNotAttend = New System.Windows.Forms.RadioButton()
        Me.rdoCentreAny = New System.Windows.Forms.RadioButton()
        Me.rdoCentreSpecific = New System.Windows.Forms.RadioButton()
        Me.rdoCentreNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PDRGroupMembership = New TortenixDateRange()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.pnlGroup = New System.Windows.Forms.Panel()
        Me.lvSelectedGroups = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lvAvailableGroups = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.btnActivityRemoveAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityAddAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityAdd = New Infragistics.Win.Misc.UltraButton()
        Me.rdoGroupNotAttend = New System.Windows.Forms.RadioButton()
        Me.rdoGroupAny = New System.Windows.Forms.RadioButton()
        Me.rdoGroupSpecific = New System.Windows.Forms.RadioButton()
        Me.rdoGroupNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl15 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pdrSubscriptionMembership = New TortenixDateRange()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.pnlSubscription = New System.Windows.Forms.Panel()
        Me.lvSelectedSubscriptions = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lvAvailableSubscriptions = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.btnSubscriptionRemoveAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnSubscriptionRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnSubscriptionAddAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnSubscriptionAdd = New Infragistics.Win.Misc.UltraButton()
        Me.rdoSubscriptionNotAttend = New System.Windows.Forms.RadioButton()
        Me.rdoSubscriptionAny = New System.Windows.Forms.RadioButton()
        Me.rdoSubscriptionSpecific = New System.Windows.Forms.RadioButton()
        Me.rdoSubscriptionNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraLabel21 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl14 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pdrEvents = New TortenixDateRange()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.pnlEvent = New System.Windows.Forms.Panel()
        Me.lvSelectedEvents = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lvAvailableEvents = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.btnEventRemoveAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnEventRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnEventAddAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnEventAdd = New Infragistics.Win.Misc.UltraButton()
        Me.rdoEventNotAttend = New System.Windows.Forms.RadioButton()
        Me.rdoEventAny = New System.Windows.Forms.RadioButton()
        Me.rdoEventSpecific = New System.Windows.Forms.RadioButton()
        Me.rdoEventNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraLabel20 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PDRHire = New TortenixDateRange()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.cbxResourceGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoResourceNoHire = New System.Windows.Forms.RadioButton()
        Me.rdoResourceAny = New System.Windows.Forms.RadioButton()
        Me.rdoResourceSpecific = New System.Windows.Forms.RadioButton()
        Me.rdoResourceNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl13 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PDRTeacher = New TortenixDateRange()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoTeacherSpecific = New System.Windows.Forms.RadioButton()
        Me.rdoTeacherNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.rdoAttendsACourse = New System.Windows.Forms.RadioButton()
        Me.rdoCourseNotRelevant = New System.Windows.Forms.RadioButton()
        Me.PDRCourse = New TortenixDateRange()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkActivityPlan = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkModule = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCourse = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxActivityPlan = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxModule = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCourse = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.rdoKSAny = New System.Windows.Forms.RadioButton()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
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
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.chkIncludeUserFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxIncludeInResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxIncludeInResults.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsRecordSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxStarterLeaver, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxStarterLeaver.SuspendLayout()
        CType(Me.optStarterLeaver, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRecordperActivity.SuspendLayout()
        CType(Me.optRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSchool.SuspendLayout()
        CType(Me.cbxSchoolType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl6.SuspendLayout()
        CType(Me.gbxYear, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxYear.SuspendLayout()
        CType(Me.cbxAcademicYears, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSchoolYear, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl9.SuspendLayout()
        CType(Me.cbxReceivesTuitionAtSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchoolActivityType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLessonSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLessonActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl10.SuspendLayout()
        CType(Me.cbxCentreActivityType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCentreActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCentreSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl11.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGroup.SuspendLayout()
        CType(Me.lvSelectedGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvAvailableGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl15.SuspendLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSubscription.SuspendLayout()
        CType(Me.lvSelectedSubscriptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvAvailableSubscriptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl14.SuspendLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlEvent.SuspendLayout()
        CType(Me.lvSelectedEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvAvailableEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl12.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl13.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl8.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActivityPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkModule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCourse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxModule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCourse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmReportWizard_Fill_Panel.SuspendLayout()
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcWizard.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.dgSQL)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoMailMerge)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExcel)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoReport)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoProduceLabels)
        Me.UltraTabPageControl1.Controls.Add(Me.PictureBox10)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoSendSMS)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoEmail)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoWrite)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExtractSQL)
        Me.UltraTabPageControl1.Controls.Add(Me.lblStart)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(937, 459)
        '
        'dgSQL
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgSQL.DisplayLayout.Appearance = Appearance1
        Me.dgSQL.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgSQL.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSQL.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.dgSQL.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSQL.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.dgSQL.DisplayLayout.MaxColScrollRegions = 1
        Me.dgSQL.DisplayLayout.MaxRowScrollRegions = 1
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSQL.DisplayLayout.Override.ActiveCellAppearance = Appearance41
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
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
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
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgSQL.DisplayLayout.Override.TemplateAddRowAppearance = Appearance14
        Me.dgSQL.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgSQL.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgSQL.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgSQL.Location = New System.Drawing.Point(548, 211)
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
        Me.rdoMailMerge.Location = New System.Drawing.Point(90, 171)
        Me.rdoMailMerge.Name = "rdoMailMerge"
        Me.rdoMailMerge.Size = New System.Drawing.Size(159, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoMailMerge, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoMailMerge.TabIndex = 27
        Me.rdoMailMerge.Text = "Mail Merge Pupils or Parents"
        UltraToolTipInfo1.ToolTipText = "Tick to mail merge to pupils"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoMailMerge, UltraToolTipInfo1)
        Me.rdoMailMerge.UseVisualStyleBackColor = False
        '
        'rdoExcel
        '
        Me.rdoExcel.AutoSize = True
        Me.rdoExcel.BackColor = System.Drawing.Color.Transparent
        Me.rdoExcel.Location = New System.Drawing.Point(90, 371)
        Me.rdoExcel.Name = "rdoExcel"
        Me.rdoExcel.Size = New System.Drawing.Size(170, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoExcel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExcel.TabIndex = 26
        Me.rdoExcel.Text = "Extract data and send to Excel"
        UltraToolTipInfo4.ToolTipText = "Tick to send extracted data to Excel"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExcel, UltraToolTipInfo4)
        Me.rdoExcel.UseVisualStyleBackColor = False
        '
        'rdoReport
        '
        Me.rdoReport.AutoSize = True
        Me.rdoReport.BackColor = System.Drawing.Color.Transparent
        Me.rdoReport.Location = New System.Drawing.Point(90, 331)
        Me.rdoReport.Name = "rdoReport"
        Me.rdoReport.Size = New System.Drawing.Size(201, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoReport, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoReport.TabIndex = 23
        Me.rdoReport.Text = "Produce a report based on Pupil data"
        UltraToolTipInfo2.ToolTipText = "Tick to produce a report based on Pupil Data"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoReport, UltraToolTipInfo2)
        Me.rdoReport.UseVisualStyleBackColor = False
        '
        'rdoProduceLabels
        '
        Me.rdoProduceLabels.AutoSize = True
        Me.rdoProduceLabels.BackColor = System.Drawing.Color.Transparent
        Me.rdoProduceLabels.Location = New System.Drawing.Point(90, 291)
        Me.rdoProduceLabels.Name = "rdoProduceLabels"
        Me.rdoProduceLabels.Size = New System.Drawing.Size(196, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoProduceLabels, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoProduceLabels.TabIndex = 22
        Me.rdoProduceLabels.Text = "Produce Labels for Pupils or Parents"
        UltraToolTipInfo3.ToolTipText = "Tick to produce Labels for Pupils or Parents"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoProduceLabels, UltraToolTipInfo3)
        Me.rdoProduceLabels.UseVisualStyleBackColor = False
        '
        'PictureBox10
        '
        Me.PictureBox10.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox10, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox10.TabIndex = 21
        Me.PictureBox10.TabStop = False
        '
        'rdoSendSMS
        '
        Me.rdoSendSMS.AutoSize = True
        Me.rdoSendSMS.BackColor = System.Drawing.Color.Transparent
        Me.rdoSendSMS.Location = New System.Drawing.Point(90, 251)
        Me.rdoSendSMS.Name = "rdoSendSMS"
        Me.rdoSendSMS.Size = New System.Drawing.Size(170, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSendSMS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSendSMS.TabIndex = 17
        Me.rdoSendSMS.Text = "Send SMS to Pupils or Parents"
        UltraToolTipInfo5.ToolTipText = "Tick to send SMS to Pupils or Parents"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSendSMS, UltraToolTipInfo5)
        Me.rdoSendSMS.UseVisualStyleBackColor = False
        '
        'rdoEmail
        '
        Me.rdoEmail.AutoSize = True
        Me.rdoEmail.BackColor = System.Drawing.Color.Transparent
        Me.rdoEmail.Location = New System.Drawing.Point(90, 211)
        Me.rdoEmail.Name = "rdoEmail"
        Me.rdoEmail.Size = New System.Drawing.Size(132, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoEmail, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEmail.TabIndex = 16
        Me.rdoEmail.Text = "Email Pupils or Parents"
        UltraToolTipInfo6.ToolTipText = "Tick to email Pupils or Parents"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoEmail, UltraToolTipInfo6)
        Me.rdoEmail.UseVisualStyleBackColor = False
        '
        'rdoWrite
        '
        Me.rdoWrite.AutoSize = True
        Me.rdoWrite.BackColor = System.Drawing.Color.Transparent
        Me.rdoWrite.Location = New System.Drawing.Point(90, 131)
        Me.rdoWrite.Name = "rdoWrite"
        Me.rdoWrite.Size = New System.Drawing.Size(144, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoWrite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoWrite.TabIndex = 15
        Me.rdoWrite.Text = "Write to Pupils or Parents"
        UltraToolTipInfo7.ToolTipText = "Tick to write to Pupils"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoWrite, UltraToolTipInfo7)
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
        UltraToolTipInfo9.ToolTipText = "Tick to send the data to Insight"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExtractSQL, UltraToolTipInfo9)
        Me.rdoExtractSQL.UseVisualStyleBackColor = False
        '
        'lblStart
        '
        Me.lblStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStart.Location = New System.Drawing.Point(64, 25)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(551, 44)
        Me.lblStart.TabIndex = 5
        Me.lblStart.Text = "This wizard will guide you through the options available when extracting pupil in" &
    "formation from the database"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.chkIncludeUserFields)
        Me.UltraTabPageControl2.Controls.Add(Me.chkIncludeNotes)
        Me.UltraTabPageControl2.Controls.Add(Me.gbxIncludeInResults)
        Me.UltraTabPageControl2.Controls.Add(Me.gbxStarterLeaver)
        Me.UltraTabPageControl2.Controls.Add(Me.PDRPerPupilActivity)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel8)
        Me.UltraTabPageControl2.Controls.Add(Me.pnlRecordperActivity)
        Me.UltraTabPageControl2.Controls.Add(Me.pnlSchool)
        Me.UltraTabPageControl2.Controls.Add(Me.PictureBox1)
        Me.UltraTabPageControl2.Controls.Add(Me.rdoRecordperActivity)
        Me.UltraTabPageControl2.Controls.Add(Me.rdoRecordperPupil)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel22)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(1, 22)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(937, 459)
        '
        'chkIncludeUserFields
        '
        Appearance11.TextHAlignAsString = "Left"
        Me.chkIncludeUserFields.Appearance = Appearance11
        Me.chkIncludeUserFields.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeUserFields.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeUserFields.Location = New System.Drawing.Point(507, 382)
        Me.chkIncludeUserFields.Name = "chkIncludeUserFields"
        Me.chkIncludeUserFields.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludeUserFields.TabIndex = 70
        Me.chkIncludeUserFields.Text = "Include User Fields"
        '
        'chkIncludeNotes
        '
        Appearance12.TextHAlignAsString = "Left"
        Me.chkIncludeNotes.Appearance = Appearance12
        Me.chkIncludeNotes.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeNotes.Location = New System.Drawing.Point(507, 354)
        Me.chkIncludeNotes.Name = "chkIncludeNotes"
        Me.chkIncludeNotes.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludeNotes.TabIndex = 69
        Me.chkIncludeNotes.Text = "Include Notes"
        '
        'gbxIncludeInResults
        '
        Me.gbxIncludeInResults.Controls.Add(Me.SplitContainer1)
        Me.gbxIncludeInResults.Location = New System.Drawing.Point(695, 21)
        Me.gbxIncludeInResults.Name = "gbxIncludeInResults"
        Me.gbxIncludeInResults.Size = New System.Drawing.Size(227, 426)
        Me.gbxIncludeInResults.TabIndex = 61
        Me.gbxIncludeInResults.Text = "Include in Results"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel1.Controls.Add(Me.rdoIncludeSpecified)
        Me.SplitContainer1.Panel1.Controls.Add(Me.rdoIncludeAll)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgInclude)
        Me.SplitContainer1.Size = New System.Drawing.Size(221, 407)
        Me.SplitContainer1.SplitterDistance = 55
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.TabIndex = 61
        '
        'rdoIncludeSpecified
        '
        Me.rdoIncludeSpecified.AutoSize = True
        Me.rdoIncludeSpecified.BackColor = System.Drawing.Color.Transparent
        Me.rdoIncludeSpecified.Location = New System.Drawing.Point(17, 31)
        Me.rdoIncludeSpecified.Name = "rdoIncludeSpecified"
        Me.rdoIncludeSpecified.Size = New System.Drawing.Size(116, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoIncludeSpecified, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoIncludeSpecified.TabIndex = 1
        Me.rdoIncludeSpecified.Text = "Include Specified..."
        Me.rdoIncludeSpecified.UseVisualStyleBackColor = False
        '
        'rdoIncludeAll
        '
        Me.rdoIncludeAll.AutoSize = True
        Me.rdoIncludeAll.Checked = True
        Me.rdoIncludeAll.Location = New System.Drawing.Point(17, 8)
        Me.rdoIncludeAll.Name = "rdoIncludeAll"
        Me.rdoIncludeAll.Size = New System.Drawing.Size(74, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoIncludeAll, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoIncludeAll.TabIndex = 0
        Me.rdoIncludeAll.TabStop = True
        Me.rdoIncludeAll.Text = "Include All"
        Me.rdoIncludeAll.UseVisualStyleBackColor = True
        '
        'dgInclude
        '
        Me.dgInclude.DataSource = Me.bsRecordSelect
        Me.dgInclude.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        RecordId.Header.VisiblePosition = 2
        RecordId.Hidden = True
        RecordDsc.Header.VisiblePosition = 1
        Selected.Header.VisiblePosition = 0
        RecordSelect.Columns.AddRange(New Object() {RecordId, RecordDsc, Selected})
        Me.dgInclude.DisplayLayout.BandsSerializer.Add(RecordSelect)
        Me.dgInclude.DisplayLayout.MaxBandDepth = 1
        Me.dgInclude.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgInclude.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgInclude.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgInclude.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgInclude.Location = New System.Drawing.Point(0, 0)
        Me.dgInclude.Name = "dgInclude"
        Me.dgInclude.Size = New System.Drawing.Size(221, 348)
        Me.dgInclude.TabIndex = 0
        '
        'bsRecordSelect
        '
        Me.bsRecordSelect.DataSource = GetType(Dashboard.frmExtractPupil.RecordSelect)
        '
        'gbxStarterLeaver
        '
        Me.gbxStarterLeaver.Controls.Add(Me.optStarterLeaver)
        Me.gbxStarterLeaver.Location = New System.Drawing.Point(338, 3)
        Me.gbxStarterLeaver.Name = "gbxStarterLeaver"
        Me.gbxStarterLeaver.Size = New System.Drawing.Size(200, 110)
        Me.gbxStarterLeaver.TabIndex = 60
        Me.gbxStarterLeaver.Text = "Starters / Leavers"
        '
        'optStarterLeaver
        '
        Me.optStarterLeaver.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optStarterLeaver.CheckedIndex = 0
        ValueListItem1.DataValue = "N"
        ValueListItem1.DisplayText = "Not Relevant"
        ValueListItem2.DataValue = "S"
        ValueListItem2.DisplayText = "New Starters Only"
        ValueListItem3.DataValue = "L"
        ValueListItem3.DisplayText = "Leavers Only"
        Me.optStarterLeaver.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optStarterLeaver.ItemSpacingHorizontal = 6
        Me.optStarterLeaver.ItemSpacingVertical = 6
        Me.optStarterLeaver.Location = New System.Drawing.Point(18, 29)
        Me.optStarterLeaver.Name = "optStarterLeaver"
        Me.optStarterLeaver.Size = New System.Drawing.Size(153, 68)
        Me.optStarterLeaver.TabIndex = 59
        Me.optStarterLeaver.Text = "Not Relevant"
        UltraToolTipInfo10.ToolTipText = "Tick the relevant information regarding Starters and Leavers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optStarterLeaver, UltraToolTipInfo10)
        '
        'PDRPerPupilActivity
        '
        Me.PDRPerPupilActivity.BackColor = System.Drawing.Color.Transparent
        Me.PDRPerPupilActivity.CalendarDateRangeDescription = "Select pupils in lessons during a specified Period"
        Me.PDRPerPupilActivity.DateRangeDescription = "Select pupils in lessons during a specified Date Range"
        Me.PDRPerPupilActivity.Location = New System.Drawing.Point(309, 137)
        Me.PDRPerPupilActivity.Name = "PDRPerPupilActivity"
        Me.PDRPerPupilActivity.ProvisionPeriodType = "T"
        Me.PDRPerPupilActivity.Size = New System.Drawing.Size(384, 174)
        Me.PDRPerPupilActivity.SpecificDateDescription = "Select pupils  in lessons on a Specific Date"
        Me.PDRPerPupilActivity.TabIndex = 58
        Me.PDRPerPupilActivity.Title = "Pupils Date Range"
        UltraToolTipInfo8.ToolTipText = "Select the relevant date range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.PDRPerPupilActivity, UltraToolTipInfo8)
        Me.PDRPerPupilActivity.Visible = False
        Me.PDRPerPupilActivity.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.PDRPerPupilActivity.WeekStartVisible = False
        '
        'UltraLabel8
        '
        Me.UltraLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel8.Location = New System.Drawing.Point(63, 336)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(393, 26)
        Me.UltraLabel8.TabIndex = 56
        Me.UltraLabel8.Text = "Select Pupils Who"
        '
        'pnlRecordperActivity
        '
        Me.pnlRecordperActivity.BackColor = System.Drawing.Color.Transparent
        Me.pnlRecordperActivity.Controls.Add(Me.optRecords)
        Me.pnlRecordperActivity.Controls.Add(Me.UltraLabel7)
        Me.pnlRecordperActivity.Location = New System.Drawing.Point(63, 115)
        Me.pnlRecordperActivity.Name = "pnlRecordperActivity"
        Me.pnlRecordperActivity.Size = New System.Drawing.Size(240, 215)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlRecordperActivity, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlRecordperActivity.TabIndex = 55
        Me.pnlRecordperActivity.Visible = False
        '
        'optRecords
        '
        Me.optRecords.BackColor = System.Drawing.Color.Transparent
        Me.optRecords.BackColorInternal = System.Drawing.Color.Transparent
        Me.optRecords.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optRecords.CheckedIndex = 0
        ValueListItem4.DataValue = "S"c
        ValueListItem4.DisplayText = "School Lessons"
        ValueListItem5.DataValue = "C"c
        ValueListItem5.DisplayText = "Centre Lessons"
        ValueListItem6.DataValue = "A"c
        ValueListItem6.DisplayText = "School & Centre Lessons"
        ValueListItem7.DataValue = "G"c
        ValueListItem7.DisplayText = "Group Membership"
        ValueListItem10.DataValue = "B"c
        ValueListItem10.DisplayText = "Subscriptions"
        ValueListItem8.DataValue = "I"c
        ValueListItem8.DisplayText = "Instrument Hire"
        ValueListItem9.DataValue = "W"
        ValueListItem9.DisplayText = "Waiting Lists"
        ValueListItem11.DataValue = "E"
        ValueListItem11.DisplayText = "Events"
        Me.optRecords.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem10, ValueListItem8, ValueListItem9, ValueListItem11})
        Me.optRecords.ItemSpacingVertical = 6
        Me.optRecords.Location = New System.Drawing.Point(5, 25)
        Me.optRecords.Name = "optRecords"
        Me.optRecords.Size = New System.Drawing.Size(222, 187)
        Me.optRecords.TabIndex = 57
        Me.optRecords.Text = "School Lessons"
        UltraToolTipInfo11.ToolTipText = "Tick the relevant information to include in report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optRecords, UltraToolTipInfo11)
        '
        'UltraLabel7
        '
        Me.UltraLabel7.Location = New System.Drawing.Point(4, 4)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(142, 15)
        Me.UltraLabel7.TabIndex = 0
        Me.UltraLabel7.Text = "Include a record for:"
        '
        'pnlSchool
        '
        Me.pnlSchool.BackColor = System.Drawing.Color.Transparent
        Me.pnlSchool.Controls.Add(Me.cbxSchoolType)
        Me.pnlSchool.Controls.Add(Me.cbxSchool)
        Me.pnlSchool.Controls.Add(Me.rdoPupilAttendSchoolType)
        Me.pnlSchool.Controls.Add(Me.rdoPupilAttendSchool)
        Me.pnlSchool.Controls.Add(Me.rdoPupilAll)
        Me.pnlSchool.Location = New System.Drawing.Point(67, 368)
        Me.pnlSchool.Name = "pnlSchool"
        Me.pnlSchool.Size = New System.Drawing.Size(414, 79)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlSchool, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlSchool.TabIndex = 54
        '
        'cbxSchoolType
        '
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSchoolType.DisplayLayout.Appearance = Appearance16
        Me.cbxSchoolType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSchoolType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False
        Appearance17.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolType.DisplayLayout.GroupByBox.Appearance = Appearance17
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance18
        Me.cbxSchoolType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance19.BackColor2 = System.Drawing.SystemColors.Control
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance19.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolType.DisplayLayout.GroupByBox.PromptAppearance = Appearance19
        Me.cbxSchoolType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSchoolType.DisplayLayout.MaxRowScrollRegions = 1
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
    End Sub

End Class
