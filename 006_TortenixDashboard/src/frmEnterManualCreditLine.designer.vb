<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnterManualCreditLine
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
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Credit Heading", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Credit Heading", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Credit Heading", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the value of the line", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant ledger code from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Credit Heading", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand7 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblLedgerAllocation", -1)
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LedgerAllocationID")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebitTransType")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebitTransID")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebitTransLineID")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreditTransType")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreditTransID")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreditTransLineID")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Amount")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransLineNo", 0, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Allocated invoice lines", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand8 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblDLInvoiceLine", -1)
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidValue")
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LineValue")
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransID")
        Dim UltraGridColumn59 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransLineNo")
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GoodsValue")
        Dim UltraGridColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SourceType")
        Dim UltraGridColumn62 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SourceID")
        Dim UltraGridColumn63 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATCode")
        Dim UltraGridColumn64 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATRate")
        Dim UltraGridColumn65 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATValue")
        Dim UltraGridColumn66 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Narrative")
        Dim UltraGridColumn67 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransLineID")
        Dim UltraGridColumn68 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LedgerCodeID")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Funding")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Department")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDepartment")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoice")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblFunding")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblLedgerCode")
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblVATCode")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Correlating invoice lines", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab3 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("ribbon1")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddAllocation")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAllocation")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddAllocation")
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAllocation")
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Credit Heading", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant department from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Credit Heading", Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant charge category from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.txtNarrative = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblNarrative = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLineValue = New Infragistics.Win.Misc.UltraLabel()
        Me.txtLineValue = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.cbxLedgerCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblLedgerCode = New Infragistics.Win.Misc.UltraLabel()
        Me.splAllocations = New System.Windows.Forms.SplitContainer()
        Me.dgAllocations = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsAllocation = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.dgInvoiceLines = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsInvoiceLines = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.tbAllocations = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.txtDepartment = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtChargeCategory = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxChargeCategory = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNarrative, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLineValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splAllocations, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splAllocations.Panel1.SuspendLayout()
        Me.splAllocations.Panel2.SuspendLayout()
        Me.splAllocations.SuspendLayout()
        CType(Me.dgAllocations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsAllocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgInvoiceLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsInvoiceLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbAllocations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxChargeCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtChargeCategory)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxChargeCategory)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtDepartment)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxDepartment)
        Me.frmBase_Fill_Panel.Controls.Add(Me.splAllocations)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLedgerCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxLedgerCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtLineValue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLineValue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNarrative)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtNarrative)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(715, 323)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'txtNarrative
        '
        Me.txtNarrative.Location = New System.Drawing.Point(128, 48)
        Me.txtNarrative.MaxLength = 60
        Me.txtNarrative.Multiline = True
        Me.txtNarrative.Name = "txtNarrative"
        Me.txtNarrative.Size = New System.Drawing.Size(232, 21)
        Me.txtNarrative.TabIndex = 54
        UltraToolTipInfo1.ToolTipTextFormatted = "Type the heading that <br/>will appear on the credit <br/>note."
        UltraToolTipInfo1.ToolTipTitle = "Credit Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtNarrative, UltraToolTipInfo1)
        '
        'lblNarrative
        '
        Appearance23.TextHAlignAsString = "Right"
        Me.lblNarrative.Appearance = Appearance23
        Me.lblNarrative.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblNarrative.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblNarrative.Location = New System.Drawing.Point(26, 48)
        Me.lblNarrative.Name = "lblNarrative"
        Me.lblNarrative.Size = New System.Drawing.Size(96, 21)
        Me.lblNarrative.TabIndex = 50
        Me.lblNarrative.Text = "Narrative:"
        UltraToolTipInfo2.ToolTipTextFormatted = "Type the heading that <br/>will appear on the credit <br/>note."
        UltraToolTipInfo2.ToolTipTitle = "Credit Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblNarrative, UltraToolTipInfo2)
        '
        'lblLineValue
        '
        Appearance24.TextHAlignAsString = "Right"
        Me.lblLineValue.Appearance = Appearance24
        Me.lblLineValue.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblLineValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblLineValue.Location = New System.Drawing.Point(26, 19)
        Me.lblLineValue.Name = "lblLineValue"
        Me.lblLineValue.Size = New System.Drawing.Size(96, 21)
        Me.lblLineValue.TabIndex = 52
        Me.lblLineValue.Text = "Line Value:"
        UltraToolTipInfo3.ToolTipTextFormatted = "Type the heading that <br/>will appear on the credit <br/>note."
        UltraToolTipInfo3.ToolTipTitle = "Credit Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLineValue, UltraToolTipInfo3)
        '
        'txtLineValue
        '
        Me.txtLineValue.Location = New System.Drawing.Point(128, 19)
        Me.txtLineValue.MaskInput = "{currency:5.2}"
        Me.txtLineValue.Name = "txtLineValue"
        Me.txtLineValue.Size = New System.Drawing.Size(71, 21)
        Me.txtLineValue.TabIndex = 53
        UltraToolTipInfo4.ToolTipText = "Enter the value of the line"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLineValue, UltraToolTipInfo4)
        '
        'cbxLedgerCode
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxLedgerCode.DisplayLayout.Appearance = Appearance12
        Me.cbxLedgerCode.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxLedgerCode.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance11.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.Appearance = Appearance11
        Appearance9.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance9
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance10.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance10.BackColor2 = System.Drawing.SystemColors.Control
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.PromptAppearance = Appearance10
        Me.cbxLedgerCode.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxLedgerCode.DisplayLayout.MaxRowScrollRegions = 1
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveCellAppearance = Appearance4
        Appearance3.BackColor = System.Drawing.SystemColors.Highlight
        Appearance3.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveRowAppearance = Appearance3
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.CardAreaAppearance = Appearance5
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxLedgerCode.DisplayLayout.Override.CellAppearance = Appearance7
        Me.cbxLedgerCode.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxLedgerCode.DisplayLayout.Override.CellPadding = 0
        Appearance6.BackColor = System.Drawing.SystemColors.Control
        Appearance6.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance6.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance6.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.GroupByRowAppearance = Appearance6
        Appearance13.TextHAlignAsString = "Left"
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderAppearance = Appearance13
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.Color.Silver
        Me.cbxLedgerCode.DisplayLayout.Override.RowAppearance = Appearance14
        Me.cbxLedgerCode.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxLedgerCode.DisplayLayout.Override.TemplateAddRowAppearance = Appearance15
        Me.cbxLedgerCode.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxLedgerCode.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxLedgerCode.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxLedgerCode.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxLedgerCode.Location = New System.Drawing.Point(128, 77)
        Me.cbxLedgerCode.Name = "cbxLedgerCode"
        Me.cbxLedgerCode.Size = New System.Drawing.Size(232, 22)
        Me.cbxLedgerCode.TabIndex = 55
        UltraToolTipInfo5.ToolTipText = "Select the relevant ledger code from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxLedgerCode, UltraToolTipInfo5)
        '
        'lblLedgerCode
        '
        Appearance25.TextHAlignAsString = "Right"
        Appearance25.TextVAlignAsString = "Middle"
        Me.lblLedgerCode.Appearance = Appearance25
        Me.lblLedgerCode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblLedgerCode.Location = New System.Drawing.Point(26, 77)
        Me.lblLedgerCode.Name = "lblLedgerCode"
        Me.lblLedgerCode.Size = New System.Drawing.Size(96, 22)
        Me.lblLedgerCode.TabIndex = 56
        Me.lblLedgerCode.Text = "Ledger Code:"
        UltraToolTipInfo6.ToolTipTextFormatted = "Type the heading that <br/>will appear on the credit <br/>note."
        UltraToolTipInfo6.ToolTipTitle = "Credit Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLedgerCode, UltraToolTipInfo6)
        '
        'splAllocations
        '
        Me.splAllocations.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.splAllocations.Location = New System.Drawing.Point(0, 166)
        Me.splAllocations.Name = "splAllocations"
        '
        'splAllocations.Panel1
        '
        Me.splAllocations.Panel1.Controls.Add(Me.dgAllocations)
        Me.splAllocations.Panel1.Controls.Add(Me.UltraLabel2)
        Me.InboxControlStyler1.SetStyleSettings(Me.splAllocations.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'splAllocations.Panel2
        '
        Me.splAllocations.Panel2.Controls.Add(Me.dgInvoiceLines)
        Me.splAllocations.Panel2.Controls.Add(Me.UltraLabel1)
        Me.InboxControlStyler1.SetStyleSettings(Me.splAllocations.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.splAllocations.Size = New System.Drawing.Size(715, 157)
        Me.splAllocations.SplitterDistance = 341
        Me.InboxControlStyler1.SetStyleSettings(Me.splAllocations, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.splAllocations.TabIndex = 57
        '
        'dgAllocations
        '
        Me.dgAllocations.DataSource = Me.bsAllocation
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgAllocations.DisplayLayout.Appearance = Appearance19
        Me.dgAllocations.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn23.Header.VisiblePosition = 0
        UltraGridColumn23.Hidden = True
        UltraGridColumn24.Header.Caption = "Debit Trans Type"
        UltraGridColumn24.Header.VisiblePosition = 1
        UltraGridColumn25.Header.VisiblePosition = 3
        UltraGridColumn25.Hidden = True
        UltraGridColumn26.Header.VisiblePosition = 2
        UltraGridColumn26.Hidden = True
        UltraGridColumn27.Header.Caption = "Credit Trans Type"
        UltraGridColumn27.Header.VisiblePosition = 6
        UltraGridColumn28.Header.VisiblePosition = 8
        UltraGridColumn28.Hidden = True
        UltraGridColumn29.Header.VisiblePosition = 4
        UltraGridColumn29.Hidden = True
        UltraGridColumn30.Format = "c"
        UltraGridColumn30.Header.VisiblePosition = 7
        UltraGridColumn30.Width = 160
        UltraGridColumn31.Header.VisiblePosition = 9
        UltraGridColumn31.Hidden = True
        UltraGridColumn32.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn32.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn32.DataType = GetType(Integer)
        UltraGridColumn32.Header.Caption = "Line No"
        UltraGridColumn32.Header.VisiblePosition = 5
        UltraGridColumn32.Width = 99
        UltraGridBand7.Columns.AddRange(New Object() {UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32})
        Me.dgAllocations.DisplayLayout.BandsSerializer.Add(UltraGridBand7)
        Me.dgAllocations.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgAllocations.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance17.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.dgAllocations.DisplayLayout.GroupByBox.Appearance = Appearance17
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgAllocations.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance18
        Me.dgAllocations.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgAllocations.DisplayLayout.GroupByBox.Hidden = True
        Appearance2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance2.BackColor2 = System.Drawing.SystemColors.Control
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgAllocations.DisplayLayout.GroupByBox.PromptAppearance = Appearance2
        Me.dgAllocations.DisplayLayout.MaxBandDepth = 1
        Me.dgAllocations.DisplayLayout.MaxColScrollRegions = 1
        Me.dgAllocations.DisplayLayout.MaxRowScrollRegions = 1
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Appearance22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgAllocations.DisplayLayout.Override.ActiveCellAppearance = Appearance22
        Appearance8.BackColor = System.Drawing.SystemColors.Highlight
        Appearance8.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgAllocations.DisplayLayout.Override.ActiveRowAppearance = Appearance8
        Me.dgAllocations.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgAllocations.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Me.dgAllocations.DisplayLayout.Override.CardAreaAppearance = Appearance21
        Appearance1.BorderColor = System.Drawing.Color.Silver
        Appearance1.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgAllocations.DisplayLayout.Override.CellAppearance = Appearance1
        Me.dgAllocations.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgAllocations.DisplayLayout.Override.CellPadding = 0
        Appearance26.BackColor = System.Drawing.SystemColors.Control
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.dgAllocations.DisplayLayout.Override.GroupByRowAppearance = Appearance26
        Appearance27.TextHAlignAsString = "Left"
        Me.dgAllocations.DisplayLayout.Override.HeaderAppearance = Appearance27
        Me.dgAllocations.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgAllocations.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BorderColor = System.Drawing.Color.Silver
        Me.dgAllocations.DisplayLayout.Override.RowAppearance = Appearance28
        Me.dgAllocations.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance20.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgAllocations.DisplayLayout.Override.TemplateAddRowAppearance = Appearance20
        Me.dgAllocations.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgAllocations.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgAllocations.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgAllocations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAllocations.Location = New System.Drawing.Point(0, 23)
        Me.dgAllocations.Name = "dgAllocations"
        Me.dgAllocations.Size = New System.Drawing.Size(341, 134)
        Me.dgAllocations.TabIndex = 1
        Me.dgAllocations.Text = "UltraGrid1"
        UltraToolTipInfo7.ToolTipText = "Allocated invoice lines"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgAllocations, UltraToolTipInfo7)
        '
        'bsAllocation
        '
        Me.bsAllocation.DataSource = GetType(Tortenix.DataObject.Models.tblLedgerAllocation)
        '
        'UltraLabel2
        '
        Appearance48.TextHAlignAsString = "Center"
        Appearance48.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance48
        Me.UltraLabel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraLabel2.Location = New System.Drawing.Point(0, 0)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(341, 23)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Allocations"
        '
        'dgInvoiceLines
        '
        Me.dgInvoiceLines.DataSource = Me.bsInvoiceLines
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgInvoiceLines.DisplayLayout.Appearance = Appearance49
        Me.dgInvoiceLines.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn56.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn56.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn56.Format = "c"
        UltraGridColumn56.Header.Caption = "Paid Value"
        UltraGridColumn56.Header.VisiblePosition = 4
        UltraGridColumn57.Format = "c"
        UltraGridColumn57.Header.Caption = "Line Value"
        UltraGridColumn57.Header.VisiblePosition = 3
        UltraGridColumn58.Header.VisiblePosition = 0
        UltraGridColumn58.Hidden = True
        UltraGridColumn59.Header.Caption = "Line No"
        UltraGridColumn59.Header.VisiblePosition = 1
        UltraGridColumn60.Format = "c"
        UltraGridColumn60.Header.Caption = "Goods Value"
        UltraGridColumn60.Header.VisiblePosition = 2
        UltraGridColumn60.Hidden = True
        UltraGridColumn61.Header.VisiblePosition = 5
        UltraGridColumn61.Hidden = True
        UltraGridColumn62.Header.VisiblePosition = 6
        UltraGridColumn62.Hidden = True
        UltraGridColumn63.Header.VisiblePosition = 7
        UltraGridColumn63.Hidden = True
        UltraGridColumn64.Header.VisiblePosition = 8
        UltraGridColumn64.Hidden = True
        UltraGridColumn65.Header.VisiblePosition = 9
        UltraGridColumn65.Hidden = True
        UltraGridColumn66.Header.VisiblePosition = 10
        UltraGridColumn67.Header.VisiblePosition = 11
        UltraGridColumn67.Hidden = True
        UltraGridColumn68.Header.VisiblePosition = 12
        UltraGridColumn68.Hidden = True
        UltraGridColumn40.Header.VisiblePosition = 13
        UltraGridColumn40.Hidden = True
        UltraGridColumn41.Header.VisiblePosition = 14
        UltraGridColumn41.Hidden = True
        UltraGridColumn42.Header.VisiblePosition = 15
        UltraGridColumn42.Hidden = True
        UltraGridColumn43.Header.VisiblePosition = 16
        UltraGridColumn43.Hidden = True
        UltraGridColumn44.Header.VisiblePosition = 17
        UltraGridColumn44.Hidden = True
        UltraGridColumn45.Header.VisiblePosition = 18
        UltraGridColumn45.Hidden = True
        UltraGridColumn46.Header.VisiblePosition = 19
        UltraGridColumn46.Hidden = True
        UltraGridColumn47.Header.VisiblePosition = 20
        UltraGridColumn47.Hidden = True
        UltraGridBand8.Columns.AddRange(New Object() {UltraGridColumn56, UltraGridColumn57, UltraGridColumn58, UltraGridColumn59, UltraGridColumn60, UltraGridColumn61, UltraGridColumn62, UltraGridColumn63, UltraGridColumn64, UltraGridColumn65, UltraGridColumn66, UltraGridColumn67, UltraGridColumn68, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47})
        UltraGridBand8.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgInvoiceLines.DisplayLayout.BandsSerializer.Add(UltraGridBand8)
        Me.dgInvoiceLines.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgInvoiceLines.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance29.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.dgInvoiceLines.DisplayLayout.GroupByBox.Appearance = Appearance29
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgInvoiceLines.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance31
        Me.dgInvoiceLines.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgInvoiceLines.DisplayLayout.GroupByBox.Hidden = True
        Appearance32.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance32.BackColor2 = System.Drawing.SystemColors.Control
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance32.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgInvoiceLines.DisplayLayout.GroupByBox.PromptAppearance = Appearance32
        Me.dgInvoiceLines.DisplayLayout.MaxBandDepth = 1
        Me.dgInvoiceLines.DisplayLayout.MaxColScrollRegions = 1
        Me.dgInvoiceLines.DisplayLayout.MaxRowScrollRegions = 1
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgInvoiceLines.DisplayLayout.Override.ActiveCellAppearance = Appearance33
        Appearance34.BackColor = System.Drawing.SystemColors.Highlight
        Appearance34.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgInvoiceLines.DisplayLayout.Override.ActiveRowAppearance = Appearance34
        Me.dgInvoiceLines.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgInvoiceLines.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Me.dgInvoiceLines.DisplayLayout.Override.CardAreaAppearance = Appearance35
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Appearance36.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgInvoiceLines.DisplayLayout.Override.CellAppearance = Appearance36
        Me.dgInvoiceLines.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgInvoiceLines.DisplayLayout.Override.CellPadding = 0
        Appearance37.BackColor = System.Drawing.SystemColors.Control
        Appearance37.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance37.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance37.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance37.BorderColor = System.Drawing.SystemColors.Window
        Me.dgInvoiceLines.DisplayLayout.Override.GroupByRowAppearance = Appearance37
        Appearance38.TextHAlignAsString = "Left"
        Me.dgInvoiceLines.DisplayLayout.Override.HeaderAppearance = Appearance38
        Me.dgInvoiceLines.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgInvoiceLines.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.BorderColor = System.Drawing.Color.Silver
        Me.dgInvoiceLines.DisplayLayout.Override.RowAppearance = Appearance39
        Me.dgInvoiceLines.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance30.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgInvoiceLines.DisplayLayout.Override.TemplateAddRowAppearance = Appearance30
        Me.dgInvoiceLines.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgInvoiceLines.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgInvoiceLines.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgInvoiceLines.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgInvoiceLines.Location = New System.Drawing.Point(0, 23)
        Me.dgInvoiceLines.Name = "dgInvoiceLines"
        Me.dgInvoiceLines.Size = New System.Drawing.Size(370, 134)
        Me.dgInvoiceLines.TabIndex = 1
        UltraToolTipInfo8.ToolTipText = "Correlating invoice lines"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgInvoiceLines, UltraToolTipInfo8)
        '
        'bsInvoiceLines
        '
        Me.bsInvoiceLines.DataSource = GetType(Tortenix.DataObject.Models.tblDLInvoiceLine)
        '
        'UltraLabel1
        '
        Appearance40.TextHAlignAsString = "Center"
        Appearance40.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance40
        Me.UltraLabel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraLabel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(370, 23)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Invoice Lines"
        '
        'tbAllocations
        '
        Me.tbAllocations.DesignerFlags = 1
        Me.tbAllocations.DockWithinContainer = Me.frmBase_Fill_Panel
        Me.tbAllocations.Office2007UICompatibility = False
        RibbonTab3.Caption = "Invoices"
        RibbonGroup3.Caption = "Invoice Allocations"
        ButtonTool5.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6})
        RibbonTab3.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup3})
        Me.tbAllocations.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab3})
        Me.tbAllocations.ShowFullMenusDelay = 500
        Appearance41.Image = My.Resources.Resources.AddProvision32
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance41
        ButtonTool3.SharedPropsInternal.Caption = "Add Allocation"
        Appearance42.Image = My.Resources.Resources.Delete32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance42
        ButtonTool4.SharedPropsInternal.Caption = "Remove Allocation"
        Me.tbAllocations.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 162)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(715, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbAllocations
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 485)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(715, 0)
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
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 323)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbAllocations
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(715, 162)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 323)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbAllocations
        '
        'txtDepartment
        '
        Appearance43.TextHAlignAsString = "Right"
        Appearance43.TextVAlignAsString = "Middle"
        Me.txtDepartment.Appearance = Appearance43
        Me.txtDepartment.BackColorInternal = System.Drawing.Color.Transparent
        Me.txtDepartment.Location = New System.Drawing.Point(26, 107)
        Me.txtDepartment.Name = "txtDepartment"
        Me.txtDepartment.Size = New System.Drawing.Size(96, 22)
        Me.txtDepartment.TabIndex = 59
        Me.txtDepartment.Text = "Department:"
        UltraToolTipInfo9.ToolTipTextFormatted = "Type the heading that <br/>will appear on the credit <br/>note."
        UltraToolTipInfo9.ToolTipTitle = "Credit Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDepartment, UltraToolTipInfo9)
        '
        'cbxDepartment
        '
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxDepartment.DisplayLayout.Appearance = Appearance44
        Me.cbxDepartment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxDepartment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance45.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance45.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance45.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.GroupByBox.Appearance = Appearance45
        Appearance46.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance46
        Me.cbxDepartment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance47.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance47.BackColor2 = System.Drawing.SystemColors.Control
        Appearance47.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance47.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.PromptAppearance = Appearance47
        Me.cbxDepartment.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxDepartment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxDepartment.DisplayLayout.Override.ActiveCellAppearance = Appearance50
        Appearance51.BackColor = System.Drawing.SystemColors.Highlight
        Appearance51.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxDepartment.DisplayLayout.Override.ActiveRowAppearance = Appearance51
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance52.BackColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.CardAreaAppearance = Appearance52
        Appearance53.BorderColor = System.Drawing.Color.Silver
        Appearance53.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxDepartment.DisplayLayout.Override.CellAppearance = Appearance53
        Me.cbxDepartment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxDepartment.DisplayLayout.Override.CellPadding = 0
        Appearance54.BackColor = System.Drawing.SystemColors.Control
        Appearance54.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance54.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance54.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance54.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.GroupByRowAppearance = Appearance54
        Appearance55.TextHAlignAsString = "Left"
        Me.cbxDepartment.DisplayLayout.Override.HeaderAppearance = Appearance55
        Me.cbxDepartment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxDepartment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Appearance56.BorderColor = System.Drawing.Color.Silver
        Me.cbxDepartment.DisplayLayout.Override.RowAppearance = Appearance56
        Me.cbxDepartment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance58.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxDepartment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance58
        Me.cbxDepartment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxDepartment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxDepartment.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxDepartment.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxDepartment.Location = New System.Drawing.Point(128, 107)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(232, 22)
        Me.cbxDepartment.TabIndex = 58
        UltraToolTipInfo10.ToolTipText = "Select the relevant department from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDepartment, UltraToolTipInfo10)
        '
        'txtChargeCategory
        '
        Appearance59.TextHAlignAsString = "Right"
        Appearance59.TextVAlignAsString = "Middle"
        Me.txtChargeCategory.Appearance = Appearance59
        Me.txtChargeCategory.BackColorInternal = System.Drawing.Color.Transparent
        Me.txtChargeCategory.Location = New System.Drawing.Point(26, 137)
        Me.txtChargeCategory.Name = "txtChargeCategory"
        Me.txtChargeCategory.Size = New System.Drawing.Size(96, 22)
        Me.txtChargeCategory.TabIndex = 61
        Me.txtChargeCategory.Text = "Charge Category:"
        UltraToolTipInfo11.ToolTipTextFormatted = "Type the heading that <br/>will appear on the credit <br/>note."
        UltraToolTipInfo11.ToolTipTitle = "Credit Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtChargeCategory, UltraToolTipInfo11)
        '
        'cbxChargeCategory
        '
        Appearance60.BackColor = System.Drawing.SystemColors.Window
        Appearance60.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxChargeCategory.DisplayLayout.Appearance = Appearance60
        Me.cbxChargeCategory.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxChargeCategory.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance61.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance61.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance61.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance61.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxChargeCategory.DisplayLayout.GroupByBox.Appearance = Appearance61
        Appearance62.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxChargeCategory.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance62
        Me.cbxChargeCategory.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance63.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance63.BackColor2 = System.Drawing.SystemColors.Control
        Appearance63.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance63.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxChargeCategory.DisplayLayout.GroupByBox.PromptAppearance = Appearance63
        Me.cbxChargeCategory.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxChargeCategory.DisplayLayout.MaxRowScrollRegions = 1
        Appearance64.BackColor = System.Drawing.SystemColors.Window
        Appearance64.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxChargeCategory.DisplayLayout.Override.ActiveCellAppearance = Appearance64
        Appearance65.BackColor = System.Drawing.SystemColors.Highlight
        Appearance65.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxChargeCategory.DisplayLayout.Override.ActiveRowAppearance = Appearance65
        Me.cbxChargeCategory.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxChargeCategory.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance66.BackColor = System.Drawing.SystemColors.Window
        Me.cbxChargeCategory.DisplayLayout.Override.CardAreaAppearance = Appearance66
        Appearance67.BorderColor = System.Drawing.Color.Silver
        Appearance67.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxChargeCategory.DisplayLayout.Override.CellAppearance = Appearance67
        Me.cbxChargeCategory.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxChargeCategory.DisplayLayout.Override.CellPadding = 0
        Appearance68.BackColor = System.Drawing.SystemColors.Control
        Appearance68.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance68.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance68.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance68.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxChargeCategory.DisplayLayout.Override.GroupByRowAppearance = Appearance68
        Appearance69.TextHAlignAsString = "Left"
        Me.cbxChargeCategory.DisplayLayout.Override.HeaderAppearance = Appearance69
        Me.cbxChargeCategory.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxChargeCategory.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance70.BackColor = System.Drawing.SystemColors.Window
        Appearance70.BorderColor = System.Drawing.Color.Silver
        Me.cbxChargeCategory.DisplayLayout.Override.RowAppearance = Appearance70
        Me.cbxChargeCategory.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance71.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxChargeCategory.DisplayLayout.Override.TemplateAddRowAppearance = Appearance71
        Me.cbxChargeCategory.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxChargeCategory.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxChargeCategory.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxChargeCategory.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxChargeCategory.Location = New System.Drawing.Point(128, 137)
        Me.cbxChargeCategory.Name = "cbxChargeCategory"
        Me.cbxChargeCategory.Size = New System.Drawing.Size(232, 22)
        Me.cbxChargeCategory.TabIndex = 60
        UltraToolTipInfo12.ToolTipText = "Select the relevant charge category from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxChargeCategory, UltraToolTipInfo12)
        '
        'frmEnterManualCreditLine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(715, 510)
        Me.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.Name = "frmEnterManualCreditLine"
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
        CType(Me.txtNarrative, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLineValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splAllocations.Panel1.ResumeLayout(False)
        Me.splAllocations.Panel2.ResumeLayout(False)
        CType(Me.splAllocations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splAllocations.ResumeLayout(False)
        CType(Me.dgAllocations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsAllocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgInvoiceLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsInvoiceLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbAllocations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxChargeCategory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblNarrative As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtNarrative As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLineValue As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents lblLineValue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLedgerCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxLedgerCode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents splAllocations As System.Windows.Forms.SplitContainer
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dgInvoiceLines As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents dgAllocations As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsAllocation As System.Windows.Forms.BindingSource
    Friend WithEvents bsInvoiceLines As System.Windows.Forms.BindingSource
    Friend WithEvents tbAllocations As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents txtChargeCategory As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxChargeCategory As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtDepartment As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
