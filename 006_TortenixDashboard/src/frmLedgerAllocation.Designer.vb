<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLedgerAllocation
    Inherits Tortenix.Dashboard.frmEditBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("AllocationItem", -1)
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransType", -1, 32278001)
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransID")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransNo")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransLineID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransLineNo")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LineValue")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidValue")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Outstanding")
        Dim UltraGridColumn99 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Narrative")
        Dim UltraGridColumn100 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LedgerAllocationList")
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("LedgerAllocationList", 0)
        Dim UltraGridColumn101 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LedgerAllocationID")
        Dim UltraGridColumn108 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebitTransType")
        Dim UltraGridColumn102 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebitTransID")
        Dim UltraGridColumn103 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebitTransLineID")
        Dim UltraGridColumn104 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreditTransType")
        Dim UltraGridColumn105 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreditTransID")
        Dim UltraGridColumn106 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreditTransLineID")
        Dim UltraGridColumn107 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Amount")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransType", 0, 32278001)
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransNo", 1)
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransLineNo", 2)
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AllocationAmount", 3)
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueList13 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(32278001)
        Dim ValueListItem1543 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem1544 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem1545 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem1546 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Allocation")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Allocation")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddLineAllocation")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveLineAllocation")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddLineAllocation")
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveLineAllocation")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("AllocationItem", -1)
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransType", -1, 31836938)
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransID")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransNo")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransLineID")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransLineNo")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LineValue")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidValue")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Outstanding")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Narrative")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LedgerAllocationList")
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("LedgerAllocationList", 0)
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LedgerAllocationID")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebitTransType")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebitTransID")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebitTransLineID")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreditTransType")
        Dim UltraGridColumn87 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreditTransID")
        Dim UltraGridColumn88 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreditTransLineID")
        Dim UltraGridColumn89 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Amount")
        Dim UltraGridColumn90 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(31836938)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.bsAllocationItemsSecondary = New System.Windows.Forms.BindingSource(Me.components)
        Me.Panel2_Fill_Panel = New System.Windows.Forms.Panel()
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.dgAllocationItemsPrimary = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraCalcManager1 = New Infragistics.Win.UltraWinCalcManager.UltraCalcManager(Me.components)
        Me.bsAllocationItemsPrimary = New System.Windows.Forms.BindingSource(Me.components)
        Me.tbAllocation = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.dgAllocationItemsSecondary = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsAllocationItemsSecondary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2_Fill_Panel.SuspendLayout()
        CType(Me.dgAllocationItemsPrimary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraCalcManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsAllocationItemsPrimary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbAllocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.dgAllocationItemsSecondary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.SplitContainer3)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1188, 401)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'bsAllocationItemsSecondary
        '
        Me.bsAllocationItemsSecondary.DataSource = GetType(Tortenix.Dashboard.frmLedgerAllocation.AllocationItem)
        '
        'Panel2_Fill_Panel
        '
        Me.Panel2_Fill_Panel.Controls.Add(Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.Panel2_Fill_Panel.Controls.Add(Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.Panel2_Fill_Panel.Controls.Add(Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.Panel2_Fill_Panel.Controls.Add(Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.Panel2_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel2_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.Panel2_Fill_Panel.Name = "Panel2_Fill_Panel"
        Me.Panel2_Fill_Panel.Size = New System.Drawing.Size(829, 146)
        Me.InboxControlStyler1.SetStyleSettings(Me.Panel2_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Panel2_Fill_Panel.TabIndex = 0
        '
        '_Panel2_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Floating
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_Panel2_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(829, 146)
        '
        '_Panel2_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Floating
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(0, 0)
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_Panel2_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(829, 146)
        '
        '_Panel2_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Floating
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_Panel2_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(829, 146)
        '
        '_Panel2_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Floating
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 0)
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_Panel2_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._Panel2_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(829, 146)
        '
        'dgAllocationItemsPrimary
        '
        Me.dgAllocationItemsPrimary.CalcManager = Me.UltraCalcManager1
        Me.dgAllocationItemsPrimary.DataSource = Me.bsAllocationItemsPrimary
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgAllocationItemsPrimary.DisplayLayout.Appearance = Appearance2
        Me.dgAllocationItemsPrimary.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn8.Header.Caption = "Type"
        UltraGridColumn8.Header.VisiblePosition = 0
        UltraGridColumn9.Header.VisiblePosition = 5
        UltraGridColumn9.Hidden = True
        UltraGridColumn10.Header.Caption = "No"
        UltraGridColumn10.Header.VisiblePosition = 1
        UltraGridColumn13.Header.VisiblePosition = 6
        UltraGridColumn13.Hidden = True
        UltraGridColumn6.Header.Caption = "Line No"
        UltraGridColumn6.Header.VisiblePosition = 2
        UltraGridColumn11.Format = "c"
        UltraGridColumn11.Header.Caption = "Value"
        UltraGridColumn11.Header.VisiblePosition = 3
        UltraGridColumn12.Format = "c"
        UltraGridColumn12.Header.VisiblePosition = 7
        UltraGridColumn12.Hidden = True
        UltraGridColumn7.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn7.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn7.Format = "c"
        UltraGridColumn7.Formula = "[LineValue] + [PaidValue]"
        UltraGridColumn7.Header.VisiblePosition = 4
        UltraGridColumn7.Width = 72
        UltraGridColumn99.Header.VisiblePosition = 8
        UltraGridColumn100.Header.VisiblePosition = 9
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn13, UltraGridColumn6, UltraGridColumn11, UltraGridColumn12, UltraGridColumn7, UltraGridColumn99, UltraGridColumn100})
        UltraGridBand2.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        UltraGridBand2.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn101.Header.VisiblePosition = 0
        UltraGridColumn101.Hidden = True
        UltraGridColumn108.Header.VisiblePosition = 1
        UltraGridColumn108.Hidden = True
        UltraGridColumn102.Header.VisiblePosition = 3
        UltraGridColumn102.Hidden = True
        UltraGridColumn103.Header.VisiblePosition = 2
        UltraGridColumn103.Hidden = True
        UltraGridColumn104.Header.VisiblePosition = 5
        UltraGridColumn104.Hidden = True
        UltraGridColumn105.Header.VisiblePosition = 7
        UltraGridColumn105.Hidden = True
        UltraGridColumn106.Header.VisiblePosition = 4
        UltraGridColumn106.Hidden = True
        UltraGridColumn107.Header.VisiblePosition = 11
        UltraGridColumn107.Hidden = True
        UltraGridColumn30.Header.VisiblePosition = 6
        UltraGridColumn30.Hidden = True
        UltraGridColumn1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn1.DataType = GetType(Short)
        UltraGridColumn1.Header.Caption = "Type"
        UltraGridColumn1.Header.VisiblePosition = 8
        UltraGridColumn2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn2.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn2.DataType = GetType(Integer)
        UltraGridColumn2.Header.Caption = "No"
        UltraGridColumn2.Header.VisiblePosition = 9
        UltraGridColumn5.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn5.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn5.DataType = GetType(Integer)
        UltraGridColumn5.Header.Caption = "Line No"
        UltraGridColumn5.Header.VisiblePosition = 10
        UltraGridColumn4.DataType = GetType(Decimal)
        UltraGridColumn4.Format = "c"
        UltraGridColumn4.Header.Caption = "Amount"
        UltraGridColumn4.Header.VisiblePosition = 12
        UltraGridColumn4.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn101, UltraGridColumn108, UltraGridColumn102, UltraGridColumn103, UltraGridColumn104, UltraGridColumn105, UltraGridColumn106, UltraGridColumn107, UltraGridColumn30, UltraGridColumn1, UltraGridColumn2, UltraGridColumn5, UltraGridColumn4})
        Me.dgAllocationItemsPrimary.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgAllocationItemsPrimary.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.dgAllocationItemsPrimary.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgAllocationItemsPrimary.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance20.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance20.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance20.BorderColor = System.Drawing.SystemColors.Window
        Me.dgAllocationItemsPrimary.DisplayLayout.GroupByBox.Appearance = Appearance20
        Appearance54.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgAllocationItemsPrimary.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance54
        Me.dgAllocationItemsPrimary.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgAllocationItemsPrimary.DisplayLayout.GroupByBox.Hidden = True
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance13.BackColor2 = System.Drawing.SystemColors.Control
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance13.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgAllocationItemsPrimary.DisplayLayout.GroupByBox.PromptAppearance = Appearance13
        Me.dgAllocationItemsPrimary.DisplayLayout.MaxColScrollRegions = 1
        Me.dgAllocationItemsPrimary.DisplayLayout.MaxRowScrollRegions = 1
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgAllocationItemsPrimary.DisplayLayout.Override.ActiveCellAppearance = Appearance14
        Appearance15.BackColor = System.Drawing.SystemColors.Highlight
        Appearance15.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgAllocationItemsPrimary.DisplayLayout.Override.ActiveRowAppearance = Appearance15
        Me.dgAllocationItemsPrimary.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        Me.dgAllocationItemsPrimary.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgAllocationItemsPrimary.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Me.dgAllocationItemsPrimary.DisplayLayout.Override.CardAreaAppearance = Appearance17
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Appearance23.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgAllocationItemsPrimary.DisplayLayout.Override.CellAppearance = Appearance23
        Me.dgAllocationItemsPrimary.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgAllocationItemsPrimary.DisplayLayout.Override.CellPadding = 0
        Appearance16.BackColor = System.Drawing.SystemColors.Control
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.dgAllocationItemsPrimary.DisplayLayout.Override.GroupByRowAppearance = Appearance16
        Appearance18.TextHAlignAsString = "Left"
        Me.dgAllocationItemsPrimary.DisplayLayout.Override.HeaderAppearance = Appearance18
        Me.dgAllocationItemsPrimary.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgAllocationItemsPrimary.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.Color.Silver
        Me.dgAllocationItemsPrimary.DisplayLayout.Override.RowAppearance = Appearance19
        Me.dgAllocationItemsPrimary.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance22.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgAllocationItemsPrimary.DisplayLayout.Override.TemplateAddRowAppearance = Appearance22
        Me.dgAllocationItemsPrimary.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgAllocationItemsPrimary.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        ValueList13.Key = "vlTransType"
        ValueListItem1543.DataValue = CType(110, Short)
        ValueListItem1543.DisplayText = "Invoice"
        ValueListItem1544.DataValue = CType(120, Short)
        ValueListItem1544.DisplayText = "Credit"
        ValueListItem1545.DataValue = CType(520, Short)
        ValueListItem1545.DisplayText = "Receipt"
        ValueListItem1546.DataValue = CType(810, Short)
        ValueListItem1546.DisplayText = "Journal"
        ValueList13.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1543, ValueListItem1544, ValueListItem1545, ValueListItem1546})
        Me.dgAllocationItemsPrimary.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList13})
        Me.dgAllocationItemsPrimary.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgAllocationItemsPrimary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAllocationItemsPrimary.Location = New System.Drawing.Point(0, 0)
        Me.dgAllocationItemsPrimary.Name = "dgAllocationItemsPrimary"
        Me.dgAllocationItemsPrimary.Size = New System.Drawing.Size(560, 401)
        Me.dgAllocationItemsPrimary.TabIndex = 3
        Me.dgAllocationItemsPrimary.Text = "UltraGrid1"
        '
        'UltraCalcManager1
        '
        Me.UltraCalcManager1.ContainingControl = Me
        '
        'bsAllocationItemsPrimary
        '
        Me.bsAllocationItemsPrimary.DataSource = GetType(Tortenix.Dashboard.frmLedgerAllocation.AllocationItem)
        '
        'tbAllocation
        '
        Me.tbAllocation.DesignerFlags = 1
        Me.tbAllocation.DockWithinContainer = Me.frmBase_Fill_Panel
        Me.tbAllocation.Office2007UICompatibility = False
        RibbonTab1.Caption = "ribbon1"
        RibbonGroup1.Caption = "Lines"
        ButtonTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbAllocation.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbAllocation.ShowFullMenusDelay = 500
        Appearance51.Image = My.Resources.Resources.New32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance51
        Appearance52.Image = My.Resources.Resources.New16
        ButtonTool5.SharedPropsInternal.AppearancesSmall.Appearance = Appearance52
        ButtonTool5.SharedPropsInternal.Caption = "Add Line Allocation"
        Appearance53.Image = My.Resources.Resources.Delete32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance53
        Appearance61.Image = My.Resources.Resources.Delete16
        ButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance61
        ButtonTool4.SharedPropsInternal.Caption = "Remove Line Allocation"
        Me.tbAllocation.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool4})
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 401)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbAllocation
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1188, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 401)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbAllocation
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1188, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbAllocation
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 401)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1188, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbAllocation
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.IsSplitterFixed = True
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.dgAllocationItemsPrimary)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer3.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.dgAllocationItemsSecondary)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer3.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer3.Size = New System.Drawing.Size(1188, 401)
        Me.SplitContainer3.SplitterDistance = 560
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer3.TabIndex = 0
        '
        'dgAllocationItemsSecondary
        '
        Me.dgAllocationItemsSecondary.CalcManager = Me.UltraCalcManager1
        Me.dgAllocationItemsSecondary.DataSource = Me.bsAllocationItemsSecondary
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgAllocationItemsSecondary.DisplayLayout.Appearance = Appearance4
        Me.dgAllocationItemsSecondary.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn14.Header.Caption = "Type"
        UltraGridColumn14.Header.VisiblePosition = 0
        UltraGridColumn14.Width = 70
        UltraGridColumn15.Header.VisiblePosition = 1
        UltraGridColumn15.Hidden = True
        UltraGridColumn15.Width = 73
        UltraGridColumn16.Header.Caption = "No"
        UltraGridColumn16.Header.VisiblePosition = 2
        UltraGridColumn16.Width = 56
        UltraGridColumn17.Header.VisiblePosition = 3
        UltraGridColumn17.Hidden = True
        UltraGridColumn17.Width = 64
        UltraGridColumn18.Header.Caption = "Line No"
        UltraGridColumn18.Header.VisiblePosition = 4
        UltraGridColumn18.Width = 60
        UltraGridColumn19.Format = "c"
        UltraGridColumn19.Header.Caption = "Value"
        UltraGridColumn19.Header.VisiblePosition = 5
        UltraGridColumn19.Width = 64
        UltraGridColumn20.Format = "c"
        UltraGridColumn20.Header.VisiblePosition = 6
        UltraGridColumn20.Hidden = True
        UltraGridColumn20.Width = 84
        UltraGridColumn21.Format = "c"
        UltraGridColumn21.Header.VisiblePosition = 7
        UltraGridColumn21.Width = 74
        UltraGridColumn23.Header.VisiblePosition = 8
        UltraGridColumn24.Header.VisiblePosition = 9
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn23, UltraGridColumn24})
        UltraGridColumn25.Header.VisiblePosition = 0
        UltraGridColumn25.Hidden = True
        UltraGridColumn26.Header.VisiblePosition = 1
        UltraGridColumn26.Hidden = True
        UltraGridColumn27.Header.VisiblePosition = 3
        UltraGridColumn27.Hidden = True
        UltraGridColumn28.Header.VisiblePosition = 2
        UltraGridColumn28.Hidden = True
        UltraGridColumn29.Header.VisiblePosition = 5
        UltraGridColumn29.Hidden = True
        UltraGridColumn87.Header.VisiblePosition = 7
        UltraGridColumn87.Hidden = True
        UltraGridColumn88.Header.VisiblePosition = 4
        UltraGridColumn88.Hidden = True
        UltraGridColumn89.Header.VisiblePosition = 8
        UltraGridColumn89.Hidden = True
        UltraGridColumn90.Header.VisiblePosition = 6
        UltraGridColumn90.Hidden = True
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn87, UltraGridColumn88, UltraGridColumn89, UltraGridColumn90})
        UltraGridBand4.Hidden = True
        Me.dgAllocationItemsSecondary.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgAllocationItemsSecondary.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Me.dgAllocationItemsSecondary.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgAllocationItemsSecondary.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.dgAllocationItemsSecondary.DisplayLayout.GroupByBox.Appearance = Appearance1
        Appearance21.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgAllocationItemsSecondary.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance21
        Me.dgAllocationItemsSecondary.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgAllocationItemsSecondary.DisplayLayout.GroupByBox.Hidden = True
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance3.BackColor2 = System.Drawing.SystemColors.Control
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgAllocationItemsSecondary.DisplayLayout.GroupByBox.PromptAppearance = Appearance3
        Me.dgAllocationItemsSecondary.DisplayLayout.MaxColScrollRegions = 1
        Me.dgAllocationItemsSecondary.DisplayLayout.MaxRowScrollRegions = 1
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgAllocationItemsSecondary.DisplayLayout.Override.ActiveCellAppearance = Appearance8
        Appearance5.BackColor = System.Drawing.SystemColors.Highlight
        Appearance5.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgAllocationItemsSecondary.DisplayLayout.Override.ActiveRowAppearance = Appearance5
        Me.dgAllocationItemsSecondary.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgAllocationItemsSecondary.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgAllocationItemsSecondary.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Me.dgAllocationItemsSecondary.DisplayLayout.Override.CardAreaAppearance = Appearance6
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgAllocationItemsSecondary.DisplayLayout.Override.CellAppearance = Appearance7
        Me.dgAllocationItemsSecondary.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgAllocationItemsSecondary.DisplayLayout.Override.CellPadding = 0
        Appearance12.BackColor = System.Drawing.SystemColors.Control
        Appearance12.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance12.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance12.BorderColor = System.Drawing.SystemColors.Window
        Me.dgAllocationItemsSecondary.DisplayLayout.Override.GroupByRowAppearance = Appearance12
        Appearance9.TextHAlignAsString = "Left"
        Me.dgAllocationItemsSecondary.DisplayLayout.Override.HeaderAppearance = Appearance9
        Me.dgAllocationItemsSecondary.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgAllocationItemsSecondary.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Me.dgAllocationItemsSecondary.DisplayLayout.Override.RowAppearance = Appearance10
        Me.dgAllocationItemsSecondary.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgAllocationItemsSecondary.DisplayLayout.Override.TemplateAddRowAppearance = Appearance11
        Me.dgAllocationItemsSecondary.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgAllocationItemsSecondary.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        ValueList2.Key = "vlTransType"
        ValueListItem1.DataValue = CType(110, Short)
        ValueListItem1.DisplayText = "Invoice"
        ValueListItem2.DataValue = CType(120, Short)
        ValueListItem2.DisplayText = "Credit"
        ValueListItem4.DataValue = CType(520, Short)
        ValueListItem4.DisplayText = "Receipt"
        ValueListItem3.DataValue = CType(810, Short)
        ValueListItem3.DisplayText = "Journal"
        ValueList2.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem4, ValueListItem3})
        Me.dgAllocationItemsSecondary.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList2})
        Me.dgAllocationItemsSecondary.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgAllocationItemsSecondary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAllocationItemsSecondary.Location = New System.Drawing.Point(0, 0)
        Me.dgAllocationItemsSecondary.Name = "dgAllocationItemsSecondary"
        Me.dgAllocationItemsSecondary.Size = New System.Drawing.Size(624, 401)
        Me.dgAllocationItemsSecondary.TabIndex = 0
        Me.dgAllocationItemsSecondary.Text = "UltraGrid1"
        '
        'frmLedgerAllocation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1188, 588)
        Me.Name = "frmLedgerAllocation"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Invoice Line Allocation"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsAllocationItemsSecondary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2_Fill_Panel.ResumeLayout(False)
        CType(Me.dgAllocationItemsPrimary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraCalcManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsAllocationItemsPrimary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbAllocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.dgAllocationItemsSecondary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents bsAllocationItemsSecondary As System.Windows.Forms.BindingSource
    Friend WithEvents dgAllocationItemsPrimary As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents _Panel2_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _Panel2_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel2_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel2_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tbAllocation As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgAllocationItemsSecondary As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsAllocationItemsPrimary As System.Windows.Forms.BindingSource
    Friend WithEvents UltraCalcManager1 As Infragistics.Win.UltraWinCalcManager.UltraCalcManager
End Class
