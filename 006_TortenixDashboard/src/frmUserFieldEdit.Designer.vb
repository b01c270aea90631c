<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserFieldEdit
    Inherits frmEditBase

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
        Dim ribbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("UserField")
        Dim ribbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ListItems")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddListItem")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveListItem")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddListItem")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveListItem")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblUserFieldValueListItem", -1)
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserFieldValueListItemID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserField")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DisplayText")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblUserDataValueLists")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblUserField")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.tbMain = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager()
        Me.frmBase_Fill_Panel_Fill_Panel = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.pnlNumeric = New System.Windows.Forms.Panel()
        Me.txtMinValue = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtMaxValue = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblMinValue = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMaxValue = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlTextControls = New System.Windows.Forms.Panel()
        Me.chkMulitline = New System.Windows.Forms.CheckBox()
        Me.lblMaxLength = New Infragistics.Win.Misc.UltraLabel()
        Me.txtMaxCharacters = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtHeight = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblHeight = New Infragistics.Win.Misc.UltraLabel()
        Me.txtWidth = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblWidth = New Infragistics.Win.Misc.UltraLabel()
        Me.txtLeft = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblLeft = New Infragistics.Win.Misc.UltraLabel()
        Me.txtTop = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblTop = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxDataType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblType = New Infragistics.Win.Misc.UltraLabel()
        Me.txtName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblName = New Infragistics.Win.Misc.UltraLabel()
        Me.dgValueListItems = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.BSValueListItems = New System.Windows.Forms.BindingSource()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmBase_Fill_Panel_Fill_Panel.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlNumeric.SuspendLayout()
        CType(Me.txtMinValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaxValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTextControls.SuspendLayout()
        CType(Me.txtMaxCharacters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDataType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgValueListItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BSValueListItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.frmBase_Fill_Panel_Fill_Panel)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(4, 158)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(592, 383)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top, 0)
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom, 0)
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right, 0)
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left, 0)
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me.frmBase_Fill_Panel_Fill_Panel, 0)
        '
        'tbMain
        '
        Me.tbMain.DesignerFlags = 1
        Me.tbMain.DockWithinContainer = Me.frmBase_Fill_Panel
        Me.tbMain.Office2007UICompatibility = False
        ribbonTab1.Caption = "User Field"
        ribbonGroup1.Caption = "List Items"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ribbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        ribbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {ribbonGroup1})
        Me.tbMain.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {ribbonTab1})
        Appearance25.Image = My.Resources.Resources.New32
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance25
        Appearance26.Image = My.Resources.Resources.New16
        ButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance26
        ButtonTool3.SharedPropsInternal.Caption = "Add List Item"
        Appearance27.Image = My.Resources.Resources.Delete32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance27
        Appearance28.Image = My.Resources.Resources.Delete16
        ButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance28
        ButtonTool4.SharedPropsInternal.Caption = "Remove List Item"
        Me.tbMain.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        '
        'frmBase_Fill_Panel_Fill_Panel
        '
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.frmBase_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.frmBase_Fill_Panel_Fill_Panel.Name = "frmBase_Fill_Panel_Fill_Panel"
        Me.frmBase_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(592, 363)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel_Fill_Panel.TabIndex = 3
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlNumeric)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlTextControls)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtHeight)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblHeight)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtWidth)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblWidth)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtLeft)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLeft)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtTop)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblTop)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxDataType)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblType)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtName)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblName)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgValueListItems)
        Me.SplitContainer1.Size = New System.Drawing.Size(592, 363)
        Me.SplitContainer1.SplitterDistance = 310
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.TabIndex = 0
        '
        'pnlNumeric
        '
        Me.pnlNumeric.Controls.Add(Me.txtMinValue)
        Me.pnlNumeric.Controls.Add(Me.txtMaxValue)
        Me.pnlNumeric.Controls.Add(Me.lblMinValue)
        Me.pnlNumeric.Controls.Add(Me.lblMaxValue)
        Me.pnlNumeric.Location = New System.Drawing.Point(15, 253)
        Me.pnlNumeric.Name = "pnlNumeric"
        Me.pnlNumeric.Size = New System.Drawing.Size(200, 60)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlNumeric, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlNumeric.TabIndex = 0
        '
        'txtMinValue
        '
        Me.txtMinValue.FormatString = ""
        Me.txtMinValue.Location = New System.Drawing.Point(93, 3)
        Me.txtMinValue.MaskInput = "nnnnnnn.nn"
        Me.txtMinValue.MaxValue = 32768
        Me.txtMinValue.MinValue = 0
        Me.txtMinValue.Name = "txtMinValue"
        Me.txtMinValue.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Decimal]
        Me.txtMinValue.Size = New System.Drawing.Size(72, 21)
        Me.txtMinValue.TabIndex = 45
        '
        'txtMaxValue
        '
        Me.txtMaxValue.FormatString = ""
        Me.txtMaxValue.Location = New System.Drawing.Point(93, 30)
        Me.txtMaxValue.MaskInput = "nnnnnnn.nn"
        Me.txtMaxValue.MaxValue = 32768
        Me.txtMaxValue.MinValue = 0
        Me.txtMaxValue.Name = "txtMaxValue"
        Me.txtMaxValue.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Decimal]
        Me.txtMaxValue.Size = New System.Drawing.Size(72, 21)
        Me.txtMaxValue.TabIndex = 47
        '
        'lblMinValue
        '
        Appearance40.TextHAlignAsString = "Right"
        Me.lblMinValue.Appearance = Appearance40
        Me.lblMinValue.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblMinValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblMinValue.Location = New System.Drawing.Point(5, 6)
        Me.lblMinValue.Name = "lblMinValue"
        Me.lblMinValue.Size = New System.Drawing.Size(80, 18)
        Me.lblMinValue.TabIndex = 44
        Me.lblMinValue.Text = "Min Value:"
        '
        'lblMaxValue
        '
        Appearance41.TextHAlignAsString = "Right"
        Me.lblMaxValue.Appearance = Appearance41
        Me.lblMaxValue.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblMaxValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblMaxValue.Location = New System.Drawing.Point(5, 33)
        Me.lblMaxValue.Name = "lblMaxValue"
        Me.lblMaxValue.Size = New System.Drawing.Size(80, 18)
        Me.lblMaxValue.TabIndex = 46
        Me.lblMaxValue.Text = "Max Value:"
        '
        'pnlTextControls
        '
        Me.pnlTextControls.Controls.Add(Me.chkMulitline)
        Me.pnlTextControls.Controls.Add(Me.lblMaxLength)
        Me.pnlTextControls.Controls.Add(Me.txtMaxCharacters)
        Me.pnlTextControls.Location = New System.Drawing.Point(15, 196)
        Me.pnlTextControls.Name = "pnlTextControls"
        Me.pnlTextControls.Size = New System.Drawing.Size(200, 55)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlTextControls, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlTextControls.TabIndex = 48
        '
        'chkMulitline
        '
        Me.chkMulitline.AutoSize = True
        Me.chkMulitline.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMulitline.Location = New System.Drawing.Point(40, 6)
        Me.chkMulitline.Name = "chkMulitline"
        Me.chkMulitline.Size = New System.Drawing.Size(67, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.chkMulitline, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.chkMulitline.TabIndex = 41
        Me.chkMulitline.Text = "Multiline:"
        Me.chkMulitline.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMulitline.UseVisualStyleBackColor = True
        '
        'lblMaxLength
        '
        Appearance42.TextHAlignAsString = "Right"
        Me.lblMaxLength.Appearance = Appearance42
        Me.lblMaxLength.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblMaxLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblMaxLength.Location = New System.Drawing.Point(5, 32)
        Me.lblMaxLength.Name = "lblMaxLength"
        Me.lblMaxLength.Size = New System.Drawing.Size(80, 18)
        Me.lblMaxLength.TabIndex = 42
        Me.lblMaxLength.Text = "Max Length:"
        '
        'txtMaxCharacters
        '
        Me.txtMaxCharacters.Location = New System.Drawing.Point(93, 29)
        Me.txtMaxCharacters.MaskInput = "nnnnn"
        Me.txtMaxCharacters.MaxValue = 32768
        Me.txtMaxCharacters.MinValue = 0
        Me.txtMaxCharacters.Name = "txtMaxCharacters"
        Me.txtMaxCharacters.Size = New System.Drawing.Size(52, 21)
        Me.txtMaxCharacters.TabIndex = 43
        '
        'txtHeight
        '
        Me.txtHeight.Location = New System.Drawing.Point(107, 169)
        Me.txtHeight.MaskInput = "nnnnn"
        Me.txtHeight.MaxValue = 32768
        Me.txtHeight.MinValue = 0
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(52, 21)
        Me.txtHeight.TabIndex = 39
        '
        'lblHeight
        '
        Appearance47.TextHAlignAsString = "Right"
        Me.lblHeight.Appearance = Appearance47
        Me.lblHeight.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblHeight.Location = New System.Drawing.Point(19, 172)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(80, 18)
        Me.lblHeight.TabIndex = 38
        Me.lblHeight.Text = "Height:"
        '
        'txtWidth
        '
        Me.txtWidth.Location = New System.Drawing.Point(107, 142)
        Me.txtWidth.MaskInput = "nnnnn"
        Me.txtWidth.MaxValue = 32768
        Me.txtWidth.MinValue = 0
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(52, 21)
        Me.txtWidth.TabIndex = 37
        '
        'lblWidth
        '
        Appearance52.TextHAlignAsString = "Right"
        Me.lblWidth.Appearance = Appearance52
        Me.lblWidth.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblWidth.Location = New System.Drawing.Point(19, 145)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(80, 18)
        Me.lblWidth.TabIndex = 36
        Me.lblWidth.Text = "Width:"
        '
        'txtLeft
        '
        Me.txtLeft.Location = New System.Drawing.Point(107, 115)
        Me.txtLeft.MaskInput = "nnnnn"
        Me.txtLeft.MaxValue = 32768
        Me.txtLeft.MinValue = 0
        Me.txtLeft.Name = "txtLeft"
        Me.txtLeft.Size = New System.Drawing.Size(52, 21)
        Me.txtLeft.TabIndex = 35
        '
        'lblLeft
        '
        Appearance55.TextHAlignAsString = "Right"
        Me.lblLeft.Appearance = Appearance55
        Me.lblLeft.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblLeft.Location = New System.Drawing.Point(19, 118)
        Me.lblLeft.Name = "lblLeft"
        Me.lblLeft.Size = New System.Drawing.Size(80, 18)
        Me.lblLeft.TabIndex = 34
        Me.lblLeft.Text = "Left:"
        '
        'txtTop
        '
        Me.txtTop.Location = New System.Drawing.Point(107, 88)
        Me.txtTop.MaskInput = "nnnnn"
        Me.txtTop.MaxValue = 32768
        Me.txtTop.MinValue = 0
        Me.txtTop.Name = "txtTop"
        Me.txtTop.Size = New System.Drawing.Size(52, 21)
        Me.txtTop.TabIndex = 33
        '
        'lblTop
        '
        Appearance59.TextHAlignAsString = "Right"
        Me.lblTop.Appearance = Appearance59
        Me.lblTop.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblTop.Location = New System.Drawing.Point(19, 91)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(80, 18)
        Me.lblTop.TabIndex = 32
        Me.lblTop.Text = "Top:"
        '
        'cbxDataType
        '
        Appearance68.BackColor = System.Drawing.SystemColors.Window
        Appearance68.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxDataType.DisplayLayout.Appearance = Appearance68
        Me.cbxDataType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxDataType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance82.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance82.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance82.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance82.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDataType.DisplayLayout.GroupByBox.Appearance = Appearance82
        Appearance85.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDataType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance85
        Me.cbxDataType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance84.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance84.BackColor2 = System.Drawing.SystemColors.Control
        Appearance84.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance84.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDataType.DisplayLayout.GroupByBox.PromptAppearance = Appearance84
        Me.cbxDataType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxDataType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance76.BackColor = System.Drawing.SystemColors.Window
        Appearance76.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxDataType.DisplayLayout.Override.ActiveCellAppearance = Appearance76
        Appearance77.BackColor = System.Drawing.SystemColors.Highlight
        Appearance77.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxDataType.DisplayLayout.Override.ActiveRowAppearance = Appearance77
        Me.cbxDataType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxDataType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance78.BackColor = System.Drawing.SystemColors.Window
        Me.cbxDataType.DisplayLayout.Override.CardAreaAppearance = Appearance78
        Appearance81.BorderColor = System.Drawing.Color.Silver
        Appearance81.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxDataType.DisplayLayout.Override.CellAppearance = Appearance81
        Me.cbxDataType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxDataType.DisplayLayout.Override.CellPadding = 0
        Appearance32.BackColor = System.Drawing.SystemColors.Control
        Appearance32.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance32.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance32.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDataType.DisplayLayout.Override.GroupByRowAppearance = Appearance32
        Appearance29.TextHAlignAsString = "Left"
        Me.cbxDataType.DisplayLayout.Override.HeaderAppearance = Appearance29
        Me.cbxDataType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxDataType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Me.cbxDataType.DisplayLayout.Override.RowAppearance = Appearance33
        Me.cbxDataType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance45.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxDataType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance45
        Me.cbxDataType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxDataType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxDataType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxDataType.Location = New System.Drawing.Point(107, 30)
        Me.cbxDataType.Name = "cbxDataType"
        Me.cbxDataType.Size = New System.Drawing.Size(176, 22)
        Me.cbxDataType.TabIndex = 30
        '
        'lblType
        '
        Appearance67.TextHAlignAsString = "Right"
        Me.lblType.Appearance = Appearance67
        Me.lblType.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblType.Location = New System.Drawing.Point(19, 30)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(80, 22)
        Me.lblType.TabIndex = 29
        Me.lblType.Text = "Type:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(107, 60)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(176, 21)
        Me.txtName.TabIndex = 27
        '
        'lblName
        '
        Appearance75.TextHAlignAsString = "Right"
        Me.lblName.Appearance = Appearance75
        Me.lblName.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblName.Location = New System.Drawing.Point(19, 64)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(80, 17)
        Me.lblName.TabIndex = 28
        Me.lblName.Text = "Name:"
        '
        'dgValueListItems
        '
        Me.dgValueListItems.DataSource = Me.BSValueListItems
        Appearance87.BackColor = System.Drawing.SystemColors.Window
        Appearance87.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Appearance87.FontData.SizeInPoints = 12.0!
        Me.dgValueListItems.DisplayLayout.Appearance = Appearance87
        Me.dgValueListItems.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn2.Header.VisiblePosition = 0
        UltraGridColumn2.Hidden = True
        UltraGridColumn8.Header.VisiblePosition = 1
        UltraGridColumn8.Hidden = True
        UltraGridColumn9.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        UltraGridColumn9.Header.Caption = "List Items"
        UltraGridColumn9.Header.VisiblePosition = 2
        UltraGridColumn9.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
        UltraGridColumn10.Header.VisiblePosition = 5
        UltraGridColumn11.Header.VisiblePosition = 3
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.Header.VisiblePosition = 4
        UltraGridColumn12.Hidden = True
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn2, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12})
        Me.dgValueListItems.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgValueListItems.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgValueListItems.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.dgValueListItems.DisplayLayout.GroupByBox.Appearance = Appearance9
        Appearance48.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgValueListItems.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance48
        Me.dgValueListItems.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance37.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance37.BackColor2 = System.Drawing.SystemColors.Control
        Appearance37.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance37.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgValueListItems.DisplayLayout.GroupByBox.PromptAppearance = Appearance37
        Me.dgValueListItems.DisplayLayout.MaxBandDepth = 1
        Me.dgValueListItems.DisplayLayout.MaxColScrollRegions = 1
        Me.dgValueListItems.DisplayLayout.MaxRowScrollRegions = 1
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgValueListItems.DisplayLayout.Override.ActiveCellAppearance = Appearance30
        Appearance57.BackColor = System.Drawing.SystemColors.Highlight
        Appearance57.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgValueListItems.DisplayLayout.Override.ActiveRowAppearance = Appearance57
        Me.dgValueListItems.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgValueListItems.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Me.dgValueListItems.DisplayLayout.Override.CardAreaAppearance = Appearance10
        Appearance1.BorderColor = System.Drawing.Color.Silver
        Appearance1.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgValueListItems.DisplayLayout.Override.CellAppearance = Appearance1
        Me.dgValueListItems.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgValueListItems.DisplayLayout.Override.CellPadding = 0
        Appearance46.BackColor = System.Drawing.SystemColors.Control
        Appearance46.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance46.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance46.BorderColor = System.Drawing.SystemColors.Window
        Me.dgValueListItems.DisplayLayout.Override.GroupByRowAppearance = Appearance46
        Appearance44.TextHAlignAsString = "Left"
        Me.dgValueListItems.DisplayLayout.Override.HeaderAppearance = Appearance44
        Me.dgValueListItems.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgValueListItems.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.BorderColor = System.Drawing.Color.Silver
        Me.dgValueListItems.DisplayLayout.Override.RowAppearance = Appearance43
        Appearance60.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgValueListItems.DisplayLayout.Override.TemplateAddRowAppearance = Appearance60
        Me.dgValueListItems.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgValueListItems.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgValueListItems.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgValueListItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgValueListItems.Location = New System.Drawing.Point(0, 0)
        Me.dgValueListItems.Name = "dgValueListItems"
        Me.dgValueListItems.Size = New System.Drawing.Size(278, 363)
        Me.dgValueListItems.TabIndex = 0
        '
        'BSValueListItems
        '
        Me.BSValueListItems.DataSource = GetType(Tortenix.DataObject.Models.tblUserFieldValueListItem)
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 363)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbMain
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(592, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 363)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbMain
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(592, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbMain
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 363)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(592, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbMain
        '
        'frmUserFieldEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 545)
        Me.Name = "frmUserFieldEdit"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "User Field"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmBase_Fill_Panel_Fill_Panel.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlNumeric.ResumeLayout(False)
        Me.pnlNumeric.PerformLayout()
        CType(Me.txtMinValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaxValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTextControls.ResumeLayout(False)
        Me.pnlTextControls.PerformLayout()
        CType(Me.txtMaxCharacters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDataType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgValueListItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BSValueListItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents frmBase_Fill_Panel_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tbMain As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents txtHeight As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblHeight As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtWidth As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblWidth As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtLeft As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblLeft As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTop As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblTop As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxDataType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtMaxValue As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblMaxValue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtMinValue As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblMinValue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtMaxCharacters As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblMaxLength As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkMulitline As System.Windows.Forms.CheckBox
    Friend WithEvents pnlNumeric As System.Windows.Forms.Panel
    Friend WithEvents pnlTextControls As System.Windows.Forms.Panel
    Friend WithEvents BSValueListItems As System.Windows.Forms.BindingSource
    Friend WithEvents dgValueListItems As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
