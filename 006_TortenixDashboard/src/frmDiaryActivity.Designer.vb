Partial Class frmDiaryActivity
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblDiaryUser", -1)
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ConflictingDiaryUserList")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EndDateTime")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeachingEndDateTime")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionNo")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionMakeUpNo")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlanDsc")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueRoomDsc")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TaskResultDsc")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiaryUserId")
        Dim UltraGridColumn111 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactId")
        Dim UltraGridColumn112 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiaryVenueId")
        Dim UltraGridColumn113 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherContractLineDetail")
        Dim UltraGridColumn114 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TaskResult")
        Dim UltraGridColumn115 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayAuthorizedBy")
        Dim UltraGridColumn116 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrgStartDateTime")
        Dim UltraGridColumn117 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDateTime")
        Dim UltraGridColumn118 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrgDuration")
        Dim UltraGridColumn119 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Duration")
        Dim UltraGridColumn120 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayAuthorizedDate")
        Dim UltraGridColumn121 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayClaimProcessed")
        Dim UltraGridColumn122 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BreakTime")
        Dim UltraGridColumn123 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TravelTime")
        Dim UltraGridColumn124 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TravelMileage")
        Dim UltraGridColumn125 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryVenue")
        Dim UltraGridColumn126 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTaskResult")
        Dim UltraGridColumn127 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacherContractLineDetail")
        Dim UltraGridColumn128 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn129 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn130 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartTime", 0)
        Dim UltraGridColumn131 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EndTime", 1)
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblPupilAttendance", -1)
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiaryVenueId")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilTuitionDetail")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Offset")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Duration")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RegisterKey")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilAttendance")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrgDuration")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrgOffset")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryVenue")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilTuitionDetail")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRegisterKey")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EndTime", 0)
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartTime", 1)
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilFirstName", 2)
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilLastName", 3, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblDiaryUser", -1)
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ConflictingDiaryUserList")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EndDateTime")
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeachingEndDateTime")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionNo")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionMakeUpNo")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlanDsc")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueRoomDsc")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TaskResultDsc")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiaryUserId")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactId")
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiaryVenueId")
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherContractLineDetail")
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TaskResult")
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayAuthorizedBy")
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrgStartDateTime")
        Dim UltraGridColumn59 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDateTime")
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrgDuration")
        Dim UltraGridColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Duration")
        Dim UltraGridColumn62 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayAuthorizedDate")
        Dim UltraGridColumn63 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayClaimProcessed")
        Dim UltraGridColumn64 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BreakTime")
        Dim UltraGridColumn65 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TravelTime")
        Dim UltraGridColumn66 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TravelMileage")
        Dim UltraGridColumn67 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryVenue")
        Dim UltraGridColumn68 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTaskResult")
        Dim UltraGridColumn69 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacherContractLineDetail")
        Dim UltraGridColumn70 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn71 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn72 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartTime", 0)
        Dim UltraGridColumn73 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EndTime", 1)
        Dim UltraGridColumn74 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherName", 2)
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim OptionSet1 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("View")
        Dim OptionSet2 As Infragistics.Win.UltraWinToolbars.OptionSet = New Infragistics.Win.UltraWinToolbars.OptionSet("AppointmentCategory")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ApplyChanges")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Event")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Actions")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ApplyChanges")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Teachers")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddTeacher")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveTeacher")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ApplyChanges")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ApplyChanges")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddTeacher")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveTeacher")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxTaskResultEdit = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxAttendance = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.tabTeachers = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgDiaryUser = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsTeachers = New System.Windows.Forms.BindingSource(Me.components)
        Me.tabPupils = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DgPupilAttendance = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsPupils = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblOriginalActivityDay = New Infragistics.Win.Misc.UltraLabel()
        Me.lblOriginalActivityDuration = New Infragistics.Win.Misc.UltraLabel()
        Me.lblOriginalActivityTime = New Infragistics.Win.Misc.UltraLabel()
        Me.dgDiaryUserOriginal = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsDiaryUserOriginal = New System.Windows.Forms.BindingSource(Me.components)
        Me.tabAppointment = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pnlAppointment = New System.Windows.Forms.Panel()
        Me.lblSessionInfo = New Infragistics.Win.Misc.UltraLabel()
        Me.chkCentreRoom = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxCentreRoom = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxLessonTaskResult = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblLessonTaskresult = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblSubject = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpEndTime = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpStartTime = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpStartDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.tabControl = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.lblSeparator2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDate = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.frmAppointmentDialog_Fill_Panel = New System.Windows.Forms.Panel()
        Me.tcMain = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.ultraSpellChecker1 = New Infragistics.Win.UltraWinSpellChecker.UltraSpellChecker(Me.components)
        Me.ilSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.ilLarge = New System.Windows.Forms.ImageList(Me.components)
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTaskResultEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAttendance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTeachers.SuspendLayout()
        CType(Me.dgDiaryUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTeachers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPupils.SuspendLayout()
        CType(Me.DgPupilAttendance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsPupils, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.dgDiaryUserOriginal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsDiaryUserOriginal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAppointment.SuspendLayout()
        Me.pnlAppointment.SuspendLayout()
        CType(Me.chkCentreRoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCentreRoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLessonTaskResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEndTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStartTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabControl.SuspendLayout()
        Me.frmAppointmentDialog_Fill_Panel.SuspendLayout()
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcMain.SuspendLayout()
        CType(Me.ultraSpellChecker1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Location = New System.Drawing.Point(324, 71)
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(100, 22)
        Me.cbxTeacher.TabIndex = 4
        Me.cbxTeacher.Visible = False
        '
        'cbxTaskResultEdit
        '
        Me.cbxTaskResultEdit.Location = New System.Drawing.Point(437, 100)
        Me.cbxTaskResultEdit.Name = "cbxTaskResultEdit"
        Me.cbxTaskResultEdit.Size = New System.Drawing.Size(100, 22)
        Me.cbxTaskResultEdit.TabIndex = 5
        Me.cbxTaskResultEdit.Visible = False
        '
        'cbxAttendance
        '
        Me.cbxAttendance.Location = New System.Drawing.Point(374, 122)
        Me.cbxAttendance.Name = "cbxAttendance"
        Me.cbxAttendance.Size = New System.Drawing.Size(197, 22)
        Me.cbxAttendance.TabIndex = 69
        Me.cbxAttendance.Visible = False
        '
        'tabTeachers
        '
        Me.tabTeachers.Controls.Add(Me.cbxTaskResultEdit)
        Me.tabTeachers.Controls.Add(Me.cbxTeacher)
        Me.tabTeachers.Controls.Add(Me.dgDiaryUser)
        Me.tabTeachers.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabTeachers.Name = "tabTeachers"
        Me.tabTeachers.Size = New System.Drawing.Size(937, 214)
        '
        'dgDiaryUser
        '
        Me.dgDiaryUser.DataSource = Me.bsTeachers
        UltraGridColumn10.Header.VisiblePosition = 29
        UltraGridColumn12.Header.VisiblePosition = 24
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.Header.VisiblePosition = 2
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.Header.VisiblePosition = 26
        UltraGridColumn14.Hidden = True
        UltraGridColumn15.Header.VisiblePosition = 28
        UltraGridColumn15.Hidden = True
        UltraGridColumn16.Header.VisiblePosition = 4
        UltraGridColumn16.Hidden = True
        UltraGridColumn17.Header.VisiblePosition = 5
        UltraGridColumn17.Hidden = True
        UltraGridColumn18.Header.Caption = "Task Result"
        UltraGridColumn18.Header.VisiblePosition = 7
        UltraGridColumn18.Hidden = True
        UltraGridColumn19.Header.VisiblePosition = 0
        UltraGridColumn19.Hidden = True
        UltraGridColumn111.EditorComponent = Me.cbxTeacher
        UltraGridColumn111.Header.Caption = "Teacher"
        UltraGridColumn111.Header.VisiblePosition = 3
        UltraGridColumn111.Width = 200
        UltraGridColumn112.Header.VisiblePosition = 1
        UltraGridColumn112.Hidden = True
        UltraGridColumn113.Header.VisiblePosition = 17
        UltraGridColumn113.Hidden = True
        UltraGridColumn114.EditorComponent = Me.cbxTaskResultEdit
        UltraGridColumn114.Header.Caption = "Task Result"
        UltraGridColumn114.Header.VisiblePosition = 21
        UltraGridColumn114.Width = 171
        UltraGridColumn115.Header.VisiblePosition = 13
        UltraGridColumn115.Hidden = True
        UltraGridColumn116.Header.VisiblePosition = 9
        UltraGridColumn116.Hidden = True
        UltraGridColumn117.Header.VisiblePosition = 10
        UltraGridColumn117.Hidden = True
        UltraGridColumn118.Header.VisiblePosition = 11
        UltraGridColumn118.Hidden = True
        UltraGridColumn119.Header.VisiblePosition = 12
        UltraGridColumn119.Hidden = True
        UltraGridColumn120.Header.VisiblePosition = 14
        UltraGridColumn120.Hidden = True
        UltraGridColumn121.Header.VisiblePosition = 15
        UltraGridColumn121.Hidden = True
        UltraGridColumn122.Header.Caption = "Break Time"
        UltraGridColumn122.Header.VisiblePosition = 18
        UltraGridColumn123.Header.Caption = "Travel Time"
        UltraGridColumn123.Header.VisiblePosition = 19
        UltraGridColumn124.Header.Caption = "Mileage"
        UltraGridColumn124.Header.VisiblePosition = 20
        UltraGridColumn125.Header.VisiblePosition = 22
        UltraGridColumn125.Hidden = True
        UltraGridColumn126.Header.VisiblePosition = 23
        UltraGridColumn126.Hidden = True
        UltraGridColumn127.Header.VisiblePosition = 25
        UltraGridColumn127.Hidden = True
        UltraGridColumn128.Header.VisiblePosition = 16
        UltraGridColumn128.Hidden = True
        UltraGridColumn129.Header.VisiblePosition = 27
        UltraGridColumn129.Hidden = True
        UltraGridColumn130.DataType = GetType(Date)
        UltraGridColumn130.Header.Caption = "Start"
        UltraGridColumn130.Header.VisiblePosition = 6
        UltraGridColumn130.MaskInput = "{time}"
        UltraGridColumn130.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.TimeWithSpin
        UltraGridColumn130.Width = 46
        UltraGridColumn131.DataType = GetType(Date)
        UltraGridColumn131.Header.Caption = "End"
        UltraGridColumn131.Header.VisiblePosition = 8
        UltraGridColumn131.MaskInput = "{time}"
        UltraGridColumn131.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.TimeWithSpin
        UltraGridColumn131.Width = 42
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn10, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn111, UltraGridColumn112, UltraGridColumn113, UltraGridColumn114, UltraGridColumn115, UltraGridColumn116, UltraGridColumn117, UltraGridColumn118, UltraGridColumn119, UltraGridColumn120, UltraGridColumn121, UltraGridColumn122, UltraGridColumn123, UltraGridColumn124, UltraGridColumn125, UltraGridColumn126, UltraGridColumn127, UltraGridColumn128, UltraGridColumn129, UltraGridColumn130, UltraGridColumn131})
        Me.dgDiaryUser.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgDiaryUser.DisplayLayout.MaxBandDepth = 1
        Me.dgDiaryUser.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgDiaryUser.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgDiaryUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgDiaryUser.Location = New System.Drawing.Point(0, 0)
        Me.dgDiaryUser.Name = "dgDiaryUser"
        Me.dgDiaryUser.Size = New System.Drawing.Size(937, 214)
        Me.dgDiaryUser.TabIndex = 3
        '
        'bsTeachers
        '
        Me.bsTeachers.DataSource = GetType(Tortenix.DataObject.Models.tblDiaryUser)
        '
        'tabPupils
        '
        Me.tabPupils.Controls.Add(Me.cbxAttendance)
        Me.tabPupils.Controls.Add(Me.DgPupilAttendance)
        Me.tabPupils.Location = New System.Drawing.Point(1, 23)
        Me.tabPupils.Name = "tabPupils"
        Me.tabPupils.Size = New System.Drawing.Size(937, 214)
        '
        'DgPupilAttendance
        '
        Me.DgPupilAttendance.DataSource = Me.bsPupils
        Me.DgPupilAttendance.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn21.Header.VisiblePosition = 0
        UltraGridColumn21.Hidden = True
        UltraGridColumn22.Header.VisiblePosition = 1
        UltraGridColumn22.Hidden = True
        UltraGridColumn23.Header.VisiblePosition = 9
        UltraGridColumn24.Header.VisiblePosition = 2
        UltraGridColumn24.Hidden = True
        UltraGridColumn25.Header.VisiblePosition = 12
        UltraGridColumn25.Hidden = True
        UltraGridColumn26.EditorComponent = Me.cbxAttendance
        UltraGridColumn26.Header.Caption = "Attendance"
        UltraGridColumn26.Header.VisiblePosition = 7
        UltraGridColumn26.Width = 164
        UltraGridColumn27.Header.VisiblePosition = 11
        UltraGridColumn27.Hidden = True
        UltraGridColumn28.Header.VisiblePosition = 8
        UltraGridColumn28.Hidden = True
        UltraGridColumn29.Header.VisiblePosition = 10
        UltraGridColumn29.Hidden = True
        UltraGridColumn30.Header.VisiblePosition = 13
        UltraGridColumn30.Hidden = True
        UltraGridColumn31.Header.VisiblePosition = 14
        UltraGridColumn31.Hidden = True
        UltraGridColumn32.Header.VisiblePosition = 15
        UltraGridColumn32.Hidden = True
        UltraGridColumn33.Header.VisiblePosition = 16
        UltraGridColumn33.Hidden = True
        UltraGridColumn34.DataType = GetType(Date)
        UltraGridColumn34.Header.Caption = "End"
        UltraGridColumn34.Header.VisiblePosition = 6
        UltraGridColumn34.MaskInput = "{time}"
        UltraGridColumn34.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.TimeWithSpin
        UltraGridColumn34.Width = 39
        UltraGridColumn35.DataType = GetType(Date)
        UltraGridColumn35.Header.Caption = "Start"
        UltraGridColumn35.Header.VisiblePosition = 5
        UltraGridColumn35.MaskInput = "{time}"
        UltraGridColumn35.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.TimeWithSpin
        UltraGridColumn35.Width = 39
        UltraGridColumn36.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn36.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn36.Header.Caption = "First Name"
        UltraGridColumn36.Header.VisiblePosition = 3
        UltraGridColumn36.Width = 154
        UltraGridColumn37.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn37.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn37.Header.Caption = "Last Name"
        UltraGridColumn37.Header.VisiblePosition = 4
        UltraGridColumn37.Width = 153
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn36, UltraGridColumn37})
        Me.DgPupilAttendance.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.DgPupilAttendance.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DgPupilAttendance.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgPupilAttendance.Location = New System.Drawing.Point(0, 0)
        Me.DgPupilAttendance.Name = "DgPupilAttendance"
        Me.DgPupilAttendance.Size = New System.Drawing.Size(937, 214)
        Me.DgPupilAttendance.TabIndex = 4
        '
        'bsPupils
        '
        Me.bsPupils.DataSource = GetType(Tortenix.DataObject.Models.tblPupilAttendance)
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.txtNotes)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(937, 214)
        '
        'txtNotes
        '
        Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotes.Location = New System.Drawing.Point(0, 0)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(937, 214)
        Me.txtNotes.TabIndex = 0
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.SplitContainer1)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(937, 214)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraGroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgDiaryUserOriginal)
        Me.SplitContainer1.Size = New System.Drawing.Size(937, 214)
        Me.SplitContainer1.SplitterDistance = 201
        Me.SplitContainer1.TabIndex = 0
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.lblOriginalActivityDay)
        Me.UltraGroupBox1.Controls.Add(Me.lblOriginalActivityDuration)
        Me.UltraGroupBox1.Controls.Add(Me.lblOriginalActivityTime)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(13, 18)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(177, 115)
        Me.UltraGroupBox1.TabIndex = 63
        Me.UltraGroupBox1.Text = "Original Activity Detail"
        '
        'lblOriginalActivityDay
        '
        Appearance4.TextHAlignAsString = "Left"
        Me.lblOriginalActivityDay.Appearance = Appearance4
        Me.lblOriginalActivityDay.AutoSize = True
        Me.lblOriginalActivityDay.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblOriginalActivityDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblOriginalActivityDay.Location = New System.Drawing.Point(6, 25)
        Me.lblOriginalActivityDay.Name = "lblOriginalActivityDay"
        Me.lblOriginalActivityDay.Size = New System.Drawing.Size(35, 21)
        Me.lblOriginalActivityDay.TabIndex = 60
        Me.lblOriginalActivityDay.Text = "Day"
        '
        'lblOriginalActivityDuration
        '
        Appearance5.TextHAlignAsString = "Left"
        Me.lblOriginalActivityDuration.Appearance = Appearance5
        Me.lblOriginalActivityDuration.AutoSize = True
        Me.lblOriginalActivityDuration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblOriginalActivityDuration.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblOriginalActivityDuration.Location = New System.Drawing.Point(6, 79)
        Me.lblOriginalActivityDuration.Name = "lblOriginalActivityDuration"
        Me.lblOriginalActivityDuration.Size = New System.Drawing.Size(68, 21)
        Me.lblOriginalActivityDuration.TabIndex = 62
        Me.lblOriginalActivityDuration.Text = "Duration"
        '
        'lblOriginalActivityTime
        '
        Appearance19.TextHAlignAsString = "Left"
        Me.lblOriginalActivityTime.Appearance = Appearance19
        Me.lblOriginalActivityTime.AutoSize = True
        Me.lblOriginalActivityTime.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblOriginalActivityTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblOriginalActivityTime.Location = New System.Drawing.Point(6, 52)
        Me.lblOriginalActivityTime.Name = "lblOriginalActivityTime"
        Me.lblOriginalActivityTime.Size = New System.Drawing.Size(43, 21)
        Me.lblOriginalActivityTime.TabIndex = 61
        Me.lblOriginalActivityTime.Text = "Time"
        '
        'dgDiaryUserOriginal
        '
        Me.dgDiaryUserOriginal.DataSource = Me.bsDiaryUserOriginal
        UltraGridColumn44.Header.VisiblePosition = 30
        UltraGridColumn45.Header.VisiblePosition = 25
        UltraGridColumn45.Hidden = True
        UltraGridColumn46.Header.VisiblePosition = 2
        UltraGridColumn47.Header.VisiblePosition = 27
        UltraGridColumn47.Hidden = True
        UltraGridColumn48.Header.VisiblePosition = 29
        UltraGridColumn48.Hidden = True
        UltraGridColumn49.Header.VisiblePosition = 5
        UltraGridColumn49.Hidden = True
        UltraGridColumn50.Header.Caption = "Room"
        UltraGridColumn50.Header.VisiblePosition = 8
        UltraGridColumn51.Header.Caption = "Task Result"
        UltraGridColumn51.Header.VisiblePosition = 9
        UltraGridColumn52.Header.VisiblePosition = 1
        UltraGridColumn52.Hidden = True
        UltraGridColumn53.Header.VisiblePosition = 4
        UltraGridColumn53.Hidden = True
        UltraGridColumn54.Header.VisiblePosition = 3
        UltraGridColumn54.Hidden = True
        UltraGridColumn55.Header.VisiblePosition = 22
        UltraGridColumn55.Hidden = True
        UltraGridColumn56.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn56.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn56.EditorComponent = Me.cbxTaskResultEdit
        UltraGridColumn56.Header.Caption = "Task Result"
        UltraGridColumn56.Header.VisiblePosition = 10
        UltraGridColumn56.Hidden = True
        UltraGridColumn56.Width = 119
        UltraGridColumn57.Header.VisiblePosition = 15
        UltraGridColumn57.Hidden = True
        UltraGridColumn58.Header.VisiblePosition = 11
        UltraGridColumn58.Hidden = True
        UltraGridColumn59.Header.VisiblePosition = 12
        UltraGridColumn59.Hidden = True
        UltraGridColumn60.Header.VisiblePosition = 13
        UltraGridColumn60.Hidden = True
        UltraGridColumn61.Header.VisiblePosition = 14
        UltraGridColumn61.Hidden = True
        UltraGridColumn62.Header.VisiblePosition = 16
        UltraGridColumn62.Hidden = True
        UltraGridColumn63.Header.VisiblePosition = 17
        UltraGridColumn63.Hidden = True
        UltraGridColumn64.Header.Caption = "Break Time"
        UltraGridColumn64.Header.VisiblePosition = 18
        UltraGridColumn65.Header.Caption = "Travel Time"
        UltraGridColumn65.Header.VisiblePosition = 19
        UltraGridColumn66.Header.Caption = "Travel Mileage"
        UltraGridColumn66.Header.VisiblePosition = 20
        UltraGridColumn67.Header.VisiblePosition = 23
        UltraGridColumn67.Hidden = True
        UltraGridColumn68.Header.VisiblePosition = 24
        UltraGridColumn68.Hidden = True
        UltraGridColumn69.Header.VisiblePosition = 26
        UltraGridColumn69.Hidden = True
        UltraGridColumn70.Header.VisiblePosition = 21
        UltraGridColumn70.Hidden = True
        UltraGridColumn71.Header.VisiblePosition = 28
        UltraGridColumn71.Hidden = True
        UltraGridColumn72.DataType = GetType(Date)
        UltraGridColumn72.Header.Caption = "Start"
        UltraGridColumn72.Header.VisiblePosition = 6
        UltraGridColumn72.MaskInput = "{time}"
        UltraGridColumn72.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.TimeWithSpin
        UltraGridColumn72.Width = 48
        UltraGridColumn73.DataType = GetType(Date)
        UltraGridColumn73.Header.Caption = "End"
        UltraGridColumn73.Header.VisiblePosition = 7
        UltraGridColumn73.MaskInput = "{time}"
        UltraGridColumn73.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.TimeWithSpin
        UltraGridColumn74.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn74.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn74.Header.Caption = "Teacher"
        UltraGridColumn74.Header.VisiblePosition = 0
        UltraGridColumn74.Width = 140
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51, UltraGridColumn52, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn56, UltraGridColumn57, UltraGridColumn58, UltraGridColumn59, UltraGridColumn60, UltraGridColumn61, UltraGridColumn62, UltraGridColumn63, UltraGridColumn64, UltraGridColumn65, UltraGridColumn66, UltraGridColumn67, UltraGridColumn68, UltraGridColumn69, UltraGridColumn70, UltraGridColumn71, UltraGridColumn72, UltraGridColumn73, UltraGridColumn74})
        Me.dgDiaryUserOriginal.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Me.dgDiaryUserOriginal.DisplayLayout.MaxBandDepth = 1
        Me.dgDiaryUserOriginal.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgDiaryUserOriginal.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgDiaryUserOriginal.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgDiaryUserOriginal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgDiaryUserOriginal.Location = New System.Drawing.Point(0, 0)
        Me.dgDiaryUserOriginal.Name = "dgDiaryUserOriginal"
        Me.dgDiaryUserOriginal.Size = New System.Drawing.Size(732, 214)
        Me.dgDiaryUserOriginal.TabIndex = 4
        Me.dgDiaryUserOriginal.Text = "Original Teachers"
        '
        'bsDiaryUserOriginal
        '
        Me.bsDiaryUserOriginal.DataSource = GetType(Tortenix.DataObject.Models.tblDiaryUser)
        '
        'tabAppointment
        '
        Me.tabAppointment.Controls.Add(Me.pnlAppointment)
        Me.tabAppointment.Location = New System.Drawing.Point(0, 0)
        Me.tabAppointment.Name = "tabAppointment"
        Me.tabAppointment.Size = New System.Drawing.Size(959, 344)
        '
        'pnlAppointment
        '
        Me.pnlAppointment.Controls.Add(Me.lblSessionInfo)
        Me.pnlAppointment.Controls.Add(Me.chkCentreRoom)
        Me.pnlAppointment.Controls.Add(Me.cbxCentreRoom)
        Me.pnlAppointment.Controls.Add(Me.cbxLessonTaskResult)
        Me.pnlAppointment.Controls.Add(Me.lblLessonTaskresult)
        Me.pnlAppointment.Controls.Add(Me.UltraLabel3)
        Me.pnlAppointment.Controls.Add(Me.UltraLabel2)
        Me.pnlAppointment.Controls.Add(Me.lblSubject)
        Me.pnlAppointment.Controls.Add(Me.dtpEndTime)
        Me.pnlAppointment.Controls.Add(Me.dtpStartTime)
        Me.pnlAppointment.Controls.Add(Me.dtpStartDate)
        Me.pnlAppointment.Controls.Add(Me.tabControl)
        Me.pnlAppointment.Controls.Add(Me.lblSeparator2)
        Me.pnlAppointment.Controls.Add(Me.lblDate)
        Me.pnlAppointment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAppointment.Location = New System.Drawing.Point(0, 0)
        Me.pnlAppointment.Name = "pnlAppointment"
        Me.pnlAppointment.Size = New System.Drawing.Size(959, 344)
        Me.pnlAppointment.TabIndex = 0
        '
        'lblSessionInfo
        '
        Appearance7.TextHAlignAsString = "Left"
        Me.lblSessionInfo.Appearance = Appearance7
        Me.lblSessionInfo.AutoSize = True
        Me.lblSessionInfo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSessionInfo.Location = New System.Drawing.Point(291, 39)
        Me.lblSessionInfo.Name = "lblSessionInfo"
        Me.lblSessionInfo.Size = New System.Drawing.Size(82, 14)
        Me.lblSessionInfo.TabIndex = 73
        Me.lblSessionInfo.Text = "Session Details"
        '
        'chkCentreRoom
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.chkCentreRoom.Appearance = Appearance8
        Me.chkCentreRoom.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCentreRoom.Location = New System.Drawing.Point(286, 58)
        Me.chkCentreRoom.Name = "chkCentreRoom"
        Me.chkCentreRoom.Size = New System.Drawing.Size(88, 20)
        Me.chkCentreRoom.TabIndex = 72
        Me.chkCentreRoom.Text = "Room"
        '
        'cbxCentreRoom
        '
        Me.cbxCentreRoom.Location = New System.Drawing.Point(380, 56)
        Me.cbxCentreRoom.Name = "cbxCentreRoom"
        Me.cbxCentreRoom.Size = New System.Drawing.Size(198, 22)
        Me.cbxCentreRoom.TabIndex = 70
        Me.cbxCentreRoom.Visible = False
        '
        'cbxLessonTaskResult
        '
        Me.cbxLessonTaskResult.LimitToList = True
        Me.cbxLessonTaskResult.Location = New System.Drawing.Point(704, 55)
        Me.cbxLessonTaskResult.Name = "cbxLessonTaskResult"
        Me.cbxLessonTaskResult.Size = New System.Drawing.Size(197, 22)
        Me.cbxLessonTaskResult.TabIndex = 68
        '
        'lblLessonTaskresult
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.lblLessonTaskresult.Appearance = Appearance9
        Me.lblLessonTaskresult.Location = New System.Drawing.Point(573, 59)
        Me.lblLessonTaskresult.Name = "lblLessonTaskresult"
        Me.lblLessonTaskresult.Size = New System.Drawing.Size(125, 15)
        Me.lblLessonTaskresult.TabIndex = 67
        Me.lblLessonTaskresult.Text = "Lesson Task Result"
        '
        'UltraLabel3
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance10
        Me.UltraLabel3.AutoSize = True
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Location = New System.Drawing.Point(146, 63)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(53, 14)
        Me.UltraLabel3.TabIndex = 66
        Me.UltraLabel3.Text = "End Time"
        '
        'UltraLabel2
        '
        Appearance11.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance11
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Location = New System.Drawing.Point(146, 39)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(56, 14)
        Me.UltraLabel2.TabIndex = 65
        Me.UltraLabel2.Text = "Start Time"
        '
        'lblSubject
        '
        Appearance12.TextHAlignAsString = "Left"
        Me.lblSubject.Appearance = Appearance12
        Me.lblSubject.AutoSize = True
        Me.lblSubject.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSubject.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lblSubject.Location = New System.Drawing.Point(46, 8)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(50, 17)
        Me.lblSubject.TabIndex = 64
        Me.lblSubject.Text = "Subject"
        '
        'dtpEndTime
        '
        Me.dtpEndTime.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.dtpEndTime.Location = New System.Drawing.Point(208, 59)
        Me.dtpEndTime.MaskInput = "{time}"
        Me.dtpEndTime.Name = "dtpEndTime"
        Me.dtpEndTime.Size = New System.Drawing.Size(66, 21)
        Me.dtpEndTime.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.dtpEndTime.TabIndex = 63
        '
        'dtpStartTime
        '
        Me.dtpStartTime.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.dtpStartTime.Location = New System.Drawing.Point(208, 35)
        Me.dtpStartTime.MaskInput = "{time}"
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.Size = New System.Drawing.Size(66, 21)
        Me.dtpStartTime.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.dtpStartTime.TabIndex = 62
        '
        'dtpStartDate
        '
        Me.dtpStartDate.Location = New System.Drawing.Point(46, 35)
        Me.dtpStartDate.MaskInput = "{date}"
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(94, 21)
        Me.dtpStartDate.TabIndex = 60
        '
        'tabControl
        '
        Me.tabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabControl.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabControl.Controls.Add(Me.tabTeachers)
        Me.tabControl.Controls.Add(Me.tabPupils)
        Me.tabControl.Controls.Add(Me.UltraTabPageControl3)
        Me.tabControl.Controls.Add(Me.UltraTabPageControl1)
        Me.tabControl.Location = New System.Drawing.Point(10, 96)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabControl.Size = New System.Drawing.Size(941, 240)
        Me.tabControl.TabIndex = 52
        UltraTab3.Key = "Teachers"
        UltraTab3.TabPage = Me.tabTeachers
        UltraTab3.Text = "Teachers"
        UltraTab4.Key = "Pupils"
        UltraTab4.TabPage = Me.tabPupils
        UltraTab4.Text = "Pupils"
        UltraTab5.Key = "Notes"
        UltraTab5.TabPage = Me.UltraTabPageControl1
        UltraTab5.Text = "Notes"
        UltraTab7.Key = "OriginalActivity"
        UltraTab7.TabPage = Me.UltraTabPageControl3
        UltraTab7.Text = "Original Activity"
        UltraTab7.Visible = False
        Me.tabControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab3, UltraTab4, UltraTab5, UltraTab7})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(937, 214)
        '
        'lblSeparator2
        '
        Me.lblSeparator2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance15.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblSeparator2.Appearance = Appearance15
        Me.lblSeparator2.Location = New System.Drawing.Point(10, 84)
        Me.lblSeparator2.Name = "lblSeparator2"
        Me.lblSeparator2.Size = New System.Drawing.Size(943, 1)
        Me.lblSeparator2.TabIndex = 50
        '
        'lblDate
        '
        Appearance16.TextHAlignAsString = "Right"
        Me.lblDate.Appearance = Appearance16
        Me.lblDate.AutoSize = True
        Me.lblDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDate.Location = New System.Drawing.Point(9, 39)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(31, 14)
        Me.lblDate.TabIndex = 42
        Me.lblDate.Text = "Date:"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(647, 215)
        '
        'frmAppointmentDialog_Fill_Panel
        '
        Me.frmAppointmentDialog_Fill_Panel.Controls.Add(Me.tcMain)
        Me.frmAppointmentDialog_Fill_Panel.Controls.Add(Me.cmdClose)
        Me.frmAppointmentDialog_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmAppointmentDialog_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmAppointmentDialog_Fill_Panel.Location = New System.Drawing.Point(8, 164)
        Me.frmAppointmentDialog_Fill_Panel.Name = "frmAppointmentDialog_Fill_Panel"
        Me.frmAppointmentDialog_Fill_Panel.Size = New System.Drawing.Size(959, 344)
        Me.frmAppointmentDialog_Fill_Panel.TabIndex = 0
        '
        'tcMain
        '
        Me.tcMain.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tcMain.Controls.Add(Me.tabAppointment)
        Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMain.Location = New System.Drawing.Point(0, 0)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tcMain.Size = New System.Drawing.Size(959, 344)
        Me.tcMain.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Office2007Ribbon
        Me.tcMain.TabIndex = 52
        UltraTab1.Key = "Appointment"
        UltraTab1.TabPage = Me.tabAppointment
        UltraTab1.Text = "Appointment"
        Me.tcMain.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(959, 344)
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(704, 360)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(72, 24)
        Me.cmdClose.TabIndex = 6
        Me.cmdClose.Text = "cmdClose"
        Me.cmdClose.Visible = False
        '
        'ultraSpellChecker1
        '
        Me.ultraSpellChecker1.ContainingControl = Me
        '
        'ilSmall
        '
        Me.ilSmall.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilSmall.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilSmall.TransparentColor = System.Drawing.Color.Transparent
        '
        'ilLarge
        '
        Me.ilLarge.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilLarge.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilLarge.TransparentColor = System.Drawing.Color.Transparent
        '
        '_AppointmentDialog2007_Toolbars_Dock_Area_Left
        '
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 8
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 164)
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Left.Name = "_AppointmentDialog2007_Toolbars_Dock_Area_Left"
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(8, 344)
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.tbManager.ImageListLarge = Me.ilLarge
        Me.tbManager.ImageListSmall = Me.ilSmall
        Me.tbManager.IsGlassSupported = False
        OptionSet1.AllowAllUp = False
        OptionSet2.AllowAllUp = False
        Me.tbManager.OptionSets.Add(OptionSet1)
        Me.tbManager.OptionSets.Add(OptionSet2)
        Me.tbManager.Ribbon.ApplicationMenu.ToolAreaLeft.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Caption = "Event"
        RibbonGroup1.Caption = "Actions"
        ButtonTool3.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        RibbonGroup2.Caption = "Teachers"
        ButtonTool5.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.QuickAccessToolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance3.Image = My.Resources.Resources.Tick32
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance3
        Appearance6.Image = My.Resources.Resources.Tick16
        ButtonTool8.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        ButtonTool8.SharedPropsInternal.Caption = "Apply Changes"
        ButtonTool8.SharedPropsInternal.Enabled = False
        Appearance1.Image = My.Resources.Resources.Close32
        ButtonTool9.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1
        Appearance14.Image = My.Resources.Resources.Close16
        ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance14
        ButtonTool9.SharedPropsInternal.Caption = "Close"
        ButtonTool9.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlIns
        Appearance17.Image = My.Resources.Resources.AddTeacher32
        ButtonTool10.SharedPropsInternal.AppearancesLarge.Appearance = Appearance17
        ButtonTool10.SharedPropsInternal.Caption = "Add Teacher"
        Appearance22.Image = My.Resources.Resources.Delete32
        ButtonTool11.SharedPropsInternal.AppearancesLarge.Appearance = Appearance22
        ButtonTool11.SharedPropsInternal.Caption = "Remove Teacher"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11})
        '
        '_AppointmentDialog2007_Toolbars_Dock_Area_Right
        '
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 8
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(967, 164)
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Right.Name = "_AppointmentDialog2007_Toolbars_Dock_Area_Right"
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(8, 344)
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_AppointmentDialog2007_Toolbars_Dock_Area_Top
        '
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Top.Name = "_AppointmentDialog2007_Toolbars_Dock_Area_Top"
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(975, 164)
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_AppointmentDialog2007_Toolbars_Dock_Area_Bottom
        '
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 8
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 508)
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Bottom.Name = "_AppointmentDialog2007_Toolbars_Dock_Area_Bottom"
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(975, 8)
        Me._AppointmentDialog2007_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'frmDiaryActivity
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(975, 516)
        Me.Controls.Add(Me.frmAppointmentDialog_Fill_Panel)
        Me.Controls.Add(Me._AppointmentDialog2007_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._AppointmentDialog2007_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._AppointmentDialog2007_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._AppointmentDialog2007_Toolbars_Dock_Area_Top)
        Me.Name = "frmDiaryActivity"
        Me.Text = "Appointment"
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTaskResultEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAttendance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTeachers.ResumeLayout(False)
        Me.tabTeachers.PerformLayout()
        CType(Me.dgDiaryUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTeachers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPupils.ResumeLayout(False)
        Me.tabPupils.PerformLayout()
        CType(Me.DgPupilAttendance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPupils, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.dgDiaryUserOriginal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsDiaryUserOriginal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAppointment.ResumeLayout(False)
        Me.pnlAppointment.ResumeLayout(False)
        Me.pnlAppointment.PerformLayout()
        CType(Me.chkCentreRoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCentreRoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLessonTaskResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEndTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStartTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControl.ResumeLayout(False)
        Me.frmAppointmentDialog_Fill_Panel.ResumeLayout(False)
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcMain.ResumeLayout(False)
        CType(Me.ultraSpellChecker1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
