Partial Public Class frmTeacher
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter an alternative number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Line Manager", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Line Manager", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Web Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Web Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Delete this teacher's photo.", Infragistics.Win.ToolTipImage.Default, "Delete Photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Choose a photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Add a photo of this teacher.", Infragistics.Win.ToolTipImage.Default, "Photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the teacher's job title.", Infragistics.Win.ToolTipImage.Default, "Job Title", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the teacher's job title.", Infragistics.Win.ToolTipImage.Default, "Job Title", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Teacher's Known As Name", Infragistics.Win.ToolTipImage.Default, "Known As", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Faculty", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Department", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Area", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Email Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Mobile Telephone Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Home Telephone Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Known As", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter this teacher's address. ", Infragistics.Win.ToolTipImage.Default, "Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Faculty", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Department", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cbxPayScale = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxActivity = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxFromAssessment = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxToAssessment = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.TabDetails = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtLandLine2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblOtherTelNo = New Infragistics.Win.Misc.UltraLabel
        Me.chkLineManager = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cbxLineManager = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtWebSiteUrl = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblWebSite = New Infragistics.Win.Misc.UltraLabel
        Me.btnDeletePhoto = New Infragistics.Win.Misc.UltraButton
        Me.btnPhoto = New Infragistics.Win.Misc.UltraButton
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.pbxPhoto = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.txtTeacherAddress = New Tortenix.Dashboard.TortenixAddress
        Me.txtJobTitle = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblJobTitle = New Infragistics.Win.Misc.UltraLabel
        Me.txtKnownAs = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cbxFaculty = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxGeographicalArea = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtEMailAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMobileTelNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtLandLine1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblKnownAs = New Infragistics.Win.Misc.UltraLabel
        Me.lblAddress = New Infragistics.Win.Misc.UltraLabel
        Me.lblFaculty = New Infragistics.Win.Misc.UltraLabel
        Me.lblBusinessDepartment = New Infragistics.Win.Misc.UltraLabel
        Me.lblGeographicalArea = New Infragistics.Win.Misc.UltraLabel
        Me.lblEMailAddress = New Infragistics.Win.Misc.UltraLabel
        Me.lblMobileTelNo = New Infragistics.Win.Misc.UltraLabel
        Me.lblHomeTelNo = New Infragistics.Win.Misc.UltraLabel
        Me.rdoFemale = New System.Windows.Forms.RadioButton
        Me.rdoMale = New System.Windows.Forms.RadioButton
        Me.tabSchedule = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixSchedule1 = New Tortenix.Dashboard.TortenixSchedule
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixEvents1 = New Tortenix.Dashboard.TortenixEvents
        Me.TabPayDetails = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.meSortCode = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.txtBankAccountName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtBankAccountNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblBankAccountName = New Infragistics.Win.Misc.UltraLabel
        Me.lblBankAccountSortCode = New Infragistics.Win.Misc.UltraLabel
        Me.lblBankAccountNo = New Infragistics.Win.Misc.UltraLabel
        Me.txtPoliceCheckRef = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblDateStarted = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.gbxEmploymentStatus = New Infragistics.Win.Misc.UltraGroupBox
        Me.optEmploymentStatus = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.pnlContractFTE = New System.Windows.Forms.Panel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.dtpFTEDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.cbxContract = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.dgFTE = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.bsFTE = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnNewFTE = New System.Windows.Forms.Button
        Me.dtpDOB = New Tortenix.Dashboard.TortenixDatePicker
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel
        Me.dtpPoliceCheckSubmitted = New Tortenix.Dashboard.TortenixDatePicker
        Me.chkQualifiedTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.dtpPoliceCheck = New Tortenix.Dashboard.TortenixDatePicker
        Me.txtPayReference = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.dtpDateStarted = New Tortenix.Dashboard.TortenixDatePicker
        Me.lblMinimumHours = New Infragistics.Win.Misc.UltraLabel
        Me.dtpDateFinished = New Tortenix.Dashboard.TortenixDatePicker
        Me.txtTravelBase = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblMaximumHours = New Infragistics.Win.Misc.UltraLabel
        Me.txtDfEENo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtNINumber = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblNINumber = New Infragistics.Win.Misc.UltraLabel
        Me.txtMinimumHours = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblDfEENo = New Infragistics.Win.Misc.UltraLabel
        Me.txtMaximumHours = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTravelBase = New Infragistics.Win.Misc.UltraLabel
        Me.lblPoliceCheckSubmit = New Infragistics.Win.Misc.UltraLabel
        Me.gbxPaycode = New Infragistics.Win.Misc.UltraGroupBox
        Me.lblTravelCode = New Infragistics.Win.Misc.UltraLabel
        Me.txtExpenseCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtSickPayCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtBackPayCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtPayCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblSickPayCode = New Infragistics.Win.Misc.UltraLabel
        Me.lblBackPayCode = New Infragistics.Win.Misc.UltraLabel
        Me.lblPayCode = New Infragistics.Win.Misc.UltraLabel
        Me.lblDOB = New Infragistics.Win.Misc.UltraLabel
        Me.lblPayReference = New Infragistics.Win.Misc.UltraLabel
        Me.lblDateFinished = New Infragistics.Win.Misc.UltraLabel
        Me.tabPayScales = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.dgPayScales = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.bsTeacherPayScale = New System.Windows.Forms.BindingSource(Me.components)
        Me._tabPayScales_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.PayScales = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me._tabPayScales_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._tabPayScales_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._tabPayScales_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.QualificationsTab = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.QualificationsTab_Fill_Panel = New System.Windows.Forms.Panel
        Me.dgQualification = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.bsTeacherQualification = New System.Windows.Forms.BindingSource(Me.components)
        Me._QualificationsTab_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.Qualifications = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._QualificationsTab_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._QualificationsTab_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._QualificationsTab_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.TabNotes = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixRichTextEditor1 = New Tortenix.CoreV4.TortenixRichTextEditor
        Me.TabCorrespondence = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabActivities = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl6_Fill_Panel = New System.Windows.Forms.Panel
        Me.dgActivities = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.bsTeacherActivities = New System.Windows.Forms.BindingSource(Me.components)
        Me._tabActivities_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.Activity = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._tabActivities_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._tabActivities_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._tabActivities_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixUserPublishProfile1 = New Tortenix.Dashboard.TortenixContactPublishProfile
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixUserAccess = New Tortenix.Dashboard.TortenixUserAccess
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixContactListMembership1 = New Tortenix.Dashboard.TortenixContactListMembership
        Me.TabTimesheets = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TabTimesheets_Fill_Panel = New System.Windows.Forms.Panel
        Me._TabTimesheets_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.Timesheets = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TabTimesheets_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._TabTimesheets_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.tabTeacherPayments = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.htmlBio = New Tortenix.CoreV4.TortenixHTML
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixResourceHireLoan1 = New Tortenix.Dashboard.TortenixResourceHireLoan
        Me.tabPayments = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixTeacherPayment1 = New Tortenix.Dashboard.TortenixTeacherPayment
        Me.TabOtherInfo = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabControl = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.cmMain = New System.Windows.Forms.ContextMenu
        Me.mnuDeleteActivity = New System.Windows.Forms.MenuItem
        Me.mnuUpActivity = New System.Windows.Forms.MenuItem
        Me.mnuDownActivity = New System.Windows.Forms.MenuItem
        Me.lblTeacher = New Infragistics.Win.Misc.UltraLabel
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtTeacherName = New Tortenix.CoreV4.TortenixName
        Me.dtpPayScaleEffectiveDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPayScale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFromAssessment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxToAssessment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabDetails.SuspendLayout()
        CType(Me.txtLandLine2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLineManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLineManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWebSiteUrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJobTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKnownAs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFaculty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxGeographicalArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEMailAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobileTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLandLine1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSchedule.SuspendLayout()
        Me.UltraTabPageControl9.SuspendLayout()
        Me.TabPayDetails.SuspendLayout()
        CType(Me.txtBankAccountName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankAccountNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPoliceCheckRef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxEmploymentStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxEmploymentStatus.SuspendLayout()
        CType(Me.optEmploymentStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContractFTE.SuspendLayout()
        CType(Me.dtpFTEDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxContract, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgFTE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsFTE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQualifiedTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayReference, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTravelBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDfEENo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNINumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinimumHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaximumHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxPaycode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPaycode.SuspendLayout()
        CType(Me.txtExpenseCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSickPayCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBackPayCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPayScales.SuspendLayout()
        CType(Me.dgPayScales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTeacherPayScale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PayScales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.QualificationsTab.SuspendLayout()
        Me.QualificationsTab_Fill_Panel.SuspendLayout()
        CType(Me.dgQualification, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTeacherQualification, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Qualifications, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabNotes.SuspendLayout()
        Me.tabActivities.SuspendLayout()
        Me.UltraTabPageControl6_Fill_Panel.SuspendLayout()
        CType(Me.dgActivities, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTeacherActivities, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Activity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.UltraTabPageControl6.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.TabTimesheets.SuspendLayout()
        CType(Me.Timesheets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl8.SuspendLayout()
        Me.UltraTabPageControl10.SuspendLayout()
        Me.tabPayments.SuspendLayout()
        CType(Me.tabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabControl.SuspendLayout()
        CType(Me.dtpPayScaleEffectiveDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpPayScaleEffectiveDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.tabControl)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtTeacherName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(951, 510)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxPayScale
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxPayScale.DisplayLayout.Appearance = Appearance3
        Me.cbxPayScale.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxPayScale.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxPayScale.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxPayScale.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance1
        Me.cbxPayScale.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxPayScale.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxPayScale.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxPayScale.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxPayScale.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxPayScale.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxPayScale.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxPayScale.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxPayScale.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxPayScale.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxPayScale.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxPayScale.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxPayScale.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance12.TextHAlignAsString = "Left"
        Me.cbxPayScale.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.cbxPayScale.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxPayScale.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Me.cbxPayScale.DisplayLayout.Override.RowAppearance = Appearance10
        Me.cbxPayScale.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxPayScale.DisplayLayout.Override.TemplateAddRowAppearance = Appearance11
        Me.cbxPayScale.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxPayScale.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxPayScale.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxPayScale.Location = New System.Drawing.Point(323, 102)
        Me.cbxPayScale.Name = "cbxPayScale"
        Me.cbxPayScale.Size = New System.Drawing.Size(100, 22)
        Me.cbxPayScale.TabIndex = 40
        Me.cbxPayScale.Visible = False
        '
        'cbxActivity
        '
        Me.cbxActivity.LimitToList = True
        Me.cbxActivity.Location = New System.Drawing.Point(204, 75)
        Me.cbxActivity.Name = "cbxActivity"
        Me.cbxActivity.Size = New System.Drawing.Size(212, 22)
        Me.cbxActivity.TabIndex = 43
        Me.cbxActivity.Visible = False
        '
        'cbxFromAssessment
        '
        Me.cbxFromAssessment.LimitToList = True
        Me.cbxFromAssessment.Location = New System.Drawing.Point(449, 105)
        Me.cbxFromAssessment.Name = "cbxFromAssessment"
        Me.cbxFromAssessment.Size = New System.Drawing.Size(202, 22)
        Me.cbxFromAssessment.TabIndex = 44
        Me.cbxFromAssessment.Visible = False
        '
        'cbxToAssessment
        '
        Me.cbxToAssessment.LimitToList = True
        Me.cbxToAssessment.Location = New System.Drawing.Point(449, 158)
        Me.cbxToAssessment.Name = "cbxToAssessment"
        Me.cbxToAssessment.Size = New System.Drawing.Size(202, 22)
        Me.cbxToAssessment.TabIndex = 45
        Me.cbxToAssessment.Visible = False
        '
        'TabDetails
        '
        Me.TabDetails.Controls.Add(Me.txtLandLine2)
        Me.TabDetails.Controls.Add(Me.lblOtherTelNo)
        Me.TabDetails.Controls.Add(Me.chkLineManager)
        Me.TabDetails.Controls.Add(Me.cbxLineManager)
        Me.TabDetails.Controls.Add(Me.txtWebSiteUrl)
        Me.TabDetails.Controls.Add(Me.lblWebSite)
        Me.TabDetails.Controls.Add(Me.btnDeletePhoto)
        Me.TabDetails.Controls.Add(Me.btnPhoto)
        Me.TabDetails.Controls.Add(Me.UltraLabel1)
        Me.TabDetails.Controls.Add(Me.pbxPhoto)
        Me.TabDetails.Controls.Add(Me.txtTeacherAddress)
        Me.TabDetails.Controls.Add(Me.txtJobTitle)
        Me.TabDetails.Controls.Add(Me.lblJobTitle)
        Me.TabDetails.Controls.Add(Me.txtKnownAs)
        Me.TabDetails.Controls.Add(Me.cbxFaculty)
        Me.TabDetails.Controls.Add(Me.cbxDepartment)
        Me.TabDetails.Controls.Add(Me.cbxGeographicalArea)
        Me.TabDetails.Controls.Add(Me.txtEMailAddress)
        Me.TabDetails.Controls.Add(Me.txtMobileTelNo)
        Me.TabDetails.Controls.Add(Me.txtLandLine1)
        Me.TabDetails.Controls.Add(Me.lblKnownAs)
        Me.TabDetails.Controls.Add(Me.lblAddress)
        Me.TabDetails.Controls.Add(Me.lblFaculty)
        Me.TabDetails.Controls.Add(Me.lblBusinessDepartment)
        Me.TabDetails.Controls.Add(Me.lblGeographicalArea)
        Me.TabDetails.Controls.Add(Me.lblEMailAddress)
        Me.TabDetails.Controls.Add(Me.lblMobileTelNo)
        Me.TabDetails.Controls.Add(Me.lblHomeTelNo)
        Me.TabDetails.Controls.Add(Me.rdoFemale)
        Me.TabDetails.Controls.Add(Me.rdoMale)
        Me.TabDetails.Location = New System.Drawing.Point(1, 23)
        Me.TabDetails.Name = "TabDetails"
        Me.TabDetails.Size = New System.Drawing.Size(947, 429)
        '
        'txtLandLine2
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtLandLine2, Tortenix.CoreV4.EnableType.EnableAll)
        Me.txtLandLine2.Location = New System.Drawing.Point(107, 215)
        Me.txtLandLine2.Name = "txtLandLine2"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtLandLine2, 2)
        Me.txtLandLine2.Size = New System.Drawing.Size(248, 21)
        Me.txtLandLine2.TabIndex = 97
        UltraToolTipInfo15.ToolTipText = "Enter an alternative number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLandLine2, UltraToolTipInfo15)
        '
        'lblOtherTelNo
        '
        Appearance13.TextHAlignAsString = "Right"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblOtherTelNo.Appearance = Appearance13
        Me.lblOtherTelNo.Location = New System.Drawing.Point(0, 215)
        Me.lblOtherTelNo.Name = "lblOtherTelNo"
        Me.lblOtherTelNo.Size = New System.Drawing.Size(100, 23)
        Me.lblOtherTelNo.TabIndex = 96
        Me.lblOtherTelNo.Text = "Another Tel No:"
        '
        'chkLineManager
        '
        Me.chkLineManager.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLineManager.Location = New System.Drawing.Point(372, 100)
        Me.chkLineManager.Name = "chkLineManager"
        Me.chkLineManager.Size = New System.Drawing.Size(99, 20)
        Me.chkLineManager.TabIndex = 85
        Me.chkLineManager.Text = "Line Manager"
        UltraToolTipInfo16.ToolTipTextFormatted = "Tick the box if this teacher <br/>has a line manager."
        UltraToolTipInfo16.ToolTipTitle = "Line Manager"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkLineManager, UltraToolTipInfo16)
        '
        'cbxLineManager
        '
        Me.cbxLineManager.LimitToList = True
        Me.cbxLineManager.Location = New System.Drawing.Point(477, 97)
        Me.cbxLineManager.Name = "cbxLineManager"
        Me.cbxLineManager.Size = New System.Drawing.Size(247, 22)
        Me.cbxLineManager.TabIndex = 0
        Me.cbxLineManager.TabStop = False
        UltraToolTipInfo17.ToolTipTextFormatted = "Select the teachers line manager"
        UltraToolTipInfo17.ToolTipTitle = "Line Manager"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxLineManager, UltraToolTipInfo17)
        Me.cbxLineManager.Visible = False
        '
        'txtWebSiteUrl
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtWebSiteUrl, Tortenix.CoreV4.EnableType.EnableAll)
        Me.txtWebSiteUrl.Location = New System.Drawing.Point(107, 296)
        Me.txtWebSiteUrl.MaxLength = 150
        Me.txtWebSiteUrl.Name = "txtWebSiteUrl"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtWebSiteUrl, 2)
        Me.txtWebSiteUrl.Size = New System.Drawing.Size(248, 21)
        Me.txtWebSiteUrl.TabIndex = 50
        UltraToolTipInfo20.ToolTipTextFormatted = "Enter this teacher's <br/>Web address."
        UltraToolTipInfo20.ToolTipTitle = "Web Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtWebSiteUrl, UltraToolTipInfo20)
        '
        'lblWebSite
        '
        Appearance17.BackColor = System.Drawing.Color.Transparent
        Appearance17.TextHAlignAsString = "Right"
        Me.lblWebSite.Appearance = Appearance17
        Me.lblWebSite.Location = New System.Drawing.Point(6, 300)
        Me.lblWebSite.Name = "lblWebSite"
        Me.lblWebSite.Size = New System.Drawing.Size(94, 18)
        Me.lblWebSite.TabIndex = 0
        Me.lblWebSite.Text = "Website Address:"
        UltraToolTipInfo21.ToolTipTextFormatted = "Enter this teacher's <br/>Web address."
        UltraToolTipInfo21.ToolTipTitle = "Web Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblWebSite, UltraToolTipInfo21)
        '
        'btnDeletePhoto
        '
        Appearance18.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance18.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnDeletePhoto.Appearance = Appearance18
        Me.btnDeletePhoto.Location = New System.Drawing.Point(613, 163)
        Me.btnDeletePhoto.Name = "btnDeletePhoto"
        Me.btnDeletePhoto.Size = New System.Drawing.Size(29, 23)
        Me.btnDeletePhoto.TabIndex = 95
        Me.btnDeletePhoto.TabStop = False
        UltraToolTipInfo14.ToolTipText = "Delete this teacher's photo."
        UltraToolTipInfo14.ToolTipTitle = "Delete Photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnDeletePhoto, UltraToolTipInfo14)
        '
        'btnPhoto
        '
        Me.btnPhoto.Location = New System.Drawing.Point(613, 133)
        Me.btnPhoto.Name = "btnPhoto"
        Me.btnPhoto.Size = New System.Drawing.Size(29, 23)
        Me.btnPhoto.TabIndex = 90
        Me.btnPhoto.TabStop = False
        Me.btnPhoto.Text = "...."
        UltraToolTipInfo5.ToolTipTextFormatted = "Click on this button and <br/>broswe to a stored <br/>photo of this teacher."
        UltraToolTipInfo5.ToolTipTitle = "Choose a photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnPhoto, UltraToolTipInfo5)
        '
        'UltraLabel1
        '
        Appearance19.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance19
        Me.UltraLabel1.Location = New System.Drawing.Point(372, 136)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(99, 23)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Photo:"
        UltraToolTipInfo3.ToolTipText = "Add a photo of this teacher."
        UltraToolTipInfo3.ToolTipTitle = "Photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo3)
        '
        'pbxPhoto
        '
        Me.pbxPhoto.BackColor = System.Drawing.Color.Transparent
        Me.pbxPhoto.BorderShadowColor = System.Drawing.Color.Empty
        Me.pbxPhoto.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.pbxPhoto.DrawBorderShadow = True
        Me.pbxPhoto.Location = New System.Drawing.Point(477, 133)
        Me.pbxPhoto.Name = "pbxPhoto"
        Me.pbxPhoto.Size = New System.Drawing.Size(129, 130)
        Me.pbxPhoto.TabIndex = 0
        '
        'txtTeacherAddress
        '
        Me.txtTeacherAddress.AddressLine1 = Nothing
        Me.txtTeacherAddress.AddressLine2 = Nothing
        Me.txtTeacherAddress.BackColor = System.Drawing.Color.Transparent
        Me.txtTeacherAddress.Country = "United Kingdom"
        Me.txtTeacherAddress.County = Nothing
        Me.txtTeacherAddress.Location = New System.Drawing.Point(107, 86)
        Me.txtTeacherAddress.Name = "txtTeacherAddress"
        Me.txtTeacherAddress.PostCode = Nothing
        Me.txtTeacherAddress.Size = New System.Drawing.Size(248, 96)
        Me.txtTeacherAddress.TabIndex = 30
        Me.txtTeacherAddress.Town = Nothing
        UltraToolTipInfo12.ToolTipTextFormatted = "Enter the teacher's address."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTeacherAddress, UltraToolTipInfo12)
        '
        'txtJobTitle
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtJobTitle, Tortenix.CoreV4.EnableType.EnableAll)
        Me.txtJobTitle.Location = New System.Drawing.Point(107, 59)
        Me.txtJobTitle.MaxLength = 60
        Me.txtJobTitle.Name = "txtJobTitle"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtJobTitle, 2)
        Me.txtJobTitle.Size = New System.Drawing.Size(248, 21)
        Me.txtJobTitle.TabIndex = 25
        UltraToolTipInfo1.ToolTipText = "Type the teacher's job title."
        UltraToolTipInfo1.ToolTipTitle = "Job Title"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtJobTitle, UltraToolTipInfo1)
        '
        'lblJobTitle
        '
        Appearance22.TextHAlignAsString = "Right"
        Me.lblJobTitle.Appearance = Appearance22
        Me.lblJobTitle.Location = New System.Drawing.Point(29, 63)
        Me.lblJobTitle.Name = "lblJobTitle"
        Me.lblJobTitle.Size = New System.Drawing.Size(71, 23)
        Me.lblJobTitle.TabIndex = 0
        Me.lblJobTitle.Text = "Job Title:"
        UltraToolTipInfo30.ToolTipText = "Type the teacher's job title."
        UltraToolTipInfo30.ToolTipTitle = "Job Title"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblJobTitle, UltraToolTipInfo30)
        '
        'txtKnownAs
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtKnownAs, Tortenix.CoreV4.EnableType.EnableAll)
        Me.txtKnownAs.Location = New System.Drawing.Point(107, 32)
        Me.txtKnownAs.MaxLength = 100
        Me.txtKnownAs.Name = "txtKnownAs"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtKnownAs, 2)
        Me.txtKnownAs.Size = New System.Drawing.Size(248, 21)
        Me.txtKnownAs.TabIndex = 20
        UltraToolTipInfo2.ToolTipText = "Enter Teacher's Known As Name"
        UltraToolTipInfo2.ToolTipTextFormatted = "Is this teacher's name abbreviated?&edsp;&edsp;<br/>Do they have a nickname that y" & _
            "ou'd <br/>use in correspondence with them?"
        UltraToolTipInfo2.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        UltraToolTipInfo2.ToolTipTitle = "Known As"
        Appearance23.AlphaLevel = CType(60, Short)
        Appearance23.BackColor = System.Drawing.Color.White
        Appearance23.BackColor2 = System.Drawing.Color.White
        Appearance23.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Appearance23.ForegroundAlpha = Infragistics.Win.Alpha.Opaque
        UltraToolTipInfo2.ToolTipTitleAppearance = Appearance23
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtKnownAs, UltraToolTipInfo2)
        '
        'cbxFaculty
        '
        Me.cbxFaculty.LimitToList = True
        Me.cbxFaculty.Location = New System.Drawing.Point(477, 69)
        Me.cbxFaculty.Name = "cbxFaculty"
        Me.cbxFaculty.Size = New System.Drawing.Size(247, 22)
        Me.cbxFaculty.TabIndex = 80
        UltraToolTipInfo24.ToolTipTextFormatted = "Select the faculty that <br/>this teacher belongs to."
        UltraToolTipInfo24.ToolTipTitle = "Faculty"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxFaculty, UltraToolTipInfo24)
        '
        'cbxDepartment
        '
        Me.cbxDepartment.LimitToList = True
        Me.cbxDepartment.Location = New System.Drawing.Point(477, 41)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(247, 22)
        Me.cbxDepartment.TabIndex = 75
        UltraToolTipInfo22.ToolTipTextFormatted = "Select the Department in <br/>which this teacher <br/>works (for reporting)."
        UltraToolTipInfo22.ToolTipTitle = "Department"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDepartment, UltraToolTipInfo22)
        '
        'cbxGeographicalArea
        '
        Me.cbxGeographicalArea.LimitToList = True
        Me.cbxGeographicalArea.Location = New System.Drawing.Point(477, 13)
        Me.cbxGeographicalArea.Name = "cbxGeographicalArea"
        Me.cbxGeographicalArea.Size = New System.Drawing.Size(247, 22)
        Me.cbxGeographicalArea.TabIndex = 70
        UltraToolTipInfo7.ToolTipTextFormatted = "Select the area in which <br/>this teacher works <br/>(for reporting)."
        UltraToolTipInfo7.ToolTipTitle = "Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxGeographicalArea, UltraToolTipInfo7)
        '
        'txtEMailAddress
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtEMailAddress, Tortenix.CoreV4.EnableType.EnableAll)
        Me.txtEMailAddress.Location = New System.Drawing.Point(107, 269)
        Me.txtEMailAddress.MaxLength = 150
        Me.txtEMailAddress.Name = "txtEMailAddress"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtEMailAddress, 2)
        Me.txtEMailAddress.Size = New System.Drawing.Size(248, 21)
        Me.txtEMailAddress.TabIndex = 45
        UltraToolTipInfo8.ToolTipTextFormatted = "Enter this teacher's <br/>email address."
        UltraToolTipInfo8.ToolTipTitle = "Email Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEMailAddress, UltraToolTipInfo8)
        '
        'txtMobileTelNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtMobileTelNo, Tortenix.CoreV4.EnableType.EnableAll)
        Me.txtMobileTelNo.Location = New System.Drawing.Point(107, 242)
        Me.txtMobileTelNo.MaxLength = 20
        Me.txtMobileTelNo.Name = "txtMobileTelNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtMobileTelNo, 2)
        Me.txtMobileTelNo.Size = New System.Drawing.Size(248, 21)
        Me.txtMobileTelNo.TabIndex = 40
        UltraToolTipInfo6.ToolTipTextFormatted = "Enter this teacher's mobile <br/>phone number to send <br/>text messages to them."
        UltraToolTipInfo6.ToolTipTitle = "Mobile Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMobileTelNo, UltraToolTipInfo6)
        '
        'txtLandLine1
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtLandLine1, Tortenix.CoreV4.EnableType.EnableAll)
        Me.txtLandLine1.Location = New System.Drawing.Point(107, 188)
        Me.txtLandLine1.MaxLength = 20
        Me.txtLandLine1.Name = "txtLandLine1"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtLandLine1, 2)
        Me.txtLandLine1.Size = New System.Drawing.Size(248, 21)
        Me.txtLandLine1.TabIndex = 35
        UltraToolTipInfo4.ToolTipTextFormatted = "Enter this teacher's <br/>home telephone number."
        UltraToolTipInfo4.ToolTipTitle = "Home Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLandLine1, UltraToolTipInfo4)
        '
        'lblKnownAs
        '
        Appearance14.TextHAlignAsString = "Right"
        Me.lblKnownAs.Appearance = Appearance14
        Me.lblKnownAs.Location = New System.Drawing.Point(29, 36)
        Me.lblKnownAs.Name = "lblKnownAs"
        Me.lblKnownAs.Size = New System.Drawing.Size(71, 23)
        Me.lblKnownAs.TabIndex = 0
        Me.lblKnownAs.Text = "Known As:"
        UltraToolTipInfo23.ToolTipTextFormatted = "Is this teacher's name abbreviated?&edsp;&edsp;<br/>Do they have a nickname that y" & _
            "ou'd <br/>use in correspondence with them?"
        UltraToolTipInfo23.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        UltraToolTipInfo23.ToolTipTitle = "Known As"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblKnownAs, UltraToolTipInfo23)
        '
        'lblAddress
        '
        Appearance15.TextHAlignAsString = "Right"
        Me.lblAddress.Appearance = Appearance15
        Me.lblAddress.Location = New System.Drawing.Point(29, 88)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(71, 23)
        Me.lblAddress.TabIndex = 0
        Me.lblAddress.Text = "Address:"
        UltraToolTipInfo9.ToolTipText = "Enter this teacher's address. "
        UltraToolTipInfo9.ToolTipTextFormatted = "Enter the teacher's address."
        UltraToolTipInfo9.ToolTipTitle = "Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblAddress, UltraToolTipInfo9)
        '
        'lblFaculty
        '
        Appearance16.TextHAlignAsString = "Right"
        Me.lblFaculty.Appearance = Appearance16
        Me.lblFaculty.Location = New System.Drawing.Point(371, 73)
        Me.lblFaculty.Name = "lblFaculty"
        Me.lblFaculty.Size = New System.Drawing.Size(99, 23)
        Me.lblFaculty.TabIndex = 0
        Me.lblFaculty.Text = "Faculty:"
        UltraToolTipInfo10.ToolTipTextFormatted = "Select the faculty that <br/>this teacher belongs to."
        UltraToolTipInfo10.ToolTipTitle = "Faculty"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblFaculty, UltraToolTipInfo10)
        '
        'lblBusinessDepartment
        '
        Appearance20.TextHAlignAsString = "Right"
        Me.lblBusinessDepartment.Appearance = Appearance20
        Me.lblBusinessDepartment.Location = New System.Drawing.Point(389, 45)
        Me.lblBusinessDepartment.Name = "lblBusinessDepartment"
        Me.lblBusinessDepartment.Size = New System.Drawing.Size(81, 23)
        Me.lblBusinessDepartment.TabIndex = 0
        Me.lblBusinessDepartment.Text = "Department:"
        UltraToolTipInfo11.ToolTipTextFormatted = "Select the Department in <br/>which this teacher <br/>works (for reporting)."
        UltraToolTipInfo11.ToolTipTitle = "Department"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblBusinessDepartment, UltraToolTipInfo11)
        '
        'lblGeographicalArea
        '
        Appearance21.TextHAlignAsString = "Right"
        Me.lblGeographicalArea.Appearance = Appearance21
        Me.lblGeographicalArea.Location = New System.Drawing.Point(402, 16)
        Me.lblGeographicalArea.Name = "lblGeographicalArea"
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub

End Class
