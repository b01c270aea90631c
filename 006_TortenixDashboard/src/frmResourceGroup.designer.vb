<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResourceGroup
    Inherits frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblChargePerYear As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblChargePerTerm As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCategory As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblResourceGroup As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtResourceGroup As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbxResourceCategory As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblGroup As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lbCategory As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAccessories As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblAccessories As Infragistics.Win.Misc.UltraLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the name of the Resource Group", Infragistics.Win.ToolTipImage.[Default], "Resource Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select which category this group belongs to", Infragistics.Win.ToolTipImage.[Default], "Resource Category", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the name of the Resource Group", Infragistics.Win.ToolTipImage.[Default], "Resource Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select which category this group belongs to", Infragistics.Win.ToolTipImage.[Default], "Resource Category", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter any Accessories for this group", Infragistics.Win.ToolTipImage.[Default], "Accessories", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter any Accessories for this group", Infragistics.Win.ToolTipImage.[Default], "Accessories", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the Default Charge for this Resource Group", Infragistics.Win.ToolTipImage.[Default], "Default Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the Default Charge for this Resource Group", Infragistics.Win.ToolTipImage.[Default], "Default Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("dtoResourceTypeLookup", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceTypeDsc", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.None, False)
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceGroupDsc")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceCategoryDsc")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceGroup")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceCategoryType")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceCategoryTypeDsc")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Archive")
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
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "VAT Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "VAT Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select a ledger code to assign to this resource group", Infragistics.Win.ToolTipImage.[Default], "Ledger Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the Default Charge for this Resource Group", Infragistics.Win.ToolTipImage.[Default], "Default Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblChargePerYear = New Infragistics.Win.Misc.UltraLabel()
        Me.lblChargePerTerm = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCategory = New Infragistics.Win.Misc.UltraLabel()
        Me.lblResourceGroup = New Infragistics.Win.Misc.UltraLabel()
        Me.txtResourceGroup = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cbxResourceCategory = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblGroup = New Infragistics.Win.Misc.UltraLabel()
        Me.lbCategory = New Infragistics.Win.Misc.UltraLabel()
        Me.txtAccessories = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblAccessories = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.dgResourceType = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsResourceType = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraDataSource1 = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
        Me.lblVATCode = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxVATCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxLedgerCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblLedgerCode = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblDepartment = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResourceCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccessories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgResourceType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsResourceType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraDataSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxVATCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDepartment)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxDepartment)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLedgerCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxLedgerCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblVATCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgResourceType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxVATCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivityRate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel2)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtResourceGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxResourceCategory)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lbCategory)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtAccessories)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAccessories)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(762, 343)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblChargePerYear
        '
        Me.lblChargePerYear.Location = New System.Drawing.Point(0, 0)
        Me.lblChargePerYear.Name = "lblChargePerYear"
        Me.lblChargePerYear.Size = New System.Drawing.Size(100, 23)
        Me.lblChargePerYear.TabIndex = 0
        '
        'lblChargePerTerm
        '
        Me.lblChargePerTerm.Location = New System.Drawing.Point(0, 0)
        Me.lblChargePerTerm.Name = "lblChargePerTerm"
        Me.lblChargePerTerm.Size = New System.Drawing.Size(100, 23)
        Me.lblChargePerTerm.TabIndex = 0
        '
        'lblCategory
        '
        Me.lblCategory.Location = New System.Drawing.Point(0, 0)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(100, 23)
        Me.lblCategory.TabIndex = 0
        '
        'lblResourceGroup
        '
        Me.lblResourceGroup.Location = New System.Drawing.Point(0, 0)
        Me.lblResourceGroup.Name = "lblResourceGroup"
        Me.lblResourceGroup.Size = New System.Drawing.Size(100, 23)
        Me.lblResourceGroup.TabIndex = 0
        '
        'txtResourceGroup
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtResourceGroup, Tortenix.CoreV4.EnableType.RecordCard)
        Me.txtResourceGroup.Location = New System.Drawing.Point(105, 21)
        Me.txtResourceGroup.MaxLength = 30
        Me.txtResourceGroup.Name = "txtResourceGroup"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtResourceGroup, 2)
        Me.txtResourceGroup.Size = New System.Drawing.Size(288, 21)
        Me.txtResourceGroup.TabIndex = 5
        UltraToolTipInfo1.ToolTipText = "Enter the name of the Resource Group"
        UltraToolTipInfo1.ToolTipTitle = "Resource Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtResourceGroup, UltraToolTipInfo1)
        '
        'cbxResourceCategory
        '
        Me.cbxResourceCategory.LimitToList = True
        Me.cbxResourceCategory.Location = New System.Drawing.Point(105, 54)
        Me.cbxResourceCategory.Name = "cbxResourceCategory"
        Me.cbxResourceCategory.Size = New System.Drawing.Size(288, 22)
        Me.cbxResourceCategory.TabIndex = 10
        UltraToolTipInfo2.ToolTipText = "Select which category this group belongs to"
        UltraToolTipInfo2.ToolTipTitle = "Resource Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxResourceCategory, UltraToolTipInfo2)
        '
        'lblGroup
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblGroup.Appearance = Appearance1
        Me.lblGroup.Location = New System.Drawing.Point(37, 25)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(62, 23)
        Me.lblGroup.TabIndex = 14
        Me.lblGroup.Text = "Group:"
        UltraToolTipInfo8.ToolTipText = "Enter the name of the Resource Group"
        UltraToolTipInfo8.ToolTipTitle = "Resource Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblGroup, UltraToolTipInfo8)
        '
        'lbCategory
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lbCategory.Appearance = Appearance2
        Me.lbCategory.Location = New System.Drawing.Point(26, 54)
        Me.lbCategory.Name = "lbCategory"
        Me.lbCategory.Size = New System.Drawing.Size(73, 23)
        Me.lbCategory.TabIndex = 13
        Me.lbCategory.Text = "Category:"
        UltraToolTipInfo14.ToolTipText = "Select which category this group belongs to"
        UltraToolTipInfo14.ToolTipTitle = "Resource Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lbCategory, UltraToolTipInfo14)
        '
        'txtAccessories
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtAccessories, Tortenix.CoreV4.EnableType.RecordCard)
        Me.txtAccessories.Location = New System.Drawing.Point(105, 95)
        Me.txtAccessories.MaxLength = 255
        Me.txtAccessories.Multiline = True
        Me.txtAccessories.Name = "txtAccessories"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtAccessories, 2)
        Me.txtAccessories.Size = New System.Drawing.Size(288, 109)
        Me.txtAccessories.TabIndex = 15
        UltraToolTipInfo3.ToolTipText = "Enter any Accessories for this group"
        UltraToolTipInfo3.ToolTipTitle = "Accessories"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAccessories, UltraToolTipInfo3)
        '
        'lblAccessories
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.lblAccessories.Appearance = Appearance3
        Me.lblAccessories.Location = New System.Drawing.Point(16, 95)
        Me.lblAccessories.Name = "lblAccessories"
        Me.lblAccessories.Size = New System.Drawing.Size(83, 23)
        Me.lblAccessories.TabIndex = 11
        Me.lblAccessories.Text = "Accessories:"
        UltraToolTipInfo4.ToolTipText = "Enter any Accessories for this group"
        UltraToolTipInfo4.ToolTipTitle = "Accessories"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblAccessories, UltraToolTipInfo4)
        '
        'cbxActivityRate
        '
        Me.cbxActivityRate.LimitToList = True
        Me.cbxActivityRate.Location = New System.Drawing.Point(105, 240)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(288, 22)
        Me.cbxActivityRate.TabIndex = 25
        UltraToolTipInfo5.ToolTipText = "Select the Default Charge for this Resource Group"
        UltraToolTipInfo5.ToolTipTitle = "Default Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityRate, UltraToolTipInfo5)
        '
        'UltraLabel2
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance7
        Me.UltraLabel2.Location = New System.Drawing.Point(11, 240)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(88, 23)
        Me.UltraLabel2.TabIndex = 18
        Me.UltraLabel2.Text = "Default Charge:"
        UltraToolTipInfo6.ToolTipText = "Select the Default Charge for this Resource Group"
        UltraToolTipInfo6.ToolTipTitle = "Default Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel2, UltraToolTipInfo6)
        '
        'dgResourceType
        '
        Me.dgResourceType.DataSource = Me.bsResourceType
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgResourceType.DisplayLayout.Appearance = Appearance13
        UltraGridColumn1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn1.Width = 200
        UltraGridColumn2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn2.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn2.Header.Caption = "Resource Type"
        UltraGridColumn2.Header.VisiblePosition = 4
        UltraGridColumn2.Width = 300
        UltraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn3.Header.VisiblePosition = 1
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn4.Header.VisiblePosition = 2
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn5.Header.VisiblePosition = 5
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn6.Header.VisiblePosition = 6
        UltraGridColumn7.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn7.Header.VisiblePosition = 3
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridColumn8.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8})
        Me.dgResourceType.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgResourceType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgResourceType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.dgResourceType.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgResourceType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.dgResourceType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgResourceType.DisplayLayout.GroupByBox.Hidden = True
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgResourceType.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.dgResourceType.DisplayLayout.MaxColScrollRegions = 1
        Me.dgResourceType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResourceType.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgResourceType.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.dgResourceType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgResourceType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.dgResourceType.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgResourceType.DisplayLayout.Override.CellAppearance = Appearance20
        Me.dgResourceType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgResourceType.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.dgResourceType.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.dgResourceType.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.dgResourceType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.dgResourceType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.dgResourceType.DisplayLayout.Override.RowAppearance = Appearance23
        Me.dgResourceType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgResourceType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.dgResourceType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgResourceType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgResourceType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgResourceType.Location = New System.Drawing.Point(417, 21)
        Me.dgResourceType.Name = "dgResourceType"
        Me.dgResourceType.Size = New System.Drawing.Size(305, 241)
        Me.dgResourceType.TabIndex = 26
        Me.dgResourceType.TabStop = False
        '
        'bsResourceType
        '
        Me.bsResourceType.DataSource = GetType(Tortenix.DataObject.dtoResourceTypeLookup)
        '
        'UltraDataSource1
        '
        Me.UltraDataSource1.Band.Key = "BindingList`1"
        '
        'lblVATCode
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.lblVATCode.Appearance = Appearance10
        Me.lblVATCode.Location = New System.Drawing.Point(28, 272)
        Me.lblVATCode.Name = "lblVATCode"
        Me.lblVATCode.Size = New System.Drawing.Size(71, 23)
        Me.lblVATCode.TabIndex = 11
        Me.lblVATCode.Text = "VAT Code:"
        UltraToolTipInfo7.ToolTipTextFormatted = "Select A VAT Code for this resource group"
        UltraToolTipInfo7.ToolTipTitle = "VAT Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblVATCode, UltraToolTipInfo7)
        '
        'cbxVATCode
        '
        Me.cbxVATCode.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxVATCode.LimitToList = True
        Me.cbxVATCode.Location = New System.Drawing.Point(105, 269)
        Me.cbxVATCode.MaxDropDownItems = 10
        Me.cbxVATCode.MaxLength = 30
        Me.cbxVATCode.Name = "cbxVATCode"
        Me.cbxVATCode.Size = New System.Drawing.Size(288, 22)
        Me.cbxVATCode.TabIndex = 30
        UltraToolTipInfo20.ToolTipTextFormatted = "Select A VAT Code for this resource group"
        UltraToolTipInfo20.ToolTipTitle = "VAT Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxVATCode, UltraToolTipInfo20)
        '
        'cbxLedgerCode
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxLedgerCode.DisplayLayout.Appearance = Appearance9
        Me.cbxLedgerCode.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxLedgerCode.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance30.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance30.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance30.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.Appearance = Appearance30
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance31
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance32.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance32.BackColor2 = System.Drawing.SystemColors.Control
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance32.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.PromptAppearance = Appearance32
        Me.cbxLedgerCode.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxLedgerCode.DisplayLayout.MaxRowScrollRegions = 1
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveCellAppearance = Appearance33
        Appearance34.BackColor = System.Drawing.SystemColors.Highlight
        Appearance34.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveRowAppearance = Appearance34
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.CardAreaAppearance = Appearance35
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Appearance36.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxLedgerCode.DisplayLayout.Override.CellAppearance = Appearance36
        Me.cbxLedgerCode.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxLedgerCode.DisplayLayout.Override.CellPadding = 0
        Appearance42.BackColor = System.Drawing.SystemColors.Control
        Appearance42.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance42.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance42.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.GroupByRowAppearance = Appearance42
        Appearance43.TextHAlignAsString = "Left"
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderAppearance = Appearance43
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Me.cbxLedgerCode.DisplayLayout.Override.RowAppearance = Appearance44
        Me.cbxLedgerCode.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance45.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxLedgerCode.DisplayLayout.Override.TemplateAddRowAppearance = Appearance45
        Me.cbxLedgerCode.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxLedgerCode.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxLedgerCode.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxLedgerCode.Location = New System.Drawing.Point(105, 210)
        Me.cbxLedgerCode.Name = "cbxLedgerCode"
        Me.cbxLedgerCode.Size = New System.Drawing.Size(288, 22)
        Me.cbxLedgerCode.TabIndex = 20
        UltraToolTipInfo9.ToolTipText = "Select a ledger code to assign to this resource group"
        UltraToolTipInfo9.ToolTipTitle = "Ledger Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxLedgerCode, UltraToolTipInfo9)
        '
        'lblLedgerCode
        '
        Appearance48.TextHAlignAsString = "Right"
        Me.lblLedgerCode.Appearance = Appearance48
        Me.lblLedgerCode.Location = New System.Drawing.Point(11, 211)
        Me.lblLedgerCode.Name = "lblLedgerCode"
        Me.lblLedgerCode.Size = New System.Drawing.Size(88, 23)
        Me.lblLedgerCode.TabIndex = 31
        Me.lblLedgerCode.Text = "Ledger Code:"
        UltraToolTipInfo12.ToolTipText = "Select the Default Charge for this Resource Group"
        UltraToolTipInfo12.ToolTipTitle = "Default Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLedgerCode, UltraToolTipInfo12)
        '
        'cbxDepartment
        '
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxDepartment.DisplayLayout.Appearance = Appearance25
        Me.cbxDepartment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxDepartment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.cbxDepartment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.cbxDepartment.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxDepartment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxDepartment.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance37.BackColor = System.Drawing.SystemColors.Highlight
        Appearance37.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxDepartment.DisplayLayout.Override.ActiveRowAppearance = Appearance37
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.CardAreaAppearance = Appearance38
        Appearance39.BorderColor = System.Drawing.Color.Silver
        Appearance39.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxDepartment.DisplayLayout.Override.CellAppearance = Appearance39
        Me.cbxDepartment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxDepartment.DisplayLayout.Override.CellPadding = 0
        Appearance40.BackColor = System.Drawing.SystemColors.Control
        Appearance40.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance40.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance40.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.GroupByRowAppearance = Appearance40
        Appearance41.TextHAlignAsString = "Left"
        Me.cbxDepartment.DisplayLayout.Override.HeaderAppearance = Appearance41
        Me.cbxDepartment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.cbxDepartment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.BorderColor = System.Drawing.Color.Silver
        Me.cbxDepartment.DisplayLayout.Override.RowAppearance = Appearance49
        Me.cbxDepartment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxDepartment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance11
        Me.cbxDepartment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxDepartment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxDepartment.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxDepartment.Location = New System.Drawing.Point(105, 298)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(288, 22)
        Me.cbxDepartment.TabIndex = 32
        '
        'lblDepartment
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.lblDepartment.Appearance = Appearance12
        Me.lblDepartment.Location = New System.Drawing.Point(26, 301)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(73, 23)
        Me.lblDepartment.TabIndex = 33
        Me.lblDepartment.Text = "Department:"
        '
        'frmResourceGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(762, 532)
        Me.Name = "frmResourceGroup"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Resource Groups"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceCategory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccessories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgResourceType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsResourceType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraDataSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxVATCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents bsResourceType As System.Windows.Forms.BindingSource
    Friend WithEvents dgResourceType As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraDataSource1 As Infragistics.Win.UltraWinDataSource.UltraDataSource
    Friend WithEvents lblVATCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxVATCode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxLedgerCode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblLedgerCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDepartment As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
