<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResourceAssignment
    Inherits Tortenix.Dashboard.frmEditBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("dtoResourceLookup", -1)
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ID")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceTypeDsc")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RefID")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SerialNo")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceStatus")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceStatusText")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Make")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Model")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceType")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DisposedOfReason")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceLocationDsc")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HireContactName")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SchoolPupilHirePupilName")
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
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Resources")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddResources")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddResources")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me._tabPayScales_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._tabPayScales_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._tabPayScales_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._tabPayScales_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.bsResourceAssignment = New System.Windows.Forms.BindingSource(Me.components)
        Me.dgAssignment = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.tbAssignments = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.frmBase_Fill_Panel_Fill_Panel = New Infragistics.Win.Misc.UltraPanel
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.chkReturnDue = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkDateReturned = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkDateProvided = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.dtpReturnDue = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.dtpReturned = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.dtpProvided = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsResourceAssignment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgAssignment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbAssignments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmBase_Fill_Panel_Fill_Panel.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.chkReturnDue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDateReturned, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDateProvided, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReturnDue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReturned, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpProvided, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.frmBase_Fill_Panel_Fill_Panel)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(692, 375)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.WindowsVista
        Me.UltraToolTipManager1.ToolTipTitle = "Area"
        '
        '_tabPayScales_Toolbars_Dock_Area_Top
        '
        Me._tabPayScales_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabPayScales_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._tabPayScales_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._tabPayScales_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabPayScales_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 162)
        Me._tabPayScales_Toolbars_Dock_Area_Top.Name = "_tabPayScales_Toolbars_Dock_Area_Top"
        Me._tabPayScales_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(692, 0)
        '
        '_tabPayScales_Toolbars_Dock_Area_Bottom
        '
        Me._tabPayScales_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabPayScales_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._tabPayScales_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._tabPayScales_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabPayScales_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 537)
        Me._tabPayScales_Toolbars_Dock_Area_Bottom.Name = "_tabPayScales_Toolbars_Dock_Area_Bottom"
        Me._tabPayScales_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(692, 0)
        '
        '_tabPayScales_Toolbars_Dock_Area_Left
        '
        Me._tabPayScales_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabPayScales_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._tabPayScales_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._tabPayScales_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabPayScales_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._tabPayScales_Toolbars_Dock_Area_Left.Name = "_tabPayScales_Toolbars_Dock_Area_Left"
        Me._tabPayScales_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 375)
        '
        '_tabPayScales_Toolbars_Dock_Area_Right
        '
        Me._tabPayScales_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabPayScales_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._tabPayScales_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._tabPayScales_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabPayScales_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(692, 162)
        Me._tabPayScales_Toolbars_Dock_Area_Right.Name = "_tabPayScales_Toolbars_Dock_Area_Right"
        Me._tabPayScales_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 375)
        '
        'bsResourceAssignment
        '
        Me.bsResourceAssignment.DataSource = GetType(Global.Tortenix.DataObject.dtoResourceLookup)
        '
        'dgAssignment
        '
        Me.dgAssignment.DataSource = Me.bsResourceAssignment
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgAssignment.DisplayLayout.Appearance = Appearance1
        Me.dgAssignment.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn11.Header.VisiblePosition = 3
        UltraGridColumn11.Hidden = True
        UltraGridColumn11.Width = 16
        UltraGridColumn4.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn4.Header.Caption = "Resource Type"
        UltraGridColumn4.Header.VisiblePosition = 0
        UltraGridColumn4.Width = 121
        UltraGridColumn12.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn12.Header.Caption = "Ref ID"
        UltraGridColumn12.Header.VisiblePosition = 1
        UltraGridColumn12.Width = 281
        UltraGridColumn13.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn13.Header.Caption = "Serial No"
        UltraGridColumn13.Header.VisiblePosition = 2
        UltraGridColumn13.Width = 288
        UltraGridColumn14.Header.VisiblePosition = 4
        UltraGridColumn14.Hidden = True
        UltraGridColumn14.Width = 68
        UltraGridColumn5.Header.VisiblePosition = 5
        UltraGridColumn5.Hidden = True
        UltraGridColumn5.Width = 76
        UltraGridColumn15.Header.VisiblePosition = 6
        UltraGridColumn15.Hidden = True
        UltraGridColumn15.Width = 51
        UltraGridColumn16.Header.VisiblePosition = 7
        UltraGridColumn16.Hidden = True
        UltraGridColumn16.Width = 55
        UltraGridColumn17.Header.VisiblePosition = 10
        UltraGridColumn17.Hidden = True
        UltraGridColumn17.Width = 237
        UltraGridColumn18.Header.VisiblePosition = 8
        UltraGridColumn18.Hidden = True
        UltraGridColumn18.Width = 55
        UltraGridColumn6.Header.VisiblePosition = 9
        UltraGridColumn6.Hidden = True
        UltraGridColumn6.Width = 72
        UltraGridColumn19.Header.VisiblePosition = 11
        UltraGridColumn19.Hidden = True
        UltraGridColumn19.Width = 43
        UltraGridColumn20.Header.VisiblePosition = 12
        UltraGridColumn20.Hidden = True
        UltraGridColumn20.Width = 57
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn11, UltraGridColumn4, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn5, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn6, UltraGridColumn19, UltraGridColumn20})
        Me.dgAssignment.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgAssignment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgAssignment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.dgAssignment.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgAssignment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.dgAssignment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgAssignment.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.dgAssignment.DisplayLayout.MaxBandDepth = 1
        Me.dgAssignment.DisplayLayout.MaxColScrollRegions = 1
        Me.dgAssignment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgAssignment.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgAssignment.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.dgAssignment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgAssignment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.dgAssignment.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgAssignment.DisplayLayout.Override.CellAppearance = Appearance8
        Me.dgAssignment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgAssignment.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.dgAssignment.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.dgAssignment.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.dgAssignment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgAssignment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.dgAssignment.DisplayLayout.Override.RowAppearance = Appearance11
        Me.dgAssignment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgAssignment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.dgAssignment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgAssignment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgAssignment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAssignment.Location = New System.Drawing.Point(0, 0)
        Me.dgAssignment.Name = "dgAssignment"
        Me.dgAssignment.Size = New System.Drawing.Size(692, 238)
        Me.dgAssignment.TabIndex = 0
        Me.dgAssignment.Text = "UltraGrid1"
        '
        'tbAssignments
        '
        Me.tbAssignments.DesignerFlags = 1
        Me.tbAssignments.DockWithinContainer = Me.frmBase_Fill_Panel
        Me.tbAssignments.Office2007UICompatibility = False
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "Resources"
        ButtonTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbAssignments.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbAssignments.ShowFullMenusDelay = 500
        Appearance13.Image = My.Resources.Resources.AddResourceHireLoan32
        ButtonTool1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance13
        Appearance14.Image = My.Resources.Resources.AddResourceHireLoan16
        ButtonTool1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance14
        ButtonTool1.SharedPropsInternal.Caption = "Create Assignments"
        Me.tbAssignments.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1})
        '
        'frmBase_Fill_Panel_Fill_Panel
        '
        Me.frmBase_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.frmBase_Fill_Panel_Fill_Panel.Name = "frmBase_Fill_Panel_Fill_Panel"
        Me.frmBase_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(692, 375)
        Me.frmBase_Fill_Panel_Fill_Panel.TabIndex = 0
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 375)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbAssignments
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(692, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 375)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbAssignments
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(692, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbAssignments
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 375)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(692, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbAssignments
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkReturnDue)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkDateReturned)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkDateProvided)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtpReturnDue)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtpReturned)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtpProvided)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgAssignment)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.Size = New System.Drawing.Size(692, 375)
        Me.SplitContainer1.SplitterDistance = 133
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.TabIndex = 5
        '
        'chkReturnDue
        '
        Me.chkReturnDue.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkReturnDue.Location = New System.Drawing.Point(50, 58)
        Me.chkReturnDue.Name = "chkReturnDue"
        Me.chkReturnDue.Size = New System.Drawing.Size(115, 20)
        Me.chkReturnDue.TabIndex = 5
        Me.chkReturnDue.Text = "Date Return Due:"
        '
        'chkDateReturned
        '
        Me.chkDateReturned.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDateReturned.Location = New System.Drawing.Point(50, 84)
        Me.chkDateReturned.Name = "chkDateReturned"
        Me.chkDateReturned.Size = New System.Drawing.Size(115, 20)
        Me.chkDateReturned.TabIndex = 4
        Me.chkDateReturned.Text = "Date Returned:"
        '
        'chkDateProvided
        '
        Me.chkDateProvided.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDateProvided.Checked = True
        Me.chkDateProvided.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDateProvided.Location = New System.Drawing.Point(50, 32)
        Me.chkDateProvided.Name = "chkDateProvided"
        Me.chkDateProvided.Size = New System.Drawing.Size(115, 20)
        Me.chkDateProvided.TabIndex = 3
        Me.chkDateProvided.Text = "Date Provided:"
        '
        'dtpReturnDue
        '
        Me.dtpReturnDue.Location = New System.Drawing.Point(184, 58)
        Me.dtpReturnDue.Name = "dtpReturnDue"
        Me.dtpReturnDue.Size = New System.Drawing.Size(90, 21)
        Me.dtpReturnDue.TabIndex = 2
        Me.dtpReturnDue.Visible = False
        '
        'dtpReturned
        '
        Me.dtpReturned.Location = New System.Drawing.Point(184, 84)
        Me.dtpReturned.Name = "dtpReturned"
        Me.dtpReturned.Size = New System.Drawing.Size(90, 21)
        Me.dtpReturned.TabIndex = 1
        Me.dtpReturned.Visible = False
        '
        'dtpProvided
        '
        Me.dtpProvided.Location = New System.Drawing.Point(184, 32)
        Me.dtpProvided.Name = "dtpProvided"
        Me.dtpProvided.Size = New System.Drawing.Size(90, 21)
        Me.dtpProvided.TabIndex = 0
        '
        'frmResourceAssignment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(692, 562)
        Me.Controls.Add(Me._tabPayScales_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._tabPayScales_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._tabPayScales_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._tabPayScales_Toolbars_Dock_Area_Top)
        Me.Name = "frmResourceAssignment"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Resource Assignments"
        Me.Controls.SetChildIndex(Me._tabPayScales_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._tabPayScales_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._tabPayScales_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._tabPayScales_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmBase_Fill_Panel, 0)
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsResourceAssignment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgAssignment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbAssignments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmBase_Fill_Panel_Fill_Panel.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.chkReturnDue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDateReturned, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDateProvided, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReturnDue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReturned, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpProvided, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents _tabPayScales_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _tabPayScales_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _tabPayScales_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _tabPayScales_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents bsResourceAssignment As System.Windows.Forms.BindingSource
    Friend WithEvents dgAssignment As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents frmBase_Fill_Panel_Fill_Panel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tbAssignments As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents chkReturnDue As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDateReturned As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDateProvided As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtpReturnDue As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpReturned As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpProvided As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
