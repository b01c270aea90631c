Partial Class frmTeacher
    Inherits frmRecordCardBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbActivities")
        Dim ToolbarsManagerTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddActivity")
        Dim ToolbarsManagerTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveActivity")
        Dim ToolbarsManagerTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveUp")
        Dim ToolbarsManagerTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveDown")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddActivity")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveActivity")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveUp")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveDown")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuActivities")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddActivity")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveActivity")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveUp")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MoveDown")
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Data")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Timesheets")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnterTimesheets")
        Dim DockableWindowWrapper1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Timesheets")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnterTimesheets")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnterTimesheets")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab12 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab13 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab14 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab15 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab17 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab18 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Teacher Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Teacher Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pay Scale Effctive Date", Infragistics.Win.DefaultableBoolean.[Default])
        '
        'dgActivities
        '
        Me.dgActivities.Size = New System.Drawing.Size(947, 402)
        Me.dgActivities.TabIndex = 36
        Me.dgActivities.Text = "UltraGrid1"
        '
        'bsTeacherActivities
        '
        Me.bsTeacherActivities.DataSource = GetType(Tortenix.DataObject.Models.tblTeacherActivity)
        '
        '_tabActivities_Toolbars_Dock_Area_Left
        '
        Me._tabActivities_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabActivities_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._tabActivities_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._tabActivities_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabActivities_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 27)
        Me._tabActivities_Toolbars_Dock_Area_Left.Name = "_tabActivities_Toolbars_Dock_Area_Left"
        Me._tabActivities_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 402)
        Me._tabActivities_Toolbars_Dock_Area_Left.ToolbarsManager = Me.Activity
        '
        'Activity
        '
        Me.Activity.DesignerFlags = 1
        Me.Activity.DockWithinContainer = Me.tabActivities
        Me.Activity.ImageListSmall = Me.ImageList1
        Me.Activity.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        ToolbarsManagerTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ToolbarsManagerTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ToolbarsManagerTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ToolbarsManagerTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ToolbarsManagerTool1, ToolbarsManagerTool2, ToolbarsManagerTool3, ToolbarsManagerTool4})
        UltraToolbar1.Text = "tbActivities"
        Me.Activity.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance6.Image = Global.Tortenix.Dashboard.My.Resources.Resources.New32
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance6
        ButtonTool3.SharedPropsInternal.Caption = "Add Activity"
        Appearance7.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Delete32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance7
        ButtonTool4.SharedPropsInternal.Caption = "Remove Activity"
        Appearance8.Image = Global.Tortenix.Dashboard.My.Resources.Resources.ArrowUp32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance8
        ButtonTool5.SharedPropsInternal.Caption = "Move Up"
        Appearance9.Image = Global.Tortenix.Dashboard.My.Resources.Resources.ArrowDown32
        ButtonTool6.SharedPropsInternal.AppearancesLarge.Appearance = Appearance9
        ButtonTool6.SharedPropsInternal.Caption = "Move Down"
        PopupMenuTool2.SharedPropsInternal.Caption = "PopupMenuActivities"
        PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10})
        Me.Activity.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, PopupMenuTool2})
        '
        '_tabActivities_Toolbars_Dock_Area_Right
        '
        Me._tabActivities_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabActivities_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._tabActivities_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._tabActivities_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabActivities_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(947, 27)
        Me._tabActivities_Toolbars_Dock_Area_Right.Name = "_tabActivities_Toolbars_Dock_Area_Right"
        Me._tabActivities_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 402)
        Me._tabActivities_Toolbars_Dock_Area_Right.ToolbarsManager = Me.Activity
        '
        '_tabActivities_Toolbars_Dock_Area_Bottom
        '
        Me._tabActivities_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabActivities_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._tabActivities_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._tabActivities_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabActivities_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 429)
        Me._tabActivities_Toolbars_Dock_Area_Bottom.Name = "_tabActivities_Toolbars_Dock_Area_Bottom"
        Me._tabActivities_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(947, 0)
        Me._tabActivities_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.Activity
        '
        '_tabActivities_Toolbars_Dock_Area_Top
        '
        Me._tabActivities_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabActivities_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._tabActivities_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._tabActivities_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabActivities_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._tabActivities_Toolbars_Dock_Area_Top.Name = "_tabActivities_Toolbars_Dock_Area_Top"
        Me._tabActivities_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(947, 27)
        Me._tabActivities_Toolbars_Dock_Area_Top.ToolbarsManager = Me.Activity
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.TortenixUserPublishProfile1)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(947, 429)
        '
        'TortenixUserPublishProfile1
        '
        Me.TortenixUserPublishProfile1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixUserPublishProfile1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixUserPublishProfile1.Name = "TortenixUserPublishProfile1"
        Me.TortenixUserPublishProfile1.Size = New System.Drawing.Size(947, 429)
        Me.TortenixUserPublishProfile1.TabIndex = 0
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.TortenixUserAccess)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(947, 429)
        '
        'TortenixUserAccess
        '
        Me.TortenixUserAccess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixUserAccess.Location = New System.Drawing.Point(0, 0)
        Me.TortenixUserAccess.Modified = False
        Me.TortenixUserAccess.Name = "TortenixUserAccess"
        Me.TortenixUserAccess.Size = New System.Drawing.Size(947, 429)
        Me.TortenixUserAccess.TabIndex = 0
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.TortenixContactListMembership1)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(947, 429)
        '
        'TortenixContactListMembership1
        '
        Me.TortenixContactListMembership1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixContactListMembership1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixContactListMembership1.Name = "TortenixContactListMembership1"
        Me.TortenixContactListMembership1.Size = New System.Drawing.Size(947, 429)
        Me.TortenixContactListMembership1.TabIndex = 0
        '
        'TabTimesheets
        '
        Me.TabTimesheets.Controls.Add(Me.TabTimesheets_Fill_Panel)
        Me.TabTimesheets.Controls.Add(Me._TabTimesheets_Toolbars_Dock_Area_Left)
        Me.TabTimesheets.Controls.Add(Me._TabTimesheets_Toolbars_Dock_Area_Right)
        Me.TabTimesheets.Controls.Add(Me._TabTimesheets_Toolbars_Dock_Area_Bottom)
        Me.TabTimesheets.Controls.Add(Me._TabTimesheets_Toolbars_Dock_Area_Top)
        Me.TabTimesheets.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabTimesheets.Name = "TabTimesheets"
        Me.TabTimesheets.Size = New System.Drawing.Size(947, 429)
        '
        'TabTimesheets_Fill_Panel
        '
        Me.TabTimesheets_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabTimesheets_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabTimesheets_Fill_Panel.Location = New System.Drawing.Point(0, 204)
        Me.TabTimesheets_Fill_Panel.Name = "TabTimesheets_Fill_Panel"
        Me.TabTimesheets_Fill_Panel.Size = New System.Drawing.Size(947, 225)
        Me.InboxControlStyler1.SetStyleSettings(Me.TabTimesheets_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.TabTimesheets_Fill_Panel.TabIndex = 0
        '
        '_TabTimesheets_Toolbars_Dock_Area_Left
        '
        Me._TabTimesheets_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TabTimesheets_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TabTimesheets_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TabTimesheets_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TabTimesheets_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 204)
        Me._TabTimesheets_Toolbars_Dock_Area_Left.Name = "_TabTimesheets_Toolbars_Dock_Area_Left"
        Me._TabTimesheets_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 225)
        Me._TabTimesheets_Toolbars_Dock_Area_Left.ToolbarsManager = Me.Timesheets
        '
        'Timesheets
        '
        Me.Timesheets.DesignerFlags = 1
        Me.Timesheets.DockWithinContainer = Me.TabTimesheets
        Me.Timesheets.Office2007UICompatibility = False
        RibbonTab1.Caption = "Data"
        RibbonGroup1.Caption = "Timesheets"
        ButtonTool13.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool13})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.Timesheets.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.Timesheets.Ribbon.Visible = True
        Me.Timesheets.ShowFullMenusDelay = 500
        DockableWindowWrapper1.DockedColumn = 0
        DockableWindowWrapper1.DockedRow = 0
        DockableWindowWrapper1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool15})
        DockableWindowWrapper1.Text = "Timesheets"
        Me.Timesheets.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {DockableWindowWrapper1})
        Me.Timesheets.ToolbarSettings.UseLargeImages = Infragistics.Win.DefaultableBoolean.[True]
        Appearance10.Image = Global.Tortenix.Dashboard.My.Resources.Resources.TeacherTimesheet32
        ButtonTool14.SharedPropsInternal.AppearancesLarge.Appearance = Appearance10
        Appearance11.Image = Global.Tortenix.Dashboard.My.Resources.Resources.TeacherTimesheet16
        ButtonTool14.SharedPropsInternal.AppearancesSmall.Appearance = Appearance11
        ButtonTool14.SharedPropsInternal.Caption = "Enter Timesheets"
        ButtonTool14.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Me.Timesheets.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool14})
        '
        '_TabTimesheets_Toolbars_Dock_Area_Right
        '
        Me._TabTimesheets_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TabTimesheets_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TabTimesheets_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TabTimesheets_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TabTimesheets_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(947, 204)
        Me._TabTimesheets_Toolbars_Dock_Area_Right.Name = "_TabTimesheets_Toolbars_Dock_Area_Right"
        Me._TabTimesheets_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 225)
        Me._TabTimesheets_Toolbars_Dock_Area_Right.ToolbarsManager = Me.Timesheets
        '
        '_TabTimesheets_Toolbars_Dock_Area_Bottom
        '
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 429)
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom.Name = "_TabTimesheets_Toolbars_Dock_Area_Bottom"
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(947, 0)
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.Timesheets
        '
        '_TabTimesheets_Toolbars_Dock_Area_Top
        '
        Me._TabTimesheets_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TabTimesheets_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TabTimesheets_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TabTimesheets_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TabTimesheets_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TabTimesheets_Toolbars_Dock_Area_Top.Name = "_TabTimesheets_Toolbars_Dock_Area_Top"
        Me._TabTimesheets_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(947, 204)
        Me._TabTimesheets_Toolbars_Dock_Area_Top.ToolbarsManager = Me.Timesheets
        '
        'tabTeacherPayments
        '
        Me.tabTeacherPayments.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabTeacherPayments.Name = "tabTeacherPayments"
        Me.tabTeacherPayments.Size = New System.Drawing.Size(947, 429)
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.htmlBio)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(947, 429)
        '
        'htmlBio
        '
        Me.htmlBio.BodyBackgroundColor = System.Drawing.Color.White
        Me.htmlBio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.htmlBio.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.htmlBio.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.htmlBio.FontName = Nothing
        Me.htmlBio.Html = "<HTML></HTML>" & Global.Microsoft.VisualBasic.ChrW(0)
        Me.htmlBio.HTMLFileLocation = ""
        Me.htmlBio.Location = New System.Drawing.Point(0, 0)
        Me.htmlBio.Name = "htmlBio"
        Me.htmlBio.ProcessInlineImages = Tortenix.CoreV4.ProcessInlineImages.Never
        Me.htmlBio.ShowFieldOptions = False
        Me.htmlBio.ShowTextLibrary = False
        Me.htmlBio.Size = New System.Drawing.Size(947, 429)
        Me.htmlBio.TabIndex = 0
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.TortenixResourceHireLoan1)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(947, 429)
        '
        'TortenixResourceHireLoan1
        '
        Me.TortenixResourceHireLoan1.CurrentHiresOnly = False
        Me.TortenixResourceHireLoan1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixResourceHireLoan1.HasChanges = False
        Me.TortenixResourceHireLoan1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixResourceHireLoan1.Name = "TortenixResourceHireLoan1"
        Me.TortenixResourceHireLoan1.Size = New System.Drawing.Size(947, 429)
        Me.TortenixResourceHireLoan1.TabIndex = 0
        '
        'tabPayments
        '
        Me.tabPayments.Controls.Add(Me.TortenixTeacherPayment1)
        Me.tabPayments.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPayments.Name = "tabPayments"
        Me.tabPayments.Size = New System.Drawing.Size(875, 401)
        '
        'TortenixTeacherPayment1
        '
        Me.TortenixTeacherPayment1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixTeacherPayment1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixTeacherPayment1.Name = "TortenixTeacherPayment1"
        Me.TortenixTeacherPayment1.Size = New System.Drawing.Size(875, 401)
        Me.TortenixTeacherPayment1.TabIndex = 0
        '
        'TabOtherInfo
        '
        Me.TabOtherInfo.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabOtherInfo.Name = "TabOtherInfo"
        Me.TabOtherInfo.Size = New System.Drawing.Size(984, 408)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(937, 516)
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1013, 542)
        '
        'tabControl
        '
        Me.tabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabControl.Controls.Add(Me.TabDetails)
        Me.tabControl.Controls.Add(Me.TabPayDetails)
        Me.tabControl.Controls.Add(Me.tabSchedule)
        Me.tabControl.Controls.Add(Me.TabNotes)
        Me.tabControl.Controls.Add(Me.TabCorrespondence)
        Me.tabControl.Controls.Add(Me.tabActivities)
        Me.tabControl.Controls.Add(Me.tabPayScales)
        Me.tabControl.Controls.Add(Me.UltraTabPageControl5)
        Me.tabControl.Controls.Add(Me.UltraTabPageControl6)
        Me.tabControl.Controls.Add(Me.QualificationsTab)
        Me.tabControl.Controls.Add(Me.UltraTabPageControl2)
        Me.tabControl.Controls.Add(Me.TabTimesheets)
        Me.tabControl.Controls.Add(Me.tabTeacherPayments)
        Me.tabControl.Controls.Add(Me.UltraTabPageControl8)
        Me.tabControl.Controls.Add(Me.UltraTabPageControl9)
        Me.tabControl.Controls.Add(Me.UltraTabPageControl10)
        Me.tabControl.Location = New System.Drawing.Point(0, 35)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabControl.Size = New System.Drawing.Size(951, 455)
        Me.tabControl.TabIndex = 0
        UltraTab1.Key = "Details"
        UltraTab1.TabPage = Me.TabDetails
        UltraTab1.Text = "Details"
        UltraTab2.Key = "Schedule"
        UltraTab2.TabPage = Me.tabSchedule
        UltraTab2.Text = "Schedule"
        UltraTab10.Key = "Events"
        UltraTab10.TabPage = Me.UltraTabPageControl9
        UltraTab10.Text = "Events"
        UltraTab3.Key = "TeacherPayDetailsTab"
        UltraTab3.TabPage = Me.TabPayDetails
        UltraTab3.Text = "Pay Details"
        UltraTab4.Key = "TeacherPayScalesTab"
        UltraTab4.TabPage = Me.tabPayScales
        UltraTab4.Text = "Pay Scales"
        UltraTab5.Key = "Qualifications"
        UltraTab5.TabPage = Me.QualificationsTab
        UltraTab5.Text = "Qualifications"
        UltraTab6.Key = "Notes"
        UltraTab6.TabPage = Me.TabNotes
        UltraTab6.Text = "Notes"
        UltraTab11.Key = "Correspondence"
        UltraTab11.TabPage = Me.TabCorrespondence
        UltraTab11.Text = "Correspondence"
        UltraTab12.Key = "TeacherActivityTab"
        UltraTab12.TabPage = Me.tabActivities
        UltraTab12.Text = "Activities"
        UltraTab13.Key = "Profile"
        UltraTab13.TabPage = Me.UltraTabPageControl5
        UltraTab13.Text = "Profile"
        UltraTab14.Key = "Access"
        UltraTab14.TabPage = Me.UltraTabPageControl6
        UltraTab14.Text = "Access"
        UltraTab15.Key = "ContactLists"
        UltraTab15.TabPage = Me.UltraTabPageControl2
        UltraTab15.Text = "Contact Lists"
        UltraTab16.Key = "Timesheets"
        UltraTab16.TabPage = Me.TabTimesheets
        UltraTab16.Text = "Timesheets"
        UltraTab16.Visible = False
        UltraTab9.Key = "Payments"
        UltraTab9.TabPage = Me.tabTeacherPayments
        UltraTab9.Text = "Payments"
        UltraTab17.Key = "Bio"
        UltraTab17.TabPage = Me.UltraTabPageControl8
        UltraTab17.Text = "Bio"
        UltraTab18.Key = "Hire"
        UltraTab18.TabPage = Me.UltraTabPageControl10
        UltraTab18.Text = "Hire"
        Me.tabControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab10, UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab11, UltraTab12, UltraTab13, UltraTab14, UltraTab15, UltraTab16, UltraTab9, UltraTab17, UltraTab18})
        Me.tabControl.TabStop = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(947, 429)
        '
        'mnuDeleteActivity
        '
        Me.mnuDeleteActivity.Index = -1
        Me.mnuDeleteActivity.Text = ""
        '
        'mnuUpActivity
        '
        Me.mnuUpActivity.Index = -1
        Me.mnuUpActivity.Text = ""
        '
        'mnuDownActivity
        '
        Me.mnuDownActivity.Index = -1
        Me.mnuDownActivity.Text = ""
        '
        'lblTeacher
        '
        Appearance13.TextHAlignAsString = "Right"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblTeacher.Appearance = Appearance13
        Me.lblTeacher.Location = New System.Drawing.Point(4, 6)
        Me.lblTeacher.Name = "lblTeacher"
        Me.lblTeacher.Size = New System.Drawing.Size(106, 23)
        Me.lblTeacher.TabIndex = 1
        Me.lblTeacher.Text = "Teacher Name:"
        UltraToolTipInfo1.ToolTipTextFormatted = "Type a name for this teacher.<br/>There's room for a first name, <br/>a middle nam" &
    "e and a last name."
        UltraToolTipInfo1.ToolTipTitle = "Teacher Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblTeacher, UltraToolTipInfo1)
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(941, 542)
        '
        'txtTeacherName
        '
        Me.txtTeacherName.AllowSwitch = False
        Me.txtTeacherName.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PadlockExtender1.SetEnablePadlock(Me.txtTeacherName, Tortenix.CoreV4.EnableType.InWrite)
        Me.txtTeacherName.FirstName = Nothing
        Me.txtTeacherName.LastName = Nothing
        Me.txtTeacherName.Location = New System.Drawing.Point(116, 6)
        Me.txtTeacherName.MiddleName = Nothing
        Me.txtTeacherName.Name = "txtTeacherName"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtTeacherName, 0)
        Me.txtTeacherName.PupilDOBRequiredForExternalLookup = False
        Me.txtTeacherName.Size = New System.Drawing.Size(250, 22)
        Me.txtTeacherName.TabIndex = 5
        Me.txtTeacherName.Title = Nothing
        UltraToolTipInfo2.ToolTipTextFormatted = "Type a name for this teacher.<br/>There's room for a first name, <br/>a middle nam" &
    "e and a last name."
        UltraToolTipInfo2.ToolTipTitle = "Teacher Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTeacherName, UltraToolTipInfo2)
        Me.txtTeacherName.UseExternalLookup = False
        Me.txtTeacherName.UseTitle = True
        '
        'dtpPayScaleEffectiveDate
        '
        Me.dtpPayScaleEffectiveDate.Location = New System.Drawing.Point(438, 7)
        Me.dtpPayScaleEffectiveDate.Name = "dtpPayScaleEffectiveDate"
        Me.dtpPayScaleEffectiveDate.Size = New System.Drawing.Size(101, 21)
        Me.dtpPayScaleEffectiveDate.TabIndex = 0
        Me.dtpPayScaleEffectiveDate.TabStop = False
        UltraToolTipInfo3.ToolTipTextFormatted = "Select the date on which <br/>a new pay scale will begin."
        UltraToolTipInfo3.ToolTipTitle = "Pay Scale Effctive Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpPayScaleEffectiveDate, UltraToolTipInfo3)
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me.frmBase_Fill_Panel
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 510)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(951, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 510)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(951, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 510)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(951, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'frmTeacher
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(951, 699)
        Me.Name = "frmTeacher"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Teachers"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPayScale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFromAssessment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxToAssessment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabDetails.ResumeLayout(False)
        Me.TabDetails.PerformLayout()
        CType(Me.txtLandLine2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLineManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLineManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWebSiteUrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJobTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKnownAs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFaculty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxGeographicalArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEMailAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobileTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLandLine1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSchedule.ResumeLayout(False)
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.TabPayDetails.ResumeLayout(False)
        Me.TabPayDetails.PerformLayout()
        CType(Me.txtBankAccountName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankAccountNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPoliceCheckRef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxEmploymentStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxEmploymentStatus.ResumeLayout(False)
        CType(Me.optEmploymentStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContractFTE.ResumeLayout(False)
        Me.pnlContractFTE.PerformLayout()
        CType(Me.dtpFTEDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxContract, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgFTE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsFTE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQualifiedTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayReference, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTravelBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDfEENo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNINumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinimumHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaximumHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxPaycode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPaycode.ResumeLayout(False)
        Me.gbxPaycode.PerformLayout()
        CType(Me.txtExpenseCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSickPayCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBackPayCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPayScales.ResumeLayout(False)
        Me.tabPayScales.PerformLayout()
        CType(Me.dgPayScales, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTeacherPayScale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PayScales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.QualificationsTab.ResumeLayout(False)
        Me.QualificationsTab_Fill_Panel.ResumeLayout(False)
        CType(Me.dgQualification, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTeacherQualification, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Qualifications, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabNotes.ResumeLayout(False)
        Me.tabActivities.ResumeLayout(False)
        Me.UltraTabPageControl6_Fill_Panel.ResumeLayout(False)
        Me.UltraTabPageControl6_Fill_Panel.PerformLayout()
        CType(Me.dgActivities, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTeacherActivities, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Activity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.TabTimesheets.ResumeLayout(False)
        CType(Me.Timesheets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.UltraTabPageControl10.ResumeLayout(False)
        Me.tabPayments.ResumeLayout(False)
        CType(Me.tabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControl.ResumeLayout(False)
        CType(Me.dtpPayScaleEffectiveDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
