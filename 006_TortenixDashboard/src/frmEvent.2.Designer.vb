Partial Class frmEvent
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Calculate Tuition Items", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Calculate Tuition Items", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Calculate Tuition Items", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Calculate Tuition Items", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblEventCategoryRelationship", -1)
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventCategoryRelationship")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventID")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventCategory")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventCategory")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEvent")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click here to delete the users current Profile Picture", Infragistics.Win.ToolTipImage.[Default], "Delete Profile Picture", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click here to select a Profile Picture", Infragistics.Win.ToolTipImage.[Default], "Select Profile Pic", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click here to select a Profile Picture", Infragistics.Win.ToolTipImage.[Default], "Select Profile Pic", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click here to delete the users current Profile Picture", Infragistics.Win.ToolTipImage.[Default], "Delete Profile Picture", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click here to select a Profile Picture", Infragistics.Win.ToolTipImage.[Default], "Select Profile Pic", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click here to delete the users current Profile Picture", Infragistics.Win.ToolTipImage.[Default], "Delete Profile Picture", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbSchool")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewCategoryRelationship")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveCategoryRelationship")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewCategoryRelationship")
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveCategoryRelationship")
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuRelationships")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewCategoryRelationship")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveCategoryRelationship")
        Me.cbxEventCategory = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkAdultAndChildBooking = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkGroupBookings = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkDisplayOnline = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkAllowOnlineEnrolment = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblLedgerCode = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxLedgerCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.optEventStatus = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.dgRelationships = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsRelationships = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblEventPeriod = New Infragistics.Win.Misc.UltraLabel()
        Me.lblEventLevel = New Infragistics.Win.Misc.UltraLabel()
        Me.lblEventSection = New Infragistics.Win.Misc.UltraLabel()
        Me.lblEventType = New Infragistics.Win.Misc.UltraLabel()
        Me.pbxImage = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.btnDeleteImage = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddImage = New Infragistics.Win.Misc.UltraButton()
        Me.cbxEventPeriod = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxEventType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxEventLevel = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxEventSection = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtEventCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblEventCode = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixEventSchedule1 = New Tortenix.Dashboard.TortenixEventSchedule()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtEventShortDsc = New Tortenix.CoreV4.TortenixHTML()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtEventDsc = New Tortenix.CoreV4.TortenixHTML()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtEventAudience = New Tortenix.CoreV4.TortenixHTML()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtEventAims = New Tortenix.CoreV4.TortenixHTML()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtRequirements = New Tortenix.CoreV4.TortenixHTML()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtInstructions = New Tortenix.CoreV4.TortenixHTML()
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.gbxPartner2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtPartner2Dsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.pbxPartner2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.btnPartner2AddImage = New Infragistics.Win.Misc.UltraButton()
        Me.btnPartner2DeleteImage = New Infragistics.Win.Misc.UltraButton()
        Me.gbxPartner1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtPartner1Dsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.pbxPartner1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.btnPartner1AddImage = New Infragistics.Win.Misc.UltraButton()
        Me.btnPartner1DeleteImage = New Infragistics.Win.Misc.UltraButton()
        Me.txtEventTitle = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblEventTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.tcEvent = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.tbEvent = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxEventCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.chkAdultAndChildBooking, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroupBookings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisplayOnline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowOnlineEnrolment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEventStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgRelationships, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsRelationships, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxEventPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxEventType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxEventLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxEventSection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEventCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl8.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.UltraTabPageControl6.SuspendLayout()
        Me.UltraTabPageControl7.SuspendLayout()
        Me.UltraTabPageControl10.SuspendLayout()
        CType(Me.gbxPartner2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPartner2.SuspendLayout()
        CType(Me.txtPartner2Dsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxPartner1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPartner1.SuspendLayout()
        CType(Me.txtPartner1Dsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEventTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcEvent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcEvent.SuspendLayout()
        CType(Me.tbEvent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.tcEvent)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblEventTitle)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtEventTitle)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(934, 561)
        InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Area"
        '
        'cbxEventCategory
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxEventCategory.DisplayLayout.Appearance = Appearance1
        Me.cbxEventCategory.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxEventCategory.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxEventCategory.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxEventCategory.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxEventCategory.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxEventCategory.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxEventCategory.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxEventCategory.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxEventCategory.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxEventCategory.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxEventCategory.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxEventCategory.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxEventCategory.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxEventCategory.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxEventCategory.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxEventCategory.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxEventCategory.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxEventCategory.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxEventCategory.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxEventCategory.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cbxEventCategory.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cbxEventCategory.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxEventCategory.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cbxEventCategory.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxEventCategory.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxEventCategory.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxEventCategory.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxEventCategory.Location = New System.Drawing.Point(441, 363)
        Me.cbxEventCategory.Name = "cbxEventCategory"
        Me.cbxEventCategory.Size = New System.Drawing.Size(100, 22)
        Me.cbxEventCategory.TabIndex = 97
        Me.cbxEventCategory.Visible = False
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.chkAdultAndChildBooking)
        Me.UltraTabPageControl1.Controls.Add(Me.chkGroupBookings)
        Me.UltraTabPageControl1.Controls.Add(Me.chkDisplayOnline)
        Me.UltraTabPageControl1.Controls.Add(Me.chkAllowOnlineEnrolment)
        Me.UltraTabPageControl1.Controls.Add(Me.lblLedgerCode)
        Me.UltraTabPageControl1.Controls.Add(Me.cbxLedgerCode)
        Me.UltraTabPageControl1.Controls.Add(Me.optEventStatus)
        Me.UltraTabPageControl1.Controls.Add(Me.cbxEventCategory)
        Me.UltraTabPageControl1.Controls.Add(Me.dgRelationships)
        Me.UltraTabPageControl1.Controls.Add(Me.lblEventPeriod)
        Me.UltraTabPageControl1.Controls.Add(Me.lblEventLevel)
        Me.UltraTabPageControl1.Controls.Add(Me.lblEventSection)
        Me.UltraTabPageControl1.Controls.Add(Me.lblEventType)
        Me.UltraTabPageControl1.Controls.Add(Me.pbxImage)
        Me.UltraTabPageControl1.Controls.Add(Me.btnDeleteImage)
        Me.UltraTabPageControl1.Controls.Add(Me.btnAddImage)
        Me.UltraTabPageControl1.Controls.Add(Me.cbxEventPeriod)
        Me.UltraTabPageControl1.Controls.Add(Me.cbxEventType)
        Me.UltraTabPageControl1.Controls.Add(Me.cbxEventLevel)
        Me.UltraTabPageControl1.Controls.Add(Me.cbxEventSection)
        Me.UltraTabPageControl1.Controls.Add(Me.txtEventCode)
        Me.UltraTabPageControl1.Controls.Add(Me.lblEventCode)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(920, 485)
        '
        'chkAdultAndChildBooking
        '
        Me.chkAdultAndChildBooking.BackColor = System.Drawing.Color.Transparent
        Me.chkAdultAndChildBooking.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAdultAndChildBooking.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAdultAndChildBooking.Checked = True
        Me.chkAdultAndChildBooking.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAdultAndChildBooking.Location = New System.Drawing.Point(620, 168)
        Me.chkAdultAndChildBooking.Name = "chkAdultAndChildBooking"
        Me.chkAdultAndChildBooking.Size = New System.Drawing.Size(149, 24)
        Me.chkAdultAndChildBooking.TabIndex = 104
        Me.chkAdultAndChildBooking.Text = "Adult and Child Bookings"
        UltraToolTipInfo1.ToolTipTextFormatted = "Tick this box it you want to calculate<br/>the payer billed tuition."
        UltraToolTipInfo1.ToolTipTitle = "Calculate Tuition Items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAdultAndChildBooking, UltraToolTipInfo1)
        '
        'chkGroupBookings
        '
        Me.chkGroupBookings.BackColor = System.Drawing.Color.Transparent
        Me.chkGroupBookings.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkGroupBookings.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkGroupBookings.Checked = True
        Me.chkGroupBookings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGroupBookings.Location = New System.Drawing.Point(620, 138)
        Me.chkGroupBookings.Name = "chkGroupBookings"
        Me.chkGroupBookings.Size = New System.Drawing.Size(149, 24)
        Me.chkGroupBookings.TabIndex = 103
        Me.chkGroupBookings.Text = "Enable Group Bookings"
        UltraToolTipInfo2.ToolTipTextFormatted = "Tick this box it you want to calculate<br/>the payer billed tuition."
        UltraToolTipInfo2.ToolTipTitle = "Calculate Tuition Items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkGroupBookings, UltraToolTipInfo2)
        '
        'chkDisplayOnline
        '
        Me.chkDisplayOnline.BackColor = System.Drawing.Color.Transparent
        Me.chkDisplayOnline.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkDisplayOnline.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDisplayOnline.Checked = True
        Me.chkDisplayOnline.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDisplayOnline.Location = New System.Drawing.Point(439, 168)
        Me.chkDisplayOnline.Name = "chkDisplayOnline"
        Me.chkDisplayOnline.Size = New System.Drawing.Size(149, 24)
        Me.chkDisplayOnline.TabIndex = 102
        Me.chkDisplayOnline.Text = "Display Online"
        UltraToolTipInfo3.ToolTipTextFormatted = "Tick this box it you want to calculate<br/>the payer billed tuition."
        UltraToolTipInfo3.ToolTipTitle = "Calculate Tuition Items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDisplayOnline, UltraToolTipInfo3)
        '
        'chkAllowOnlineEnrolment
        '
        Me.chkAllowOnlineEnrolment.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowOnlineEnrolment.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAllowOnlineEnrolment.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAllowOnlineEnrolment.Checked = True
        Me.chkAllowOnlineEnrolment.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllowOnlineEnrolment.Location = New System.Drawing.Point(439, 138)
        Me.chkAllowOnlineEnrolment.Name = "chkAllowOnlineEnrolment"
        Me.chkAllowOnlineEnrolment.Size = New System.Drawing.Size(149, 24)
        Me.chkAllowOnlineEnrolment.TabIndex = 101
        Me.chkAllowOnlineEnrolment.Text = "Allow Online Enrolment"
        UltraToolTipInfo7.ToolTipTextFormatted = "Tick this box it you want to calculate<br/>the payer billed tuition."
        UltraToolTipInfo7.ToolTipTitle = "Calculate Tuition Items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAllowOnlineEnrolment, UltraToolTipInfo7)
        '
        'lblLedgerCode
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.lblLedgerCode.Appearance = Appearance13
        Me.lblLedgerCode.Location = New System.Drawing.Point(439, 108)
        Me.lblLedgerCode.Name = "lblLedgerCode"
        Me.lblLedgerCode.Size = New System.Drawing.Size(82, 23)
        Me.lblLedgerCode.TabIndex = 100
        Me.lblLedgerCode.Text = "Ledger Code:"
        '
        'cbxLedgerCode
        '
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxLedgerCode.DisplayLayout.Appearance = Appearance14
        Me.cbxLedgerCode.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxLedgerCode.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.Appearance = Appearance15
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance16
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance17.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance17.BackColor2 = System.Drawing.SystemColors.Control
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.PromptAppearance = Appearance17
        Me.cbxLedgerCode.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxLedgerCode.DisplayLayout.MaxRowScrollRegions = 1
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveCellAppearance = Appearance18
        Appearance19.BackColor = System.Drawing.SystemColors.Highlight
        Appearance19.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveRowAppearance = Appearance19
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.CardAreaAppearance = Appearance20
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Appearance21.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxLedgerCode.DisplayLayout.Override.CellAppearance = Appearance21
        Me.cbxLedgerCode.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxLedgerCode.DisplayLayout.Override.CellPadding = 0
        Appearance22.BackColor = System.Drawing.SystemColors.Control
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.GroupByRowAppearance = Appearance22
        Appearance23.TextHAlignAsString = "Left"
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderAppearance = Appearance23
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Me.cbxLedgerCode.DisplayLayout.Override.RowAppearance = Appearance24
        Me.cbxLedgerCode.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxLedgerCode.DisplayLayout.Override.TemplateAddRowAppearance = Appearance25
        Me.cbxLedgerCode.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxLedgerCode.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxLedgerCode.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxLedgerCode.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxLedgerCode.Location = New System.Drawing.Point(527, 106)
        Me.cbxLedgerCode.Name = "cbxLedgerCode"
        Me.cbxLedgerCode.Size = New System.Drawing.Size(225, 22)
        Me.cbxLedgerCode.TabIndex = 99
        '
        'optEventStatus
        '
        Me.optEventStatus.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optEventStatus.CheckedIndex = 0
        ValueListItem1.DataValue = "A"
        ValueListItem1.DisplayText = "Actual"
        ValueListItem2.DataValue = "P"
        ValueListItem2.DisplayText = "Provisional"
        ValueListItem3.DataValue = "C"
        ValueListItem3.DisplayText = "Closed"
        Me.optEventStatus.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optEventStatus.ItemSpacingHorizontal = 8
        Me.optEventStatus.ItemSpacingVertical = 8
        Me.optEventStatus.Location = New System.Drawing.Point(476, 31)
        Me.optEventStatus.Name = "optEventStatus"
        Me.optEventStatus.Size = New System.Drawing.Size(108, 69)
        Me.optEventStatus.TabIndex = 98
        Me.optEventStatus.Text = "Actual"
        '
        'dgRelationships
        '
        Me.dgRelationships.DataSource = Me.bsRelationships
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgRelationships.DisplayLayout.Appearance = Appearance26
        Me.dgRelationships.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn15.Header.VisiblePosition = 0
        UltraGridColumn15.Hidden = True
        UltraGridColumn16.Header.VisiblePosition = 1
        UltraGridColumn16.Hidden = True
        UltraGridColumn16.Width = 133
        UltraGridColumn17.EditorComponent = Me.cbxEventCategory
        UltraGridColumn17.Header.Caption = "Event Category"
        UltraGridColumn17.Header.VisiblePosition = 2
        UltraGridColumn17.Width = 291
        UltraGridColumn18.Header.VisiblePosition = 3
        UltraGridColumn18.Hidden = True
        UltraGridColumn19.Header.VisiblePosition = 4
        UltraGridColumn19.Hidden = True
        UltraGridColumn20.Header.VisiblePosition = 5
        UltraGridColumn20.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20})
        Me.dgRelationships.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgRelationships.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgRelationships.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance27.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance27.BorderColor = System.Drawing.SystemColors.Window
        Me.dgRelationships.DisplayLayout.GroupByBox.Appearance = Appearance27
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgRelationships.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance28
        Me.dgRelationships.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance29.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance29.BackColor2 = System.Drawing.SystemColors.Control
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgRelationships.DisplayLayout.GroupByBox.PromptAppearance = Appearance29
        Me.dgRelationships.DisplayLayout.MaxColScrollRegions = 1
        Me.dgRelationships.DisplayLayout.MaxRowScrollRegions = 1
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgRelationships.DisplayLayout.Override.ActiveCellAppearance = Appearance30
        Appearance31.BackColor = System.Drawing.SystemColors.Highlight
        Appearance31.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgRelationships.DisplayLayout.Override.ActiveRowAppearance = Appearance31
        Me.dgRelationships.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgRelationships.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Me.dgRelationships.DisplayLayout.Override.CardAreaAppearance = Appearance32
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Appearance33.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgRelationships.DisplayLayout.Override.CellAppearance = Appearance33
        Me.dgRelationships.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgRelationships.DisplayLayout.Override.CellPadding = 0
        Appearance34.BackColor = System.Drawing.SystemColors.Control
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.dgRelationships.DisplayLayout.Override.GroupByRowAppearance = Appearance34
        Appearance35.TextHAlignAsString = "Left"
        Me.dgRelationships.DisplayLayout.Override.HeaderAppearance = Appearance35
        Me.dgRelationships.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgRelationships.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Me.dgRelationships.DisplayLayout.Override.RowAppearance = Appearance36
        Me.dgRelationships.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance37.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgRelationships.DisplayLayout.Override.TemplateAddRowAppearance = Appearance37
        Me.dgRelationships.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgRelationships.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgRelationships.Location = New System.Drawing.Point(476, 223)
        Me.dgRelationships.Name = "dgRelationships"
        Me.dgRelationships.Size = New System.Drawing.Size(293, 220)
        Me.dgRelationships.TabIndex = 96
        '
        'bsRelationships
        '
        Me.bsRelationships.DataSource = GetType(Tortenix.DataObject.Models.tblEventCategoryRelationship)
        '
        'lblEventPeriod
        '
        Appearance38.TextHAlignAsString = "Right"
        Me.lblEventPeriod.Appearance = Appearance38
        Me.lblEventPeriod.Location = New System.Drawing.Point(4, 133)
        Me.lblEventPeriod.Name = "lblEventPeriod"
        Me.lblEventPeriod.Size = New System.Drawing.Size(83, 23)
        Me.lblEventPeriod.TabIndex = 95
        Me.lblEventPeriod.Text = "Event Period:"
        '
        'lblEventLevel
        '
        Appearance39.TextHAlignAsString = "Right"
        Me.lblEventLevel.Appearance = Appearance39
        Me.lblEventLevel.Location = New System.Drawing.Point(4, 168)
        Me.lblEventLevel.Name = "lblEventLevel"
        Me.lblEventLevel.Size = New System.Drawing.Size(82, 23)
        Me.lblEventLevel.TabIndex = 94
        Me.lblEventLevel.Text = "Event Level:"
        '
        'lblEventSection
        '
        Appearance40.TextHAlignAsString = "Right"
        Me.lblEventSection.Appearance = Appearance40
        Me.lblEventSection.Location = New System.Drawing.Point(5, 99)
        Me.lblEventSection.Name = "lblEventSection"
        Me.lblEventSection.Size = New System.Drawing.Size(82, 23)
        Me.lblEventSection.TabIndex = 93
        Me.lblEventSection.Text = "Event Section:"
        '
        'lblEventType
        '
        Appearance41.TextHAlignAsString = "Right"
        Me.lblEventType.Appearance = Appearance41
        Me.lblEventType.Location = New System.Drawing.Point(18, 66)
        Me.lblEventType.Name = "lblEventType"
        Me.lblEventType.Size = New System.Drawing.Size(68, 23)
        Me.lblEventType.TabIndex = 92
        Me.lblEventType.Text = "Event Type:"
        '
        'pbxImage
        '
        Me.pbxImage.BackColor = System.Drawing.Color.White
        Me.pbxImage.BorderShadowColor = System.Drawing.Color.Empty
        Me.pbxImage.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.pbxImage.DrawBorderShadow = True
        Me.pbxImage.Location = New System.Drawing.Point(18, 223)
        Me.pbxImage.MaintainAspectRatio = False
        Me.pbxImage.Name = "pbxImage"
        Me.pbxImage.Size = New System.Drawing.Size(300, 220)
        Me.pbxImage.TabIndex = 89
        '
        'btnDeleteImage
        '
        Appearance42.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance42.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnDeleteImage.Appearance = Appearance42
        Me.btnDeleteImage.Location = New System.Drawing.Point(324, 252)
        Me.btnDeleteImage.Name = "btnDeleteImage"
        Me.btnDeleteImage.Size = New System.Drawing.Size(29, 23)
        Me.btnDeleteImage.TabIndex = 91
        UltraToolTipInfo6.ToolTipText = "Click here to delete the users current Profile Picture"
        UltraToolTipInfo6.ToolTipTitle = "Delete Profile Picture"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnDeleteImage, UltraToolTipInfo6)
        '
        'btnAddImage
        '
        Me.btnAddImage.Location = New System.Drawing.Point(324, 223)
        Me.btnAddImage.Name = "btnAddImage"
        Me.btnAddImage.Size = New System.Drawing.Size(29, 23)
        Me.btnAddImage.TabIndex = 90
        Me.btnAddImage.Text = "...."
        UltraToolTipInfo4.ToolTipText = "Click here to select a Profile Picture"
        UltraToolTipInfo4.ToolTipTitle = "Select Profile Pic"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnAddImage, UltraToolTipInfo4)
        '
        'cbxEventPeriod
        '
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxEventPeriod.DisplayLayout.Appearance = Appearance43
        Me.cbxEventPeriod.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxEventPeriod.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance44.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance44.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance44.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxEventPeriod.DisplayLayout.GroupByBox.Appearance = Appearance44
        Appearance45.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxEventPeriod.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance45
        Me.cbxEventPeriod.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance46.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance46.BackColor2 = System.Drawing.SystemColors.Control
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance46.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxEventPeriod.DisplayLayout.GroupByBox.PromptAppearance = Appearance46
        Me.cbxEventPeriod.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxEventPeriod.DisplayLayout.MaxRowScrollRegions = 1
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxEventPeriod.DisplayLayout.Override.ActiveCellAppearance = Appearance47
        Appearance48.BackColor = System.Drawing.SystemColors.Highlight
        Appearance48.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxEventPeriod.DisplayLayout.Override.ActiveRowAppearance = Appearance48
        Me.cbxEventPeriod.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxEventPeriod.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Me.cbxEventPeriod.DisplayLayout.Override.CardAreaAppearance = Appearance49
        Appearance50.BorderColor = System.Drawing.Color.Silver
        Appearance50.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxEventPeriod.DisplayLayout.Override.CellAppearance = Appearance50
        Me.cbxEventPeriod.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxEventPeriod.DisplayLayout.Override.CellPadding = 0
        Appearance51.BackColor = System.Drawing.SystemColors.Control
        Appearance51.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance51.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance51.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxEventPeriod.DisplayLayout.Override.GroupByRowAppearance = Appearance51
        Appearance52.TextHAlignAsString = "Left"
        Me.cbxEventPeriod.DisplayLayout.Override.HeaderAppearance = Appearance52
        Me.cbxEventPeriod.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxEventPeriod.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.BorderColor = System.Drawing.Color.Silver
        Me.cbxEventPeriod.DisplayLayout.Override.RowAppearance = Appearance53
        Me.cbxEventPeriod.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance54.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxEventPeriod.DisplayLayout.Override.TemplateAddRowAppearance = Appearance54
        Me.cbxEventPeriod.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxEventPeriod.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxEventPeriod.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxEventPeriod.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxEventPeriod.Location = New System.Drawing.Point(93, 130)
        Me.cbxEventPeriod.Name = "cbxEventPeriod"
        Me.cbxEventPeriod.Size = New System.Drawing.Size(225, 22)
        Me.cbxEventPeriod.TabIndex = 5
        '
        'cbxEventType
        '
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Appearance55.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxEventType.DisplayLayout.Appearance = Appearance55
        Me.cbxEventType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxEventType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance56.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance56.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance56.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance56.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxEventType.DisplayLayout.GroupByBox.Appearance = Appearance56
        Appearance57.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxEventType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance57
        Me.cbxEventType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance58.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance58.BackColor2 = System.Drawing.SystemColors.Control
        Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance58.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxEventType.DisplayLayout.GroupByBox.PromptAppearance = Appearance58
        Me.cbxEventType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxEventType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxEventType.DisplayLayout.Override.ActiveCellAppearance = Appearance59
        Appearance60.BackColor = System.Drawing.SystemColors.Highlight
        Appearance60.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxEventType.DisplayLayout.Override.ActiveRowAppearance = Appearance60
        Me.cbxEventType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxEventType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Me.cbxEventType.DisplayLayout.Override.CardAreaAppearance = Appearance61
        Appearance62.BorderColor = System.Drawing.Color.Silver
        Appearance62.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxEventType.DisplayLayout.Override.CellAppearance = Appearance62
        Me.cbxEventType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxEventType.DisplayLayout.Override.CellPadding = 0
        Appearance63.BackColor = System.Drawing.SystemColors.Control
        Appearance63.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance63.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance63.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance63.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxEventType.DisplayLayout.Override.GroupByRowAppearance = Appearance63
        Appearance64.TextHAlignAsString = "Left"
        Me.cbxEventType.DisplayLayout.Override.HeaderAppearance = Appearance64
        Me.cbxEventType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxEventType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Appearance65.BorderColor = System.Drawing.Color.Silver
        Me.cbxEventType.DisplayLayout.Override.RowAppearance = Appearance65
        Me.cbxEventType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance66.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxEventType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance66
        Me.cbxEventType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxEventType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxEventType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxEventType.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxEventType.Location = New System.Drawing.Point(93, 62)
        Me.cbxEventType.Name = "cbxEventType"
        Me.cbxEventType.Size = New System.Drawing.Size(225, 22)
        Me.cbxEventType.TabIndex = 4
        '
        'cbxEventLevel
        '
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Appearance67.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxEventLevel.DisplayLayout.Appearance = Appearance67
        Me.cbxEventLevel.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxEventLevel.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance68.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance68.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance68.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance68.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxEventLevel.DisplayLayout.GroupByBox.Appearance = Appearance68
        Appearance69.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxEventLevel.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance69
        Me.cbxEventLevel.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance70.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance70.BackColor2 = System.Drawing.SystemColors.Control
        Appearance70.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance70.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxEventLevel.DisplayLayout.GroupByBox.PromptAppearance = Appearance70
        Me.cbxEventLevel.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxEventLevel.DisplayLayout.MaxRowScrollRegions = 1
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Appearance71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxEventLevel.DisplayLayout.Override.ActiveCellAppearance = Appearance71
        Appearance72.BackColor = System.Drawing.SystemColors.Highlight
        Appearance72.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxEventLevel.DisplayLayout.Override.ActiveRowAppearance = Appearance72
        Me.cbxEventLevel.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxEventLevel.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Me.cbxEventLevel.DisplayLayout.Override.CardAreaAppearance = Appearance73
        Appearance74.BorderColor = System.Drawing.Color.Silver
        Appearance74.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxEventLevel.DisplayLayout.Override.CellAppearance = Appearance74
        Me.cbxEventLevel.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxEventLevel.DisplayLayout.Override.CellPadding = 0
        Appearance75.BackColor = System.Drawing.SystemColors.Control
        Appearance75.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance75.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance75.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance75.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxEventLevel.DisplayLayout.Override.GroupByRowAppearance = Appearance75
        Appearance76.TextHAlignAsString = "Left"
        Me.cbxEventLevel.DisplayLayout.Override.HeaderAppearance = Appearance76
        Me.cbxEventLevel.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxEventLevel.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance77.BackColor = System.Drawing.SystemColors.Window
        Appearance77.BorderColor = System.Drawing.Color.Silver
        Me.cbxEventLevel.DisplayLayout.Override.RowAppearance = Appearance77
        Me.cbxEventLevel.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance78.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxEventLevel.DisplayLayout.Override.TemplateAddRowAppearance = Appearance78
        Me.cbxEventLevel.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxEventLevel.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxEventLevel.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxEventLevel.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxEventLevel.Location = New System.Drawing.Point(93, 165)
        Me.cbxEventLevel.Name = "cbxEventLevel"
        Me.cbxEventLevel.Size = New System.Drawing.Size(225, 22)
        Me.cbxEventLevel.TabIndex = 3
        '
        'cbxEventSection
        '
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Appearance79.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxEventSection.DisplayLayout.Appearance = Appearance79
        Me.cbxEventSection.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxEventSection.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance80.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance80.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance80.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance80.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxEventSection.DisplayLayout.GroupByBox.Appearance = Appearance80
        Appearance81.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxEventSection.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance81
        Me.cbxEventSection.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance82.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance82.BackColor2 = System.Drawing.SystemColors.Control
        Appearance82.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance82.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxEventSection.DisplayLayout.GroupByBox.PromptAppearance = Appearance82
        Me.cbxEventSection.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxEventSection.DisplayLayout.MaxRowScrollRegions = 1
        Appearance83.BackColor = System.Drawing.SystemColors.Window
        Appearance83.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxEventSection.DisplayLayout.Override.ActiveCellAppearance = Appearance83
        Appearance84.BackColor = System.Drawing.SystemColors.Highlight
        Appearance84.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxEventSection.DisplayLayout.Override.ActiveRowAppearance = Appearance84
        Me.cbxEventSection.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxEventSection.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance85.BackColor = System.Drawing.SystemColors.Window
        Me.cbxEventSection.DisplayLayout.Override.CardAreaAppearance = Appearance85
        Appearance86.BorderColor = System.Drawing.Color.Silver
        Appearance86.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxEventSection.DisplayLayout.Override.CellAppearance = Appearance86
        Me.cbxEventSection.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxEventSection.DisplayLayout.Override.CellPadding = 0
        Appearance87.BackColor = System.Drawing.SystemColors.Control
        Appearance87.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance87.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance87.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance87.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxEventSection.DisplayLayout.Override.GroupByRowAppearance = Appearance87
        Appearance88.TextHAlignAsString = "Left"
        Me.cbxEventSection.DisplayLayout.Override.HeaderAppearance = Appearance88
        Me.cbxEventSection.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxEventSection.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance89.BackColor = System.Drawing.SystemColors.Window
        Appearance89.BorderColor = System.Drawing.Color.Silver
        Me.cbxEventSection.DisplayLayout.Override.RowAppearance = Appearance89
        Me.cbxEventSection.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance90.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxEventSection.DisplayLayout.Override.TemplateAddRowAppearance = Appearance90
        Me.cbxEventSection.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxEventSection.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxEventSection.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxEventSection.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxEventSection.Location = New System.Drawing.Point(93, 97)
        Me.cbxEventSection.Name = "cbxEventSection"
        Me.cbxEventSection.Size = New System.Drawing.Size(225, 22)
        Me.cbxEventSection.TabIndex = 2
        '
        'txtEventCode
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtEventCode, Tortenix.CoreV4.EnableType.Mandatory)
        Me.txtEventCode.Location = New System.Drawing.Point(93, 28)
        Me.txtEventCode.Name = "txtEventCode"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtEventCode, 2)
        Me.txtEventCode.Size = New System.Drawing.Size(225, 21)
        Me.txtEventCode.TabIndex = 1
        '
        'lblEventCode
        '
        Appearance91.TextHAlignAsString = "Right"
        Me.lblEventCode.Appearance = Appearance91
        Me.lblEventCode.Location = New System.Drawing.Point(11, 31)
        Me.lblEventCode.Name = "lblEventCode"
        Me.lblEventCode.Size = New System.Drawing.Size(76, 23)
        Me.lblEventCode.TabIndex = 0
        Me.lblEventCode.Text = "Event Code:"
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.TortenixEventSchedule1)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(920, 485)
        '
        'TortenixEventSchedule1
        '
        Me.TortenixEventSchedule1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixEventSchedule1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixEventSchedule1.Name = "TortenixEventSchedule1"
        Me.TortenixEventSchedule1.Size = New System.Drawing.Size(920, 485)
        Me.TortenixEventSchedule1.TabIndex = 0
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.txtEventShortDsc)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(920, 485)
        '
        'txtEventShortDsc
        '
        Me.txtEventShortDsc.BodyBackgroundColor = System.Drawing.Color.White
        Me.txtEventShortDsc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEventShortDsc.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtEventShortDsc.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtEventShortDsc.FontName = Nothing
        Me.txtEventShortDsc.Html = "<HTML></HTML>" & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtEventShortDsc.HTMLFileLocation = ""
        Me.txtEventShortDsc.Location = New System.Drawing.Point(0, 0)
        Me.txtEventShortDsc.Name = "txtEventShortDsc"
        Me.txtEventShortDsc.ProcessInlineImages = Tortenix.CoreV4.ProcessInlineImages.None
        Me.txtEventShortDsc.ShowFieldOptions = False
        Me.txtEventShortDsc.ShowTextLibrary = False
        Me.txtEventShortDsc.Size = New System.Drawing.Size(920, 485)
        Me.txtEventShortDsc.TabIndex = 0
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.txtEventDsc)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(920, 485)
        '
        'txtEventDsc
        '
        Me.txtEventDsc.BodyBackgroundColor = System.Drawing.Color.White
        Me.txtEventDsc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEventDsc.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtEventDsc.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtEventDsc.FontName = Nothing
        Me.txtEventDsc.Html = "<HTML></HTML>" & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtEventDsc.HTMLFileLocation = ""
        Me.txtEventDsc.Location = New System.Drawing.Point(0, 0)
        Me.txtEventDsc.Name = "txtEventDsc"
        Me.txtEventDsc.ProcessInlineImages = Tortenix.CoreV4.ProcessInlineImages.None
        Me.txtEventDsc.ShowFieldOptions = False
        Me.txtEventDsc.ShowTextLibrary = False
        Me.txtEventDsc.Size = New System.Drawing.Size(920, 485)
        Me.txtEventDsc.TabIndex = 0
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.txtEventAudience)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(920, 485)
        '
        'txtEventAudience
        '
        Me.txtEventAudience.BodyBackgroundColor = System.Drawing.Color.White
        Me.txtEventAudience.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEventAudience.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtEventAudience.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtEventAudience.FontName = Nothing
        Me.txtEventAudience.Html = "<HTML></HTML>" & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtEventAudience.HTMLFileLocation = ""
        Me.txtEventAudience.Location = New System.Drawing.Point(0, 0)
        Me.txtEventAudience.Name = "txtEventAudience"
        Me.txtEventAudience.ProcessInlineImages = Tortenix.CoreV4.ProcessInlineImages.None
        Me.txtEventAudience.ShowFieldOptions = False
        Me.txtEventAudience.ShowTextLibrary = False
        Me.txtEventAudience.Size = New System.Drawing.Size(920, 485)
        Me.txtEventAudience.TabIndex = 0
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.txtEventAims)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(920, 485)
        '
        'txtEventAims
        '
        Me.txtEventAims.BodyBackgroundColor = System.Drawing.Color.White
        Me.txtEventAims.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEventAims.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtEventAims.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtEventAims.FontName = Nothing
        Me.txtEventAims.Html = "<HTML></HTML>" & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtEventAims.HTMLFileLocation = ""
        Me.txtEventAims.Location = New System.Drawing.Point(0, 0)
        Me.txtEventAims.Name = "txtEventAims"
        Me.txtEventAims.ProcessInlineImages = Tortenix.CoreV4.ProcessInlineImages.None
        Me.txtEventAims.ShowFieldOptions = False
        Me.txtEventAims.ShowTextLibrary = False
        Me.txtEventAims.Size = New System.Drawing.Size(920, 485)
        Me.txtEventAims.TabIndex = 0
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.txtRequirements)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(920, 485)
        '
        'txtRequirements
        '
        Me.txtRequirements.BodyBackgroundColor = System.Drawing.Color.White
        Me.txtRequirements.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRequirements.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtRequirements.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtRequirements.FontName = Nothing
        Me.txtRequirements.Html = "<HTML></HTML>" & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtRequirements.HTMLFileLocation = ""
        Me.txtRequirements.Location = New System.Drawing.Point(0, 0)
        Me.txtRequirements.Name = "txtRequirements"
        Me.txtRequirements.ProcessInlineImages = Tortenix.CoreV4.ProcessInlineImages.None
        Me.txtRequirements.ShowFieldOptions = False
        Me.txtRequirements.ShowTextLibrary = False
        Me.txtRequirements.Size = New System.Drawing.Size(920, 485)
        Me.txtRequirements.TabIndex = 0
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.txtInstructions)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(920, 485)
        '
        'txtInstructions
        '
        Me.txtInstructions.BodyBackgroundColor = System.Drawing.Color.White
        Me.txtInstructions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtInstructions.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtInstructions.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtInstructions.FontName = Nothing
        Me.txtInstructions.Html = "<HTML></HTML>" & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtInstructions.HTMLFileLocation = ""
        Me.txtInstructions.Location = New System.Drawing.Point(0, 0)
        Me.txtInstructions.Name = "txtInstructions"
        Me.txtInstructions.ProcessInlineImages = Tortenix.CoreV4.ProcessInlineImages.None
        Me.txtInstructions.ShowFieldOptions = False
        Me.txtInstructions.ShowTextLibrary = False
        Me.txtInstructions.Size = New System.Drawing.Size(920, 485)
        Me.txtInstructions.TabIndex = 0
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.gbxPartner2)
        Me.UltraTabPageControl10.Controls.Add(Me.gbxPartner1)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(920, 485)
        '
        'gbxPartner2
        '
        Me.gbxPartner2.Controls.Add(Me.txtPartner2Dsc)
        Me.gbxPartner2.Controls.Add(Me.pbxPartner2)
        Me.gbxPartner2.Controls.Add(Me.btnPartner2AddImage)
        Me.gbxPartner2.Controls.Add(Me.btnPartner2DeleteImage)
        Me.gbxPartner2.Location = New System.Drawing.Point(429, 14)
        Me.gbxPartner2.Name = "gbxPartner2"
        Me.gbxPartner2.Size = New System.Drawing.Size(386, 468)
        Me.gbxPartner2.TabIndex = 96
        Me.gbxPartner2.Text = "Partner 2"
        '
        'txtPartner2Dsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtPartner2Dsc, Tortenix.CoreV4.EnableType.Mandatory)
        Me.txtPartner2Dsc.Location = New System.Drawing.Point(21, 64)
        Me.txtPartner2Dsc.Name = "txtPartner2Dsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtPartner2Dsc, 2)
        Me.txtPartner2Dsc.Size = New System.Drawing.Size(302, 21)
        Me.txtPartner2Dsc.TabIndex = 95
        '
        'pbxPartner2
        '
        Me.pbxPartner2.BackColor = System.Drawing.Color.White
        Me.pbxPartner2.BorderShadowColor = System.Drawing.Color.Empty
        Me.pbxPartner2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.pbxPartner2.DrawBorderShadow = True
        Me.pbxPartner2.Location = New System.Drawing.Point(21, 163)
        Me.pbxPartner2.MaintainAspectRatio = False
        Me.pbxPartner2.Name = "pbxPartner2"
        Me.pbxPartner2.Size = New System.Drawing.Size(300, 220)
        Me.pbxPartner2.TabIndex = 92
        '
        'btnPartner2AddImage
        '
        Me.btnPartner2AddImage.Location = New System.Drawing.Point(327, 163)
        Me.btnPartner2AddImage.Name = "btnPartner2AddImage"
        Me.btnPartner2AddImage.Size = New System.Drawing.Size(29, 23)
        Me.btnPartner2AddImage.TabIndex = 93
        Me.btnPartner2AddImage.Text = "...."
        UltraToolTipInfo5.ToolTipText = "Click here to select a Profile Picture"
        UltraToolTipInfo5.ToolTipTitle = "Select Profile Pic"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnPartner2AddImage, UltraToolTipInfo5)
        '
        'btnPartner2DeleteImage
        '
        Appearance92.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance92.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnPartner2DeleteImage.Appearance = Appearance92
        Me.btnPartner2DeleteImage.Location = New System.Drawing.Point(327, 192)
        Me.btnPartner2DeleteImage.Name = "btnPartner2DeleteImage"
        Me.btnPartner2DeleteImage.Size = New System.Drawing.Size(29, 23)
        Me.btnPartner2DeleteImage.TabIndex = 94
        UltraToolTipInfo9.ToolTipText = "Click here to delete the users current Profile Picture"
        UltraToolTipInfo9.ToolTipTitle = "Delete Profile Picture"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnPartner2DeleteImage, UltraToolTipInfo9)
        '
        'gbxPartner1
        '
        Me.gbxPartner1.Controls.Add(Me.txtPartner1Dsc)
        Me.gbxPartner1.Controls.Add(Me.pbxPartner1)
        Me.gbxPartner1.Controls.Add(Me.btnPartner1AddImage)
        Me.gbxPartner1.Controls.Add(Me.btnPartner1DeleteImage)
        Me.gbxPartner1.Location = New System.Drawing.Point(4, 14)
        Me.gbxPartner1.Name = "gbxPartner1"
        Me.gbxPartner1.Size = New System.Drawing.Size(386, 468)
        Me.gbxPartner1.TabIndex = 95
        Me.gbxPartner1.Text = "Partner 1"
        '
        'txtPartner1Dsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtPartner1Dsc, Tortenix.CoreV4.EnableType.Mandatory)
        Me.txtPartner1Dsc.Location = New System.Drawing.Point(21, 64)
        Me.txtPartner1Dsc.Name = "txtPartner1Dsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtPartner1Dsc, 2)
        Me.txtPartner1Dsc.Size = New System.Drawing.Size(302, 21)
        Me.txtPartner1Dsc.TabIndex = 95
        '
        'pbxPartner1
        '
        Me.pbxPartner1.BackColor = System.Drawing.Color.White
        Me.pbxPartner1.BorderShadowColor = System.Drawing.Color.Empty
        Me.pbxPartner1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.pbxPartner1.DrawBorderShadow = True
        Me.pbxPartner1.Location = New System.Drawing.Point(21, 163)
        Me.pbxPartner1.MaintainAspectRatio = False
        Me.pbxPartner1.Name = "pbxPartner1"
        Me.pbxPartner1.Size = New System.Drawing.Size(300, 220)
        Me.pbxPartner1.TabIndex = 92
        '
        'btnPartner1AddImage
        '
        Me.btnPartner1AddImage.Location = New System.Drawing.Point(327, 163)
        Me.btnPartner1AddImage.Name = "btnPartner1AddImage"
        Me.btnPartner1AddImage.Size = New System.Drawing.Size(29, 23)
        Me.btnPartner1AddImage.TabIndex = 93
        Me.btnPartner1AddImage.Text = "...."
        UltraToolTipInfo10.ToolTipText = "Click here to select a Profile Picture"
        UltraToolTipInfo10.ToolTipTitle = "Select Profile Pic"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnPartner1AddImage, UltraToolTipInfo10)
        '
        'btnPartner1DeleteImage
        '
        Appearance93.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance93.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnPartner1DeleteImage.Appearance = Appearance93
        Me.btnPartner1DeleteImage.Location = New System.Drawing.Point(327, 192)
        Me.btnPartner1DeleteImage.Name = "btnPartner1DeleteImage"
        Me.btnPartner1DeleteImage.Size = New System.Drawing.Size(29, 23)
        Me.btnPartner1DeleteImage.TabIndex = 94
        UltraToolTipInfo11.ToolTipText = "Click here to delete the users current Profile Picture"
        UltraToolTipInfo11.ToolTipTitle = "Delete Profile Picture"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnPartner1DeleteImage, UltraToolTipInfo11)
        '
        'txtEventTitle
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtEventTitle, Tortenix.CoreV4.EnableType.Mandatory)
        Me.txtEventTitle.Location = New System.Drawing.Point(143, 17)
        Me.txtEventTitle.Name = "txtEventTitle"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtEventTitle, 2)
        Me.txtEventTitle.Size = New System.Drawing.Size(535, 21)
        Me.txtEventTitle.TabIndex = 0
        '
        'lblEventTitle
        '
        Appearance94.TextHAlignAsString = "Right"
        Me.lblEventTitle.Appearance = Appearance94
        Me.lblEventTitle.Location = New System.Drawing.Point(66, 19)
        Me.lblEventTitle.Name = "lblEventTitle"
        Me.lblEventTitle.Size = New System.Drawing.Size(62, 23)
        Me.lblEventTitle.TabIndex = 1
        Me.lblEventTitle.Text = "Event Title:"
        '
        'tcEvent
        '
        Me.tcEvent.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcEvent.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcEvent.Controls.Add(Me.UltraTabPageControl1)
        Me.tcEvent.Controls.Add(Me.UltraTabPageControl2)
        Me.tcEvent.Controls.Add(Me.UltraTabPageControl3)
        Me.tcEvent.Controls.Add(Me.UltraTabPageControl4)
        Me.tcEvent.Controls.Add(Me.UltraTabPageControl5)
        Me.tcEvent.Controls.Add(Me.UltraTabPageControl6)
        Me.tcEvent.Controls.Add(Me.UltraTabPageControl7)
        Me.tcEvent.Controls.Add(Me.UltraTabPageControl8)
        Me.tcEvent.Controls.Add(Me.UltraTabPageControl10)
        Me.tcEvent.Location = New System.Drawing.Point(7, 45)
        Me.tcEvent.Name = "tcEvent"
        Me.tcEvent.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcEvent.Size = New System.Drawing.Size(924, 511)
        Me.tcEvent.TabIndex = 2
        UltraTab1.Key = "Detail"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Detail"
        UltraTab2.Key = "Schedule"
        UltraTab2.TabPage = Me.UltraTabPageControl8
        UltraTab2.Text = "Schedule"
        UltraTab3.Key = "ShortDescription"
        UltraTab3.TabPage = Me.UltraTabPageControl2
        UltraTab3.Text = "Short Description"
        UltraTab4.Key = "Description"
        UltraTab4.TabPage = Me.UltraTabPageControl3
        UltraTab4.Text = "Description"
        UltraTab5.Key = "Audience"
        UltraTab5.TabPage = Me.UltraTabPageControl4
        UltraTab5.Text = "Audience"
        UltraTab6.Key = "Aims"
        UltraTab6.TabPage = Me.UltraTabPageControl5
        UltraTab6.Text = "Aims"
        UltraTab7.Key = "Requirements"
        UltraTab7.TabPage = Me.UltraTabPageControl6
        UltraTab7.Text = "Minimum Requirements"
        UltraTab8.Key = "DelegateInstructions"
        UltraTab8.TabPage = Me.UltraTabPageControl7
        UltraTab8.Text = "Delegate Instructions"
        UltraTab9.Key = "Partners"
        UltraTab9.TabPage = Me.UltraTabPageControl10
        UltraTab9.Text = "Partners"
        Me.tcEvent.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab7, UltraTab8, UltraTab9})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(920, 485)
        '
        'tbEvent
        '
        Me.tbEvent.DesignerFlags = 1
        Me.tbEvent.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Floating
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.FloatingLocation = New System.Drawing.Point(153, 436)
        UltraToolbar1.FloatingSize = New System.Drawing.Size(44, 22)
        ButtonTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        UltraToolbar1.Text = "tbEvent"
        UltraToolbar1.Visible = False
        Me.tbEvent.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance95.Image = My.Resources.Resources.School32
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance95
        ButtonTool3.SharedPropsInternal.Caption = "New Event Category"
        Appearance96.Image = My.Resources.Resources.Delete32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance96
        ButtonTool4.SharedPropsInternal.Caption = "Remove Event Category"
        PopupMenuTool1.SharedPropsInternal.Caption = "PopupMenuEvents"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6})
        Me.tbEvent.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, PopupMenuTool1})
        '
        'frmEvent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(934, 750)
        Me.Name = "frmEvent"
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Events"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxEventCategory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.chkAdultAndChildBooking, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroupBookings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisplayOnline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowOnlineEnrolment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEventStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgRelationships, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsRelationships, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxEventPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxEventType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxEventLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxEventSection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEventCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl7.ResumeLayout(False)
        Me.UltraTabPageControl10.ResumeLayout(False)
        CType(Me.gbxPartner2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPartner2.ResumeLayout(False)
        Me.gbxPartner2.PerformLayout()
        CType(Me.txtPartner2Dsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxPartner1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPartner1.ResumeLayout(False)
        Me.gbxPartner1.PerformLayout()
        CType(Me.txtPartner1Dsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEventTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcEvent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcEvent.ResumeLayout(False)
        CType(Me.tbEvent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
