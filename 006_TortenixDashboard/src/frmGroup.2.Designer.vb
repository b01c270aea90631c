Partial Public Class frmGroup
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge Category", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance134 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance136 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance137 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance138 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance139 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance140 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance141 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance143 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance144 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance145 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance146 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance147 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance148 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance149 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance150 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance151 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance152 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance153 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance154 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance155 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance156 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance157 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance158 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance159 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance160 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance161 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance162 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance163 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance164 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance165 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance166 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxSubject = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCoachRoute = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCoachRouteStop = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCurrentMemberBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSponsor = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxFunding = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxWaitingListSubject = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxWaitingListRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxWaitingListActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxWaitingListBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxResourceGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxLeaveReason = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxLeaversBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TabDetails = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkDefaultActivityRate = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxDefaultActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkAvailableOnline = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtGroupAddress = New Tortenix.Dashboard.TortenixAddress()
        Me.lblFaxNo = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTelNo = New Infragistics.Win.Misc.UltraLabel()
        Me.txtFaxNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTelNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblAddress = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLedgerCode = New Infragistics.Win.Misc.UltraLabel()
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblDepartment = New Infragistics.Win.Misc.UltraLabel()
        Me.lblArea = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFunding = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxArea = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxLedgerCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkGAEnabled = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblVATCode = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxVATCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkChargeable = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblGenre = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxGenre = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.tabSchedule = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TabCurrentMembers = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TabCurrentMembers_Fill_Panel = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgMembers = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsCurrentMembers = New System.Windows.Forms.BindingSource(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me._Panel1_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbCurrentMembers = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._Panel1_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Panel1_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Panel1_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.dgWaitingList = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsGroupWaitingList = New System.Windows.Forms.BindingSource(Me.components)
        Me._Panel2_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbWaitingList = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._Panel2_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Panel2_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Panel2_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tabLeavers = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgLeavers = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsLeavers = New System.Windows.Forms.BindingSource(Me.components)
        Me._tabLeavers_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbLeavers = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._tabLeavers_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._tabLeavers_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._tabLeavers_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.TabNotes = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtNotes = New Tortenix.CoreV4.TortenixRichTextEditor()
        Me.TabCorrespondence = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixCustomerNotes1 = New Tortenix.Dashboard.TortenixContactActivity()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixResourceHireLoan1 = New Tortenix.Dashboard.TortenixResourceHireLoan()
        Me.lblGroupName = New Infragistics.Win.Misc.UltraLabel()
        Me.txtGroupName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.DataView1 = New System.Data.DataView()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCoachRoute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCoachRouteStop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCurrentMemberBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSponsor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxWaitingListSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxWaitingListRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxWaitingListActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxWaitingListBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLeaveReason, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLeaversBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabDetails.SuspendLayout()
        CType(Me.chkDefaultActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDefaultActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAvailableOnline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFaxNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGAEnabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxVATCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChargeable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxGenre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCurrentMembers.SuspendLayout()
        Me.TabCurrentMembers_Fill_Panel.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgMembers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsCurrentMembers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCurrentMembers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgWaitingList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsGroupWaitingList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbWaitingList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLeavers.SuspendLayout()
        CType(Me.dgLeavers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLeavers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbLeavers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabNotes.SuspendLayout()
        Me.TabCorrespondence.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.txtGroupName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        CType(Me.DataView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.TabControl1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblGroupName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtGroupName)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1022, 465)
        InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.TabIndex = 0
        '
        'cbxSubject
        '
        Me.cbxSubject.Location = New System.Drawing.Point(155, 112)
        Me.cbxSubject.Name = "cbxSubject"
        Me.cbxSubject.Size = New System.Drawing.Size(100, 22)
        Me.cbxSubject.TabIndex = 0
        Me.cbxSubject.Visible = False
        '
        'cbxCoachRoute
        '
        Me.cbxCoachRoute.Location = New System.Drawing.Point(287, 134)
        Me.cbxCoachRoute.Name = "cbxCoachRoute"
        Me.cbxCoachRoute.Size = New System.Drawing.Size(100, 22)
        Me.cbxCoachRoute.TabIndex = 2
        Me.cbxCoachRoute.Visible = False
        '
        'cbxCoachRouteStop
        '
        Me.cbxCoachRouteStop.Location = New System.Drawing.Point(155, 150)
        Me.cbxCoachRouteStop.Name = "cbxCoachRouteStop"
        Me.cbxCoachRouteStop.Size = New System.Drawing.Size(100, 22)
        Me.cbxCoachRouteStop.TabIndex = 3
        Me.cbxCoachRouteStop.Visible = False
        '
        'cbxCurrentMemberBillingType
        '
        Me.cbxCurrentMemberBillingType.Location = New System.Drawing.Point(188, 176)
        Me.cbxCurrentMemberBillingType.Name = "cbxCurrentMemberBillingType"
        Me.cbxCurrentMemberBillingType.Size = New System.Drawing.Size(100, 22)
        Me.cbxCurrentMemberBillingType.TabIndex = 8
        Me.cbxCurrentMemberBillingType.Visible = False
        '
        'cbxSponsor
        '
        Me.cbxSponsor.Location = New System.Drawing.Point(26, 182)
        Me.cbxSponsor.Name = "cbxSponsor"
        Me.cbxSponsor.Size = New System.Drawing.Size(100, 22)
        Me.cbxSponsor.TabIndex = 1
        Me.cbxSponsor.Visible = False
        '
        'cbxActivityRate
        '
        Me.cbxActivityRate.Location = New System.Drawing.Point(268, 83)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(100, 22)
        Me.cbxActivityRate.TabIndex = 0
        Me.cbxActivityRate.Visible = False
        '
        'cbxRemission
        '
        Me.cbxRemission.Location = New System.Drawing.Point(287, 162)
        Me.cbxRemission.Name = "cbxRemission"
        Me.cbxRemission.Size = New System.Drawing.Size(100, 22)
        Me.cbxRemission.TabIndex = 0
        Me.cbxRemission.Visible = False
        '
        'cbxFunding
        '
        Me.cbxFunding.Location = New System.Drawing.Point(429, 124)
        Me.cbxFunding.Name = "cbxFunding"
        Me.cbxFunding.Size = New System.Drawing.Size(189, 22)
        Me.cbxFunding.TabIndex = 25
        UltraToolTipInfo1.ToolTipTextFormatted = "Select a Charge Category For this Group"
        UltraToolTipInfo1.ToolTipTitle = "Charge Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxFunding, UltraToolTipInfo1)
        '
        'cbxWaitingListSubject
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxWaitingListSubject.DisplayLayout.Appearance = Appearance9
        Me.cbxWaitingListSubject.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxWaitingListSubject.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance11.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxWaitingListSubject.DisplayLayout.GroupByBox.Appearance = Appearance11
        Appearance14.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxWaitingListSubject.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance14
        Me.cbxWaitingListSubject.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance15.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance15.BackColor2 = System.Drawing.SystemColors.Control
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxWaitingListSubject.DisplayLayout.GroupByBox.PromptAppearance = Appearance15
        Me.cbxWaitingListSubject.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxWaitingListSubject.DisplayLayout.MaxRowScrollRegions = 1
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxWaitingListSubject.DisplayLayout.Override.ActiveCellAppearance = Appearance18
        Appearance19.BackColor = System.Drawing.SystemColors.Highlight
        Appearance19.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxWaitingListSubject.DisplayLayout.Override.ActiveRowAppearance = Appearance19
        Me.cbxWaitingListSubject.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxWaitingListSubject.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Me.cbxWaitingListSubject.DisplayLayout.Override.CardAreaAppearance = Appearance20
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Appearance21.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxWaitingListSubject.DisplayLayout.Override.CellAppearance = Appearance21
        Me.cbxWaitingListSubject.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.cbxWaitingListSubject.DisplayLayout.Override.CellPadding = 0
        Appearance22.BackColor = System.Drawing.SystemColors.Control
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxWaitingListSubject.DisplayLayout.Override.GroupByRowAppearance = Appearance22
        Appearance33.TextHAlignAsString = "Left"
        Me.cbxWaitingListSubject.DisplayLayout.Override.HeaderAppearance = Appearance33
        Me.cbxWaitingListSubject.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxWaitingListSubject.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Me.cbxWaitingListSubject.DisplayLayout.Override.RowAppearance = Appearance8
        Me.cbxWaitingListSubject.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance32.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxWaitingListSubject.DisplayLayout.Override.TemplateAddRowAppearance = Appearance32
        Me.cbxWaitingListSubject.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxWaitingListSubject.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxWaitingListSubject.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxWaitingListSubject.Location = New System.Drawing.Point(230, 119)
        Me.cbxWaitingListSubject.Name = "cbxWaitingListSubject"
        Me.cbxWaitingListSubject.Size = New System.Drawing.Size(100, 22)
        Me.cbxWaitingListSubject.TabIndex = 2
        Me.cbxWaitingListSubject.Visible = False
        '
        'cbxWaitingListRemission
        '
        Appearance105.BackColor = System.Drawing.SystemColors.Window
        Appearance105.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxWaitingListRemission.DisplayLayout.Appearance = Appearance105
        Me.cbxWaitingListRemission.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxWaitingListRemission.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance107.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance107.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance107.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance107.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxWaitingListRemission.DisplayLayout.GroupByBox.Appearance = Appearance107
        Appearance108.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxWaitingListRemission.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance108
        Me.cbxWaitingListRemission.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance110.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance110.BackColor2 = System.Drawing.SystemColors.Control
        Appearance110.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance110.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxWaitingListRemission.DisplayLayout.GroupByBox.PromptAppearance = Appearance110
        Me.cbxWaitingListRemission.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxWaitingListRemission.DisplayLayout.MaxRowScrollRegions = 1
        Appearance111.BackColor = System.Drawing.SystemColors.Window
        Appearance111.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxWaitingListRemission.DisplayLayout.Override.ActiveCellAppearance = Appearance111
        Appearance113.BackColor = System.Drawing.SystemColors.Highlight
        Appearance113.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxWaitingListRemission.DisplayLayout.Override.ActiveRowAppearance = Appearance113
        Me.cbxWaitingListRemission.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxWaitingListRemission.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance114.BackColor = System.Drawing.SystemColors.Window
        Me.cbxWaitingListRemission.DisplayLayout.Override.CardAreaAppearance = Appearance114
        Appearance115.BorderColor = System.Drawing.Color.Silver
        Appearance115.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxWaitingListRemission.DisplayLayout.Override.CellAppearance = Appearance115
        Me.cbxWaitingListRemission.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.cbxWaitingListRemission.DisplayLayout.Override.CellPadding = 0
        Appearance117.BackColor = System.Drawing.SystemColors.Control
        Appearance117.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance117.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance117.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance117.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxWaitingListRemission.DisplayLayout.Override.GroupByRowAppearance = Appearance117
        Appearance118.TextHAlignAsString = "Left"
        Me.cbxWaitingListRemission.DisplayLayout.Override.HeaderAppearance = Appearance118
        Me.cbxWaitingListRemission.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxWaitingListRemission.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance106.BackColor = System.Drawing.SystemColors.Window
        Appearance106.BorderColor = System.Drawing.Color.Silver
        Me.cbxWaitingListRemission.DisplayLayout.Override.RowAppearance = Appearance106
        Me.cbxWaitingListRemission.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance119.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxWaitingListRemission.DisplayLayout.Override.TemplateAddRowAppearance = Appearance119
        Me.cbxWaitingListRemission.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxWaitingListRemission.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxWaitingListRemission.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxWaitingListRemission.Location = New System.Drawing.Point(88, 143)
        Me.cbxWaitingListRemission.Name = "cbxWaitingListRemission"
        Me.cbxWaitingListRemission.Size = New System.Drawing.Size(100, 22)
        Me.cbxWaitingListRemission.TabIndex = 1
        Me.cbxWaitingListRemission.Visible = False
        '
        'cbxWaitingListActivityRate
        '
        Appearance129.BackColor = System.Drawing.SystemColors.Window
        Appearance129.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxWaitingListActivityRate.DisplayLayout.Appearance = Appearance129
        Me.cbxWaitingListActivityRate.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxWaitingListActivityRate.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance131.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance131.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance131.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance131.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxWaitingListActivityRate.DisplayLayout.GroupByBox.Appearance = Appearance131
        Appearance132.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxWaitingListActivityRate.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance132
        Me.cbxWaitingListActivityRate.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance133.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance133.BackColor2 = System.Drawing.SystemColors.Control
        Appearance133.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance133.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxWaitingListActivityRate.DisplayLayout.GroupByBox.PromptAppearance = Appearance133
        Me.cbxWaitingListActivityRate.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxWaitingListActivityRate.DisplayLayout.MaxRowScrollRegions = 1
        Appearance134.BackColor = System.Drawing.SystemColors.Window
        Appearance134.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxWaitingListActivityRate.DisplayLayout.Override.ActiveCellAppearance = Appearance134
        Appearance136.BackColor = System.Drawing.SystemColors.Highlight
        Appearance136.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxWaitingListActivityRate.DisplayLayout.Override.ActiveRowAppearance = Appearance136
        Me.cbxWaitingListActivityRate.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxWaitingListActivityRate.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance137.BackColor = System.Drawing.SystemColors.Window
        Me.cbxWaitingListActivityRate.DisplayLayout.Override.CardAreaAppearance = Appearance137
        Appearance138.BorderColor = System.Drawing.Color.Silver
        Appearance138.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxWaitingListActivityRate.DisplayLayout.Override.CellAppearance = Appearance138
        Me.cbxWaitingListActivityRate.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.cbxWaitingListActivityRate.DisplayLayout.Override.CellPadding = 0
        Appearance139.BackColor = System.Drawing.SystemColors.Control
        Appearance139.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance139.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance139.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance139.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxWaitingListActivityRate.DisplayLayout.Override.GroupByRowAppearance = Appearance139
        Appearance140.TextHAlignAsString = "Left"
        Me.cbxWaitingListActivityRate.DisplayLayout.Override.HeaderAppearance = Appearance140
        Me.cbxWaitingListActivityRate.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxWaitingListActivityRate.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance130.BackColor = System.Drawing.SystemColors.Window
        Appearance130.BorderColor = System.Drawing.Color.Silver
        Me.cbxWaitingListActivityRate.DisplayLayout.Override.RowAppearance = Appearance130
        Me.cbxWaitingListActivityRate.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance141.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxWaitingListActivityRate.DisplayLayout.Override.TemplateAddRowAppearance = Appearance141
        Me.cbxWaitingListActivityRate.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxWaitingListActivityRate.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxWaitingListActivityRate.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxWaitingListActivityRate.Location = New System.Drawing.Point(267, 172)
        Me.cbxWaitingListActivityRate.Name = "cbxWaitingListActivityRate"
        Me.cbxWaitingListActivityRate.Size = New System.Drawing.Size(100, 22)
        Me.cbxWaitingListActivityRate.TabIndex = 3
        Me.cbxWaitingListActivityRate.Visible = False
        '
        'cbxWaitingListBillingType
        '
        Appearance143.BackColor = System.Drawing.SystemColors.Window
        Appearance143.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxWaitingListBillingType.DisplayLayout.Appearance = Appearance143
        Me.cbxWaitingListBillingType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxWaitingListBillingType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance144.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance144.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance144.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance144.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxWaitingListBillingType.DisplayLayout.GroupByBox.Appearance = Appearance144
        Appearance145.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxWaitingListBillingType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance145
        Me.cbxWaitingListBillingType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance146.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance146.BackColor2 = System.Drawing.SystemColors.Control
        Appearance146.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance146.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxWaitingListBillingType.DisplayLayout.GroupByBox.PromptAppearance = Appearance146
        Me.cbxWaitingListBillingType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxWaitingListBillingType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance147.BackColor = System.Drawing.SystemColors.Window
        Appearance147.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxWaitingListBillingType.DisplayLayout.Override.ActiveCellAppearance = Appearance147
        Appearance148.BackColor = System.Drawing.SystemColors.Highlight
        Appearance148.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxWaitingListBillingType.DisplayLayout.Override.ActiveRowAppearance = Appearance148
        Me.cbxWaitingListBillingType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxWaitingListBillingType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance149.BackColor = System.Drawing.SystemColors.Window
        Me.cbxWaitingListBillingType.DisplayLayout.Override.CardAreaAppearance = Appearance149
        Appearance150.BorderColor = System.Drawing.Color.Silver
        Appearance150.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxWaitingListBillingType.DisplayLayout.Override.CellAppearance = Appearance150
        Me.cbxWaitingListBillingType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.cbxWaitingListBillingType.DisplayLayout.Override.CellPadding = 0
        Appearance151.BackColor = System.Drawing.SystemColors.Control
        Appearance151.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance151.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance151.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance151.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxWaitingListBillingType.DisplayLayout.Override.GroupByRowAppearance = Appearance151
        Appearance152.TextHAlignAsString = "Left"
        Me.cbxWaitingListBillingType.DisplayLayout.Override.HeaderAppearance = Appearance152
        Me.cbxWaitingListBillingType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxWaitingListBillingType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance153.BackColor = System.Drawing.SystemColors.Window
        Appearance153.BorderColor = System.Drawing.Color.Silver
        Me.cbxWaitingListBillingType.DisplayLayout.Override.RowAppearance = Appearance153
        Me.cbxWaitingListBillingType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance154.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxWaitingListBillingType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance154
        Me.cbxWaitingListBillingType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxWaitingListBillingType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxWaitingListBillingType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxWaitingListBillingType.Location = New System.Drawing.Point(352, 88)
        Me.cbxWaitingListBillingType.Name = "cbxWaitingListBillingType"
        Me.cbxWaitingListBillingType.Size = New System.Drawing.Size(100, 22)
        Me.cbxWaitingListBillingType.TabIndex = 4
        Me.cbxWaitingListBillingType.Visible = False
        '
        'cbxResourceGroup
        '
        Appearance155.BackColor = System.Drawing.SystemColors.Window
        Appearance155.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxResourceGroup.DisplayLayout.Appearance = Appearance155
        Me.cbxResourceGroup.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxResourceGroup.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance156.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance156.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance156.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance156.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxResourceGroup.DisplayLayout.GroupByBox.Appearance = Appearance156
        Appearance157.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxResourceGroup.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance157
        Me.cbxResourceGroup.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance158.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance158.BackColor2 = System.Drawing.SystemColors.Control
        Appearance158.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance158.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxResourceGroup.DisplayLayout.GroupByBox.PromptAppearance = Appearance158
        Me.cbxResourceGroup.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxResourceGroup.DisplayLayout.MaxRowScrollRegions = 1
        Appearance159.BackColor = System.Drawing.SystemColors.Window
        Appearance159.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxResourceGroup.DisplayLayout.Override.ActiveCellAppearance = Appearance159
        Appearance160.BackColor = System.Drawing.SystemColors.Highlight
        Appearance160.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxResourceGroup.DisplayLayout.Override.ActiveRowAppearance = Appearance160
        Me.cbxResourceGroup.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxResourceGroup.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance161.BackColor = System.Drawing.SystemColors.Window
        Me.cbxResourceGroup.DisplayLayout.Override.CardAreaAppearance = Appearance161
        Appearance162.BorderColor = System.Drawing.Color.Silver
        Appearance162.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxResourceGroup.DisplayLayout.Override.CellAppearance = Appearance162
        Me.cbxResourceGroup.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.cbxResourceGroup.DisplayLayout.Override.CellPadding = 0
        Appearance163.BackColor = System.Drawing.SystemColors.Control
        Appearance163.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance163.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance163.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance163.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxResourceGroup.DisplayLayout.Override.GroupByRowAppearance = Appearance163
        Appearance164.TextHAlignAsString = "Left"
        Me.cbxResourceGroup.DisplayLayout.Override.HeaderAppearance = Appearance164
        Me.cbxResourceGroup.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxResourceGroup.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance165.BackColor = System.Drawing.SystemColors.Window
        Appearance165.BorderColor = System.Drawing.Color.Silver
        Me.cbxResourceGroup.DisplayLayout.Override.RowAppearance = Appearance165
        Me.cbxResourceGroup.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance166.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxResourceGroup.DisplayLayout.Override.TemplateAddRowAppearance = Appearance166
        Me.cbxResourceGroup.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxResourceGroup.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxResourceGroup.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxResourceGroup.Location = New System.Drawing.Point(100, 65)
        Me.cbxResourceGroup.Name = "cbxResourceGroup"
        Me.cbxResourceGroup.Size = New System.Drawing.Size(100, 22)
        Me.cbxResourceGroup.TabIndex = 5
        Me.cbxResourceGroup.Visible = False
        '
        'cbxLeaveReason
        '
        Me.cbxLeaveReason.Location = New System.Drawing.Point(307, 213)
        Me.cbxLeaveReason.Name = "cbxLeaveReason"
        Me.cbxLeaveReason.Size = New System.Drawing.Size(100, 22)
        Me.cbxLeaveReason.TabIndex = 0
        Me.cbxLeaveReason.Visible = False
        '
        'cbxLeaversBillingType
        '
        Me.cbxLeaversBillingType.Location = New System.Drawing.Point(448, 176)
        Me.cbxLeaversBillingType.Name = "cbxLeaversBillingType"
        Me.cbxLeaversBillingType.Size = New System.Drawing.Size(100, 22)
        Me.cbxLeaversBillingType.TabIndex = 21
        Me.cbxLeaversBillingType.Visible = False
        '
        'TabDetails
        '
        Me.TabDetails.Controls.Add(Me.chkDefaultActivityRate)
        Me.TabDetails.Controls.Add(Me.cbxDefaultActivityRate)
        Me.TabDetails.Controls.Add(Me.chkAvailableOnline)
        Me.TabDetails.Controls.Add(Me.txtGroupAddress)
        Me.TabDetails.Controls.Add(Me.lblFaxNo)
        Me.TabDetails.Controls.Add(Me.lblTelNo)
        Me.TabDetails.Controls.Add(Me.txtFaxNo)
        Me.TabDetails.Controls.Add(Me.txtTelNo)
        Me.TabDetails.Controls.Add(Me.lblAddress)
        Me.TabDetails.Controls.Add(Me.lblLedgerCode)
        Me.TabDetails.Controls.Add(Me.chkTeacher)
        Me.TabDetails.Controls.Add(Me.lblDepartment)
        Me.TabDetails.Controls.Add(Me.lblArea)
        Me.TabDetails.Controls.Add(Me.lblFunding)
        Me.TabDetails.Controls.Add(Me.cbxTeacher)
        Me.TabDetails.Controls.Add(Me.cbxDepartment)
        Me.TabDetails.Controls.Add(Me.cbxArea)
        Me.TabDetails.Controls.Add(Me.cbxFunding)
        Me.TabDetails.Controls.Add(Me.cbxLedgerCode)
        Me.TabDetails.Controls.Add(Me.chkGAEnabled)
        Me.TabDetails.Controls.Add(Me.lblVATCode)
        Me.TabDetails.Controls.Add(Me.cbxVATCode)
        Me.TabDetails.Controls.Add(Me.lblBillingType)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
