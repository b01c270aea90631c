<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnterManualCreditLineSubmission
    Inherits Tortenix.Dashboard.frmEditBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Ribbon_Tab4 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("ribbon1")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddAllocation")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAllocation")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddAllocation")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAllocation")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Credit Heading", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Ledger Code from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter line value", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Credit Heading", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Credit Heading", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Credit Heading", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Credit Heading", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Department from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Credit Heading", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Charge Category from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.tbAllocations = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.bsAllocation = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsInvoiceLines = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblLedgerCode = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxLedgerCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtLineValue = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.lblLineValue = New Infragistics.Win.Misc.UltraLabel()
        Me.lblNarrative = New Infragistics.Win.Misc.UltraLabel()
        Me.txtNarrative = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblDepartment = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblFunding = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxFunding = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbAllocations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsAllocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsInvoiceLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLineValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNarrative, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFunding)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxFunding)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDepartment)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxDepartment)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLedgerCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxLedgerCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtLineValue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLineValue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNarrative)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtNarrative)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(755, 377)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'tbAllocations
        '
        Me.tbAllocations.DesignerFlags = 1
        Me.tbAllocations.DockWithinContainer = Me.frmBase_Fill_Panel
        Me.tbAllocations.Office2007UICompatibility = False
        Ribbon_Tab4.Caption = "Invoices"
        RibbonGroup4.Caption = "Invoice Allocations"
        ButtonTool12.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool12.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool19.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool19.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool12, ButtonTool19})
        Ribbon_Tab4.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup4})
        Me.tbAllocations.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {Ribbon_Tab4})
        Me.tbAllocations.ShowFullMenusDelay = 500
        Appearance16.Image = My.Resources.Resources.AddProvision32
        ButtonTool23.SharedPropsInternal.AppearancesLarge.Appearance = Appearance16
        ButtonTool23.SharedPropsInternal.Caption = "Add Allocation"
        Appearance17.Image = My.Resources.Resources.Delete32
        ButtonTool24.SharedPropsInternal.AppearancesLarge.Appearance = Appearance17
        ButtonTool24.SharedPropsInternal.Caption = "Remove Allocation"
        Me.tbAllocations.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool23, ButtonTool24})
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 162)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(755, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbAllocations
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 539)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(755, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbAllocations
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 377)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbAllocations
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(755, 162)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 377)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbAllocations
        '
        'bsAllocation
        '
        Me.bsAllocation.DataSource = GetType(Tortenix.DataObject.Models.tblLedgerAllocation)
        '
        'bsInvoiceLines
        '
        Me.bsInvoiceLines.DataSource = GetType(Tortenix.DataObject.Models.tblDLInvoiceLine)
        '
        'lblLedgerCode
        '
        Appearance7.TextHAlignAsString = "Right"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblLedgerCode.Appearance = Appearance7
        Me.lblLedgerCode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblLedgerCode.Location = New System.Drawing.Point(24, 111)
        Me.lblLedgerCode.Name = "lblLedgerCode"
        Me.lblLedgerCode.Size = New System.Drawing.Size(96, 22)
        Me.lblLedgerCode.TabIndex = 66
        Me.lblLedgerCode.Text = "Ledger Code:"
        UltraToolTipInfo1.ToolTipTextFormatted = "Type the heading that <br/>will appear on the credit <br/>note."
        UltraToolTipInfo1.ToolTipTitle = "Credit Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLedgerCode, UltraToolTipInfo1)
        '
        'cbxLedgerCode
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxLedgerCode.DisplayLayout.Appearance = Appearance1
        Me.cbxLedgerCode.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxLedgerCode.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance33.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance33.BackColor2 = System.Drawing.SystemColors.Control
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance33.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.PromptAppearance = Appearance33
        Me.cbxLedgerCode.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxLedgerCode.DisplayLayout.MaxRowScrollRegions = 1
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveCellAppearance = Appearance32
        Appearance4.BackColor = System.Drawing.SystemColors.Highlight
        Appearance4.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveRowAppearance = Appearance4
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.CardAreaAppearance = Appearance5
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Appearance6.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxLedgerCode.DisplayLayout.Override.CellAppearance = Appearance6
        Me.cbxLedgerCode.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxLedgerCode.DisplayLayout.Override.CellPadding = 0
        Appearance34.BackColor = System.Drawing.SystemColors.Control
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.GroupByRowAppearance = Appearance34
        Appearance35.TextHAlignAsString = "Left"
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderAppearance = Appearance35
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Me.cbxLedgerCode.DisplayLayout.Override.RowAppearance = Appearance36
        Me.cbxLedgerCode.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance37.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxLedgerCode.DisplayLayout.Override.TemplateAddRowAppearance = Appearance37
        Me.cbxLedgerCode.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxLedgerCode.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxLedgerCode.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxLedgerCode.Location = New System.Drawing.Point(126, 111)
        Me.cbxLedgerCode.Name = "cbxLedgerCode"
        Me.cbxLedgerCode.Size = New System.Drawing.Size(232, 22)
        Me.cbxLedgerCode.TabIndex = 65
        UltraToolTipInfo2.ToolTipText = "Select the relevant Ledger Code from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxLedgerCode, UltraToolTipInfo2)
        '
        'txtLineValue
        '
        Me.txtLineValue.Location = New System.Drawing.Point(126, 54)
        Me.txtLineValue.MaskInput = "{currency:5.2}"
        Me.txtLineValue.Name = "txtLineValue"
        Me.txtLineValue.Size = New System.Drawing.Size(71, 21)
        Me.txtLineValue.TabIndex = 63
        UltraToolTipInfo4.ToolTipText = "Enter line value"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLineValue, UltraToolTipInfo4)
        '
        'lblLineValue
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.lblLineValue.Appearance = Appearance8
        Me.lblLineValue.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblLineValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblLineValue.Location = New System.Drawing.Point(24, 55)
        Me.lblLineValue.Name = "lblLineValue"
        Me.lblLineValue.Size = New System.Drawing.Size(96, 24)
        Me.lblLineValue.TabIndex = 62
        Me.lblLineValue.Text = "Line Value:"
        UltraToolTipInfo6.ToolTipTextFormatted = "Type the heading that <br/>will appear on the credit <br/>note."
        UltraToolTipInfo6.ToolTipTitle = "Credit Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLineValue, UltraToolTipInfo6)
        '
        'lblNarrative
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.lblNarrative.Appearance = Appearance13
        Me.lblNarrative.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblNarrative.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblNarrative.Location = New System.Drawing.Point(24, 85)
        Me.lblNarrative.Name = "lblNarrative"
        Me.lblNarrative.Size = New System.Drawing.Size(96, 24)
        Me.lblNarrative.TabIndex = 60
        Me.lblNarrative.Text = "Narrative:"
        UltraToolTipInfo8.ToolTipTextFormatted = "Type the heading that <br/>will appear on the credit <br/>note."
        UltraToolTipInfo8.ToolTipTitle = "Credit Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblNarrative, UltraToolTipInfo8)
        '
        'txtNarrative
        '
        Me.txtNarrative.Location = New System.Drawing.Point(126, 85)
        Me.txtNarrative.Name = "txtNarrative"
        Me.txtNarrative.Size = New System.Drawing.Size(505, 21)
        Me.txtNarrative.TabIndex = 64
        UltraToolTipInfo10.ToolTipTextFormatted = "Type the heading that <br/>will appear on the credit <br/>note."
        UltraToolTipInfo10.ToolTipTitle = "Credit Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtNarrative, UltraToolTipInfo10)
        '
        'lblDepartment
        '
        Appearance18.TextHAlignAsString = "Right"
        Appearance18.TextVAlignAsString = "Middle"
        Me.lblDepartment.Appearance = Appearance18
        Me.lblDepartment.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDepartment.Location = New System.Drawing.Point(24, 139)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(96, 22)
        Me.lblDepartment.TabIndex = 68
        Me.lblDepartment.Text = "Department:"
        UltraToolTipInfo13.ToolTipTextFormatted = "Type the heading that <br/>will appear on the credit <br/>note."
        UltraToolTipInfo13.ToolTipTitle = "Credit Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDepartment, UltraToolTipInfo13)
        '
        'cbxDepartment
        '
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxDepartment.DisplayLayout.Appearance = Appearance19
        Me.cbxDepartment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxDepartment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance20.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance20.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance20.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.GroupByBox.Appearance = Appearance20
        Appearance21.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance21
        Me.cbxDepartment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance22.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance22.BackColor2 = System.Drawing.SystemColors.Control
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance22.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.PromptAppearance = Appearance22
        Me.cbxDepartment.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxDepartment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxDepartment.DisplayLayout.Override.ActiveCellAppearance = Appearance23
        Appearance24.BackColor = System.Drawing.SystemColors.Highlight
        Appearance24.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxDepartment.DisplayLayout.Override.ActiveRowAppearance = Appearance24
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.CardAreaAppearance = Appearance25
        Appearance26.BorderColor = System.Drawing.Color.Silver
        Appearance26.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxDepartment.DisplayLayout.Override.CellAppearance = Appearance26
        Me.cbxDepartment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxDepartment.DisplayLayout.Override.CellPadding = 0
        Appearance27.BackColor = System.Drawing.SystemColors.Control
        Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance27.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance27.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.GroupByRowAppearance = Appearance27
        Appearance28.TextHAlignAsString = "Left"
        Me.cbxDepartment.DisplayLayout.Override.HeaderAppearance = Appearance28
        Me.cbxDepartment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxDepartment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.BorderColor = System.Drawing.Color.Silver
        Me.cbxDepartment.DisplayLayout.Override.RowAppearance = Appearance29
        Me.cbxDepartment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance30.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxDepartment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance30
        Me.cbxDepartment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxDepartment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxDepartment.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxDepartment.Location = New System.Drawing.Point(126, 139)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(232, 22)
        Me.cbxDepartment.TabIndex = 67
        UltraToolTipInfo3.ToolTipText = "Select the relevant Department from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDepartment, UltraToolTipInfo3)
        '
        'lblFunding
        '
        Appearance14.TextHAlignAsString = "Right"
        Appearance14.TextVAlignAsString = "Middle"
        Me.lblFunding.Appearance = Appearance14
        Me.lblFunding.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFunding.Location = New System.Drawing.Point(24, 167)
        Me.lblFunding.Name = "lblFunding"
        Me.lblFunding.Size = New System.Drawing.Size(96, 22)
        Me.lblFunding.TabIndex = 70
        Me.lblFunding.Text = "Charge Category:"
        UltraToolTipInfo14.ToolTipTextFormatted = "Type the heading that <br/>will appear on the credit <br/>note."
        UltraToolTipInfo14.ToolTipTitle = "Credit Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblFunding, UltraToolTipInfo14)
        '
        'cbxFunding
        '
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxFunding.DisplayLayout.Appearance = Appearance31
        Me.cbxFunding.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxFunding.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxFunding.DisplayLayout.GroupByBox.Appearance = Appearance9
        Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxFunding.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance10
        Me.cbxFunding.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance11.BackColor2 = System.Drawing.SystemColors.Control
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxFunding.DisplayLayout.GroupByBox.PromptAppearance = Appearance11
        Me.cbxFunding.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxFunding.DisplayLayout.MaxRowScrollRegions = 1
        Appearance110.BackColor = System.Drawing.SystemColors.Window
        Appearance110.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxFunding.DisplayLayout.Override.ActiveCellAppearance = Appearance110
        Appearance111.BackColor = System.Drawing.SystemColors.Highlight
        Appearance111.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxFunding.DisplayLayout.Override.ActiveRowAppearance = Appearance111
        Me.cbxFunding.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxFunding.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance112.BackColor = System.Drawing.SystemColors.Window
        Me.cbxFunding.DisplayLayout.Override.CardAreaAppearance = Appearance112
        Appearance113.BorderColor = System.Drawing.Color.Silver
        Appearance113.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxFunding.DisplayLayout.Override.CellAppearance = Appearance113
        Me.cbxFunding.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxFunding.DisplayLayout.Override.CellPadding = 0
        Appearance114.BackColor = System.Drawing.SystemColors.Control
        Appearance114.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance114.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance114.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance114.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxFunding.DisplayLayout.Override.GroupByRowAppearance = Appearance114
        Appearance115.TextHAlignAsString = "Left"
        Me.cbxFunding.DisplayLayout.Override.HeaderAppearance = Appearance115
        Me.cbxFunding.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxFunding.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance116.BackColor = System.Drawing.SystemColors.Window
        Appearance116.BorderColor = System.Drawing.Color.Silver
        Me.cbxFunding.DisplayLayout.Override.RowAppearance = Appearance116
        Me.cbxFunding.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance117.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxFunding.DisplayLayout.Override.TemplateAddRowAppearance = Appearance117
        Me.cbxFunding.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxFunding.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxFunding.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxFunding.Location = New System.Drawing.Point(126, 167)
        Me.cbxFunding.Name = "cbxFunding"
        Me.cbxFunding.Size = New System.Drawing.Size(232, 22)
        Me.cbxFunding.TabIndex = 69
        UltraToolTipInfo5.ToolTipText = "Select the relevant Charge Category from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxFunding, UltraToolTipInfo5)
        '
        'frmEnterManualCreditLineSubmission
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(755, 564)
        Me.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.Name = "frmEnterManualCreditLineSubmission"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Enter Manual Credit Line"
        Me.Controls.SetChildIndex(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmBase_Fill_Panel, 0)
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbAllocations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsAllocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsInvoiceLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLineValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNarrative, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbAllocations As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents bsAllocation As System.Windows.Forms.BindingSource
    Friend WithEvents bsInvoiceLines As System.Windows.Forms.BindingSource
    Friend WithEvents lblLedgerCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxLedgerCode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtLineValue As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents lblLineValue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblNarrative As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtNarrative As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblFunding As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxFunding As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblDepartment As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
