Partial Class frmEnterManualCredits
    Inherits frmInputBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand7 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblDLCreditLine", -1)
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LineValue")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransId")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransLineNo")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SourceType")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SourceID")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATCode")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VatRate")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GoodsValue")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VatValue")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Narrative")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransLineID")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LedgerCodeID")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Funding")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Department")
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDepartment")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblFunding")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblLedgerCode")
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblVATCode")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLCredit")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilName", 0)
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Table of credit lines", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim RibbonTab4 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("File")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Credit Line")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddLine")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditLine")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteLine")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddLine")
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteLine")
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditLine")
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Credit Heading", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Credit Heading", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the type of debtor or choose to enter the specific Invoice No or Account No", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "School", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Find Payer...", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem28 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem29 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem30 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem31 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem19 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem20 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem21 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem22 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem23 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem24 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem25 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Credit Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Credit Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Billing Type, Year and Period", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant credit reason", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant invoice set", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.cbxVATRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxLedgerCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxFunding = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraCombo2 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraCombo1 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cbxActivityGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dgCreditLine = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsDLCreditLine = New System.Windows.Forms.BindingSource(Me.components)
        Me._Panel2_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbCreditLine = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._Panel2_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Panel2_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Panel2_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtVat = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtTotal = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label3 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtGoods = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblInvoiceHeading = New Infragistics.Win.Misc.UltraLabel()
        Me.txtInvoiceHeading = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.gbxAccountType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optAccountType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.txtAccountNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnInvoiceSearch = New Infragistics.Win.Misc.UltraButton()
        Me.btnAccNoSearch = New Infragistics.Win.Misc.UltraButton()
        Me.txtInvoiceNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.pnlPayer = New System.Windows.Forms.Panel()
        Me.btnFindPayer = New Infragistics.Win.Misc.UltraButton()
        Me.txtPayerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPayerAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraOptionSet1 = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.UltraButton1 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTextEditor2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.UltraButton2 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTextEditor3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTextEditor4 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraCombo3 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblCreditDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpCreditdate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.pnlBillingType = New System.Windows.Forms.Panel()
        Me.cbxCreditReason = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtCreditReason = New Infragistics.Win.Misc.UltraLabel()
        Me.lblInvoiceSet = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxInvoiceSet = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxVATRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraCombo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraCombo1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.cbxActivityGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgCreditLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsDLCreditLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCreditLine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtVat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGoods, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInvoiceHeading, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxAccountType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxAccountType.SuspendLayout()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccountNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInvoiceNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPayer.SuspendLayout()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraOptionSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTextEditor2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTextEditor3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTextEditor4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraCombo3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpCreditdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCreditReason, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxVATRate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtCreditReason)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxCreditReason)
        Me.frmBase_Fill_Panel.Controls.Add(Me.GroupBox1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceHeading)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtGoods)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCreditDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label2)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpCreditdate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtVat)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtInvoiceHeading)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtTotal)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label3)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxAccountType)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1101, 502)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxVATRate
        '
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxVATRate.DisplayLayout.Appearance = Appearance36
        Me.cbxVATRate.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxVATRate.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance37.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance37.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance37.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance37.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxVATRate.DisplayLayout.GroupByBox.Appearance = Appearance37
        Appearance38.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxVATRate.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance38
        Me.cbxVATRate.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance39.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance39.BackColor2 = System.Drawing.SystemColors.Control
        Appearance39.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance39.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxVATRate.DisplayLayout.GroupByBox.PromptAppearance = Appearance39
        Me.cbxVATRate.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxVATRate.DisplayLayout.MaxRowScrollRegions = 1
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Appearance40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxVATRate.DisplayLayout.Override.ActiveCellAppearance = Appearance40
        Appearance41.BackColor = System.Drawing.SystemColors.Highlight
        Appearance41.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxVATRate.DisplayLayout.Override.ActiveRowAppearance = Appearance41
        Me.cbxVATRate.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxVATRate.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance42.BackColor = System.Drawing.SystemColors.Window
        Me.cbxVATRate.DisplayLayout.Override.CardAreaAppearance = Appearance42
        Appearance43.BorderColor = System.Drawing.Color.Silver
        Appearance43.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxVATRate.DisplayLayout.Override.CellAppearance = Appearance43
        Me.cbxVATRate.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxVATRate.DisplayLayout.Override.CellPadding = 0
        Appearance44.BackColor = System.Drawing.SystemColors.Control
        Appearance44.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance44.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance44.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxVATRate.DisplayLayout.Override.GroupByRowAppearance = Appearance44
        Appearance45.TextHAlignAsString = "Left"
        Me.cbxVATRate.DisplayLayout.Override.HeaderAppearance = Appearance45
        Me.cbxVATRate.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxVATRate.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance46.BackColor = System.Drawing.SystemColors.Window
        Appearance46.BorderColor = System.Drawing.Color.Silver
        Me.cbxVATRate.DisplayLayout.Override.RowAppearance = Appearance46
        Me.cbxVATRate.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance47.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxVATRate.DisplayLayout.Override.TemplateAddRowAppearance = Appearance47
        Me.cbxVATRate.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxVATRate.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxVATRate.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxVATRate.Location = New System.Drawing.Point(725, 101)
        Me.cbxVATRate.Name = "cbxVATRate"
        Me.cbxVATRate.Size = New System.Drawing.Size(100, 22)
        Me.cbxVATRate.TabIndex = 56
        Me.cbxVATRate.Visible = False
        '
        'cbxLedgerCode
        '
        Me.cbxLedgerCode.Location = New System.Drawing.Point(300, 79)
        Me.cbxLedgerCode.Name = "cbxLedgerCode"
        Me.cbxLedgerCode.Size = New System.Drawing.Size(137, 22)
        Me.cbxLedgerCode.TabIndex = 52
        Me.cbxLedgerCode.TabStop = False
        Me.cbxLedgerCode.Visible = False
        '
        'cbxFunding
        '
        Me.cbxFunding.Location = New System.Drawing.Point(393, 156)
        Me.cbxFunding.Name = "cbxFunding"
        Me.cbxFunding.Size = New System.Drawing.Size(137, 22)
        Me.cbxFunding.TabIndex = 58
        Me.cbxFunding.TabStop = False
        Me.cbxFunding.Visible = False
        '
        'cbxDepartment
        '
        Me.cbxDepartment.Location = New System.Drawing.Point(393, 128)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(137, 22)
        Me.cbxDepartment.TabIndex = 57
        Me.cbxDepartment.TabStop = False
        Me.cbxDepartment.Visible = False
        '
        'UltraCombo2
        '
        Me.UltraCombo2.Location = New System.Drawing.Point(320, 231)
        Me.UltraCombo2.Name = "UltraCombo2"
        Me.UltraCombo2.Size = New System.Drawing.Size(137, 22)
        Me.UltraCombo2.TabIndex = 34
        Me.UltraCombo2.TabStop = False
        Me.UltraCombo2.Visible = False
        '
        'UltraCombo1
        '
        Me.UltraCombo1.Location = New System.Drawing.Point(320, 255)
        Me.UltraCombo1.Name = "UltraCombo1"
        Me.UltraCombo1.Size = New System.Drawing.Size(136, 22)
        Me.UltraCombo1.TabIndex = 35
        Me.UltraCombo1.TabStop = False
        Me.UltraCombo1.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.cbxFunding)
        Me.Panel2.Controls.Add(Me.cbxDepartment)
        Me.Panel2.Controls.Add(Me.cbxLedgerCode)
        Me.Panel2.Controls.Add(Me.cbxActivityGroup)
        Me.Panel2.Controls.Add(Me.dgCreditLine)
        Me.Panel2.Controls.Add(Me._Panel2_Toolbars_Dock_Area_Left)
        Me.Panel2.Controls.Add(Me._Panel2_Toolbars_Dock_Area_Right)
        Me.Panel2.Controls.Add(Me._Panel2_Toolbars_Dock_Area_Bottom)
        Me.Panel2.Controls.Add(Me._Panel2_Toolbars_Dock_Area_Top)
        Me.Panel2.Location = New System.Drawing.Point(14, 19)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1041, 224)
        Me.InboxControlStyler1.SetStyleSettings(Me.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Panel2.TabIndex = 38
        '
        'cbxActivityGroup
        '
        Me.cbxActivityGroup.Location = New System.Drawing.Point(117, 79)
        Me.cbxActivityGroup.Name = "cbxActivityGroup"
        Me.cbxActivityGroup.Size = New System.Drawing.Size(137, 22)
        Me.cbxActivityGroup.TabIndex = 34
        Me.cbxActivityGroup.TabStop = False
        Me.cbxActivityGroup.Visible = False
        '
        'dgCreditLine
        '
        Me.dgCreditLine.DataSource = Me.bsDLCreditLine
        Appearance48.BackColor = System.Drawing.SystemColors.Window
        Appearance48.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgCreditLine.DisplayLayout.Appearance = Appearance48
        Me.dgCreditLine.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn21.Format = "c"
        UltraGridColumn21.Header.VisiblePosition = 7
        UltraGridColumn21.Hidden = True
        UltraGridColumn22.Header.VisiblePosition = 12
        UltraGridColumn22.Hidden = True
        UltraGridColumn23.Header.VisiblePosition = 13
        UltraGridColumn23.Hidden = True
        UltraGridColumn24.Header.VisiblePosition = 0
        UltraGridColumn24.Hidden = True
        UltraGridColumn25.Header.VisiblePosition = 11
        UltraGridColumn25.Hidden = True
        UltraGridColumn26.EditorComponent = Me.cbxVATRate
        UltraGridColumn26.Header.VisiblePosition = 8
        UltraGridColumn26.Width = 86
        UltraGridColumn27.Format = ""
        UltraGridColumn27.Header.VisiblePosition = 1
        UltraGridColumn27.Hidden = True
        UltraGridColumn28.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn28.Format = "c"
        UltraGridColumn28.Header.Caption = "Goods Value"
        UltraGridColumn28.Header.VisiblePosition = 9
        UltraGridColumn28.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn29.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn29.Format = "c"
        UltraGridColumn29.Header.Caption = "VAT Value"
        UltraGridColumn29.Header.VisiblePosition = 10
        UltraGridColumn29.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn30.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn30.Header.VisiblePosition = 6
        UltraGridColumn30.Width = 377
        UltraGridColumn31.Header.VisiblePosition = 14
        UltraGridColumn31.Hidden = True
        UltraGridColumn32.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn32.EditorComponent = Me.cbxLedgerCode
        UltraGridColumn32.Header.Caption = "Ledger Code"
        UltraGridColumn32.Header.VisiblePosition = 3
        UltraGridColumn32.Width = 82
        UltraGridColumn33.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn33.EditorComponent = Me.cbxFunding
        UltraGridColumn33.Header.Caption = "Charge Category"
        UltraGridColumn33.Header.VisiblePosition = 5
        UltraGridColumn33.Width = 113
        UltraGridColumn34.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn34.EditorComponent = Me.cbxDepartment
        UltraGridColumn34.Header.VisiblePosition = 4
        UltraGridColumn34.Width = 101
        UltraGridColumn35.Header.VisiblePosition = 16
        UltraGridColumn35.Hidden = True
        UltraGridColumn36.Header.VisiblePosition = 19
        UltraGridColumn36.Hidden = True
        UltraGridColumn37.Header.VisiblePosition = 17
        UltraGridColumn37.Hidden = True
        UltraGridColumn38.Header.VisiblePosition = 18
        UltraGridColumn38.Hidden = True
        UltraGridColumn39.Header.VisiblePosition = 15
        UltraGridColumn39.Hidden = True
        UltraGridColumn40.Header.VisiblePosition = 20
        UltraGridColumn40.Hidden = True
        UltraGridColumn1.Header.VisiblePosition = 2
        UltraGridBand7.Columns.AddRange(New Object() {UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn1})
        Me.dgCreditLine.DisplayLayout.BandsSerializer.Add(UltraGridBand7)
        Me.dgCreditLine.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgCreditLine.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance78.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance78.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance78.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance78.BorderColor = System.Drawing.SystemColors.Window
        Me.dgCreditLine.DisplayLayout.GroupByBox.Appearance = Appearance78
        Appearance79.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgCreditLine.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance79
        Me.dgCreditLine.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgCreditLine.DisplayLayout.GroupByBox.Hidden = True
        Appearance80.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance80.BackColor2 = System.Drawing.SystemColors.Control
        Appearance80.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance80.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgCreditLine.DisplayLayout.GroupByBox.PromptAppearance = Appearance80
        Me.dgCreditLine.DisplayLayout.MaxColScrollRegions = 1
        Me.dgCreditLine.DisplayLayout.MaxRowScrollRegions = 1
        Appearance75.BackColor = System.Drawing.SystemColors.Window
        Appearance75.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgCreditLine.DisplayLayout.Override.ActiveCellAppearance = Appearance75
        Appearance76.BackColor = System.Drawing.SystemColors.Highlight
        Appearance76.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgCreditLine.DisplayLayout.Override.ActiveRowAppearance = Appearance76
        Me.dgCreditLine.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgCreditLine.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance77.BackColor = System.Drawing.SystemColors.Window
        Me.dgCreditLine.DisplayLayout.Override.CardAreaAppearance = Appearance77
        Appearance69.BorderColor = System.Drawing.Color.Silver
        Appearance69.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgCreditLine.DisplayLayout.Override.CellAppearance = Appearance69
        Me.dgCreditLine.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgCreditLine.DisplayLayout.Override.CellPadding = 0
        Appearance70.BackColor = System.Drawing.SystemColors.Control
        Appearance70.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance70.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance70.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance70.BorderColor = System.Drawing.SystemColors.Window
        Me.dgCreditLine.DisplayLayout.Override.GroupByRowAppearance = Appearance70
        Appearance71.TextHAlignAsString = "Left"
        Me.dgCreditLine.DisplayLayout.Override.HeaderAppearance = Appearance71
        Me.dgCreditLine.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgCreditLine.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance72.BackColor = System.Drawing.SystemColors.Window
        Appearance72.BorderColor = System.Drawing.Color.Silver
        Me.dgCreditLine.DisplayLayout.Override.RowAppearance = Appearance72
        Me.dgCreditLine.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance73.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgCreditLine.DisplayLayout.Override.TemplateAddRowAppearance = Appearance73
        Me.dgCreditLine.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgCreditLine.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgCreditLine.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgCreditLine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgCreditLine.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgCreditLine.Location = New System.Drawing.Point(0, 0)
        Me.dgCreditLine.Name = "dgCreditLine"
        Me.dgCreditLine.Size = New System.Drawing.Size(1041, 224)
        Me.dgCreditLine.TabIndex = 31
        Me.dgCreditLine.Text = "UltraGrid1"
        UltraToolTipInfo5.ToolTipText = "Table of credit lines"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgCreditLine, UltraToolTipInfo5)
        '
        'bsDLCreditLine
        '
        Me.bsDLCreditLine.DataSource = GetType(Tortenix.DataObject.Models.tblDLCreditLine)
        '
        '_Panel2_Toolbars_Dock_Area_Left
        '
        Me._Panel2_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel2_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._Panel2_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._Panel2_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Panel2_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._Panel2_Toolbars_Dock_Area_Left.Name = "_Panel2_Toolbars_Dock_Area_Left"
        Me._Panel2_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 224)
        Me._Panel2_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbCreditLine
        '
        'tbCreditLine
        '
        Me.tbCreditLine.DesignerFlags = 1
        Me.tbCreditLine.DockWithinContainer = Me.Panel2
        Me.tbCreditLine.Office2007UICompatibility = False
        RibbonTab4.Caption = "File"
        RibbonGroup4.Caption = "Credit Line"
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool5, ButtonTool6})
        RibbonTab4.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup4})
        Me.tbCreditLine.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab4})
        Me.tbCreditLine.ShowFullMenusDelay = 500
        Appearance81.Image = My.Resources.Resources.New32
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance81
        Appearance82.Image = My.Resources.Resources.New16
        ButtonTool7.SharedPropsInternal.AppearancesSmall.Appearance = Appearance82
        ButtonTool7.SharedPropsInternal.Caption = "Add Line"
        Appearance83.Image = My.Resources.Resources.Delete32
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance83
        Appearance84.Image = My.Resources.Resources.Delete16
        ButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance84
        ButtonTool3.SharedPropsInternal.Caption = "Delete"
        Appearance85.Image = My.Resources.Resources.Edit32
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance85
        Appearance86.Image = My.Resources.Resources.Edit16
        ButtonTool8.SharedPropsInternal.AppearancesSmall.Appearance = Appearance86
        ButtonTool8.SharedPropsInternal.Caption = "Edit Line"
        Me.tbCreditLine.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool3, ButtonTool8})
        '
        '_Panel2_Toolbars_Dock_Area_Right
        '
        Me._Panel2_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel2_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._Panel2_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._Panel2_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Panel2_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1041, 0)
        Me._Panel2_Toolbars_Dock_Area_Right.Name = "_Panel2_Toolbars_Dock_Area_Right"
        Me._Panel2_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 224)
        Me._Panel2_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbCreditLine
        '
        '_Panel2_Toolbars_Dock_Area_Bottom
        '
        Me._Panel2_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel2_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._Panel2_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._Panel2_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Panel2_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 224)
        Me._Panel2_Toolbars_Dock_Area_Bottom.Name = "_Panel2_Toolbars_Dock_Area_Bottom"
        Me._Panel2_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1041, 0)
        Me._Panel2_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbCreditLine
        '
        '_Panel2_Toolbars_Dock_Area_Top
        '
        Me._Panel2_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel2_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._Panel2_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._Panel2_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Panel2_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._Panel2_Toolbars_Dock_Area_Top.Name = "_Panel2_Toolbars_Dock_Area_Top"
        Me._Panel2_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1041, 0)
        Me._Panel2_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbCreditLine
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 206)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1070, 243)
        Me.InboxControlStyler1.SetStyleSettings(Me.GroupBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.GroupBox1.TabIndex = 49
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Credit Lines"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance55.TextHAlignAsString = "Right"
        Me.Label2.Appearance = Appearance55
        Me.Label2.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(881, 459)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 17)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "VAT:"
        '
        'txtVat
        '
        Me.txtVat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVat.FormatString = "c"
        Me.txtVat.Location = New System.Drawing.Point(921, 455)
        Me.txtVat.Name = "txtVat"
        Me.txtVat.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtVat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtVat.ReadOnly = True
        Me.txtVat.Size = New System.Drawing.Size(56, 21)
        Me.txtVat.TabIndex = 41
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance68.TextHAlignAsString = "Right"
        Me.Label1.Appearance = Appearance68
        Me.Label1.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(983, 459)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 16)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Total:"
        '
        'txtTotal
        '
        Me.txtTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotal.FormatString = "c"
        Me.txtTotal.Location = New System.Drawing.Point(1026, 455)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtTotal.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(56, 21)
        Me.txtTotal.TabIndex = 39
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance74.TextHAlignAsString = "Right"
        Me.Label3.Appearance = Appearance74
        Me.Label3.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(698, 459)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 17)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Goods:"
        '
        'txtGoods
        '
        Me.txtGoods.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGoods.FormatString = "c"
        Me.txtGoods.Location = New System.Drawing.Point(819, 455)
        Me.txtGoods.Name = "txtGoods"
        Me.txtGoods.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtGoods.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtGoods.ReadOnly = True
        Me.txtGoods.Size = New System.Drawing.Size(56, 21)
        Me.txtGoods.TabIndex = 43
        '
        'lblInvoiceHeading
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblInvoiceHeading.Appearance = Appearance1
        Me.lblInvoiceHeading.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoiceHeading.Location = New System.Drawing.Point(51, 176)
        Me.lblInvoiceHeading.Name = "lblInvoiceHeading"
        Me.lblInvoiceHeading.Size = New System.Drawing.Size(96, 24)
        Me.lblInvoiceHeading.TabIndex = 47
        Me.lblInvoiceHeading.Text = "Credit Heading:"
        UltraToolTipInfo6.ToolTipTextFormatted = "Type the heading that <br/>will appear on the credit <br/>note."
        UltraToolTipInfo6.ToolTipTitle = "Credit Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblInvoiceHeading, UltraToolTipInfo6)
        '
        'txtInvoiceHeading
        '
        Me.txtInvoiceHeading.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInvoiceHeading.Location = New System.Drawing.Point(151, 174)
        Me.txtInvoiceHeading.MaxLength = 100
        Me.txtInvoiceHeading.Name = "txtInvoiceHeading"
        Me.txtInvoiceHeading.Size = New System.Drawing.Size(937, 21)
        Me.txtInvoiceHeading.TabIndex = 46
        UltraToolTipInfo7.ToolTipTextFormatted = "Type the heading that <br/>will appear on the credit <br/>note."
        UltraToolTipInfo7.ToolTipTitle = "Credit Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtInvoiceHeading, UltraToolTipInfo7)
        '
        'gbxAccountType
        '
        Me.gbxAccountType.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbxAccountType.Controls.Add(Me.optAccountType)
        Me.gbxAccountType.Controls.Add(Me.txtAccountNo)
        Me.gbxAccountType.Controls.Add(Me.btnInvoiceSearch)
        Me.gbxAccountType.Controls.Add(Me.btnAccNoSearch)
        Me.gbxAccountType.Controls.Add(Me.txtInvoiceNo)
        Me.gbxAccountType.Controls.Add(Me.cbxSchool)
        Me.gbxAccountType.Controls.Add(Me.pnlPayer)
        Me.gbxAccountType.Location = New System.Drawing.Point(12, 11)
        Me.gbxAccountType.Name = "gbxAccountType"
        Me.gbxAccountType.Size = New System.Drawing.Size(353, 156)
        Me.gbxAccountType.TabIndex = 4
        Me.gbxAccountType.Text = "Account Type"
        '
        'optAccountType
        '
        Me.optAccountType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "P"
        ValueListItem1.DisplayText = "Individual"
        ValueListItem2.DataValue = "O"
        ValueListItem2.DisplayText = "Organisation"
        ValueListItem3.DataValue = "S"
        ValueListItem3.DisplayText = "School"
        ValueListItem4.DataValue = "I"
        ValueListItem4.DisplayText = "Invoice No"
        ValueListItem5.DataValue = "A"
        ValueListItem5.DisplayText = "Account No"
        Me.optAccountType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5})
        Me.optAccountType.ItemSpacingHorizontal = 8
        Me.optAccountType.ItemSpacingVertical = 8
        Me.optAccountType.Location = New System.Drawing.Point(26, 19)
        Me.optAccountType.Name = "optAccountType"
        Me.optAccountType.Size = New System.Drawing.Size(93, 122)
        Me.optAccountType.TabIndex = 105
        UltraToolTipInfo8.ToolTipText = "Select the type of debtor or choose to enter the specific Invoice No or Account " &
    "No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optAccountType, UltraToolTipInfo8)
        '
        'txtAccountNo
        '
        Me.txtAccountNo.Location = New System.Drawing.Point(169, 122)
        Me.txtAccountNo.Name = "txtAccountNo"
        Me.txtAccountNo.Size = New System.Drawing.Size(100, 21)
        Me.txtAccountNo.TabIndex = 100
        UltraToolTipInfo10.ToolTipTextFormatted = "Type the number of<br/>the account that you<br/>want to credit.<br/>"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAccountNo, UltraToolTipInfo10)
        Me.txtAccountNo.Visible = False
        '
        'btnInvoiceSearch
        '
        Me.btnInvoiceSearch.Location = New System.Drawing.Point(271, 100)
        Me.btnInvoiceSearch.Name = "btnInvoiceSearch"
        Me.btnInvoiceSearch.Size = New System.Drawing.Size(54, 20)
        Me.btnInvoiceSearch.TabIndex = 100
        Me.btnInvoiceSearch.Text = "Search"
        UltraToolTipInfo11.ToolTipTextFormatted = "Type the number of<br/>the invoice that you<br/>want to credit.<br/>"
        UltraToolTipInfo11.ToolTipTitle = "Invoice No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnInvoiceSearch, UltraToolTipInfo11)
        Me.btnInvoiceSearch.Visible = False
        '
        'btnAccNoSearch
        '
        Me.btnAccNoSearch.Location = New System.Drawing.Point(271, 123)
        Me.btnAccNoSearch.Name = "btnAccNoSearch"
        Me.btnAccNoSearch.Size = New System.Drawing.Size(54, 20)
        Me.btnAccNoSearch.TabIndex = 101
        Me.btnAccNoSearch.Text = "Search"
        Me.btnAccNoSearch.Visible = False
        '
        'txtInvoiceNo
        '
        Me.txtInvoiceNo.Location = New System.Drawing.Point(168, 99)
        Me.txtInvoiceNo.Name = "txtInvoiceNo"
        Me.txtInvoiceNo.Size = New System.Drawing.Size(100, 21)
        Me.txtInvoiceNo.TabIndex = 104
        UltraToolTipInfo9.ToolTipTextFormatted = "Type the number of<br/>the invoice that you<br/>want to credit.<br/>"
        UltraToolTipInfo9.ToolTipTitle = "Invoice No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtInvoiceNo, UltraToolTipInfo9)
        Me.txtInvoiceNo.Visible = False
        '
        'cbxSchool
        '
        Me.cbxSchool.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxSchool.LimitToList = True
        Me.cbxSchool.Location = New System.Drawing.Point(133, 70)
        Me.cbxSchool.MaxDropDownItems = 10
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(216, 22)
        Me.cbxSchool.TabIndex = 101
        UltraToolTipInfo13.ToolTipTextFormatted = "Select a school from<br/>the list.&edsp;"
        UltraToolTipInfo13.ToolTipTitle = "School"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchool, UltraToolTipInfo13)
        Me.cbxSchool.Visible = False
        '
        'pnlPayer
        '
        Me.pnlPayer.BackColor = System.Drawing.Color.Transparent
        Me.pnlPayer.Controls.Add(Me.btnFindPayer)
        Me.pnlPayer.Controls.Add(Me.txtPayerName)
        Me.pnlPayer.Controls.Add(Me.txtPayerAddress)
        Me.pnlPayer.Location = New System.Drawing.Point(133, 18)
        Me.pnlPayer.Name = "pnlPayer"
        Me.pnlPayer.Size = New System.Drawing.Size(208, 127)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlPayer, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlPayer.TabIndex = 100
        '
        'btnFindPayer
        '
        Me.btnFindPayer.Location = New System.Drawing.Point(8, 2)
        Me.btnFindPayer.Name = "btnFindPayer"
        Me.btnFindPayer.Size = New System.Drawing.Size(184, 23)
        Me.btnFindPayer.TabIndex = 99
        Me.btnFindPayer.Text = "Find Payer..."
        UltraToolTipInfo14.ToolTipTextFormatted = "Click this button to <br/>open the Payer <br/>Search window."
        UltraToolTipInfo14.ToolTipTitle = "Find Payer..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPayer, UltraToolTipInfo14)
        '
        'txtPayerName
        '
        Appearance91.BackColor = System.Drawing.Color.AliceBlue
        Appearance91.Cursor = System.Windows.Forms.Cursors.No
        Me.txtPayerName.Appearance = Appearance91
        Me.txtPayerName.BackColor = System.Drawing.Color.AliceBlue
        Me.txtPayerName.Cursor = System.Windows.Forms.Cursors.No
        Me.txtPayerName.Location = New System.Drawing.Point(8, 24)
        Me.txtPayerName.Name = "txtPayerName"
        Me.txtPayerName.ReadOnly = True
        Me.txtPayerName.Size = New System.Drawing.Size(184, 21)
        Me.txtPayerName.TabIndex = 97
        Me.txtPayerName.TabStop = False
        UltraToolTipInfo15.ToolTipTextFormatted = "Payer's name and address."
        UltraToolTipInfo15.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerName, UltraToolTipInfo15)
        '
        'txtPayerAddress
        '
        Appearance92.BackColor = System.Drawing.Color.AliceBlue
        Appearance92.Cursor = System.Windows.Forms.Cursors.No
        Me.txtPayerAddress.Appearance = Appearance92
        Me.txtPayerAddress.BackColor = System.Drawing.Color.AliceBlue
        Me.txtPayerAddress.Cursor = System.Windows.Forms.Cursors.No
        Me.txtPayerAddress.Location = New System.Drawing.Point(8, 45)
        Me.txtPayerAddress.Multiline = True
        Me.txtPayerAddress.Name = "txtPayerAddress"
        Me.txtPayerAddress.ReadOnly = True
        Me.txtPayerAddress.Size = New System.Drawing.Size(184, 80)
        Me.txtPayerAddress.TabIndex = 98
        Me.txtPayerAddress.TabStop = False
        UltraToolTipInfo16.ToolTipTextFormatted = "Payer's name and address."
        UltraToolTipInfo16.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerAddress, UltraToolTipInfo16)
        '
        'UltraOptionSet1
        '
        Me.UltraOptionSet1.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraOptionSet1.CheckedIndex = 0
        ValueListItem28.DataValue = "P"
        ValueListItem28.DisplayText = "Individual"
        ValueListItem29.DataValue = "O"
        ValueListItem29.DisplayText = "Organisation"
        ValueListItem30.DataValue = "S"
        ValueListItem30.DisplayText = "School"
        ValueListItem31.DataValue = "I"
        ValueListItem31.DisplayText = "Invoice No"
        ValueListItem6.DataValue = "P"
        ValueListItem6.DisplayText = "Individual"
        ValueListItem7.DataValue = "O"
        ValueListItem7.DisplayText = "Organisation"
        ValueListItem8.DataValue = "S"
        ValueListItem8.DisplayText = "School"
        ValueListItem9.DataValue = "I"
        ValueListItem9.DisplayText = "Invoice No"
        ValueListItem10.DataValue = "P"
        ValueListItem10.DisplayText = "Individual"
        ValueListItem11.DataValue = "O"
        ValueListItem11.DisplayText = "Organisation"
        ValueListItem12.DataValue = "S"
        ValueListItem12.DisplayText = "School"
        ValueListItem13.DataValue = "I"
        ValueListItem13.DisplayText = "Invoice No"
        ValueListItem14.DataValue = "P"
        ValueListItem14.DisplayText = "Individual"
        ValueListItem15.DataValue = "O"
        ValueListItem15.DisplayText = "Organisation"
        ValueListItem16.DataValue = "S"
        ValueListItem16.DisplayText = "School"
        ValueListItem17.DataValue = "I"
        ValueListItem17.DisplayText = "Invoice No"
        ValueListItem18.DataValue = "P"
        ValueListItem18.DisplayText = "Individual"
        ValueListItem19.DataValue = "O"
        ValueListItem19.DisplayText = "Organisation"
        ValueListItem20.DataValue = "S"
        ValueListItem20.DisplayText = "School"
        ValueListItem21.DataValue = "I"
        ValueListItem21.DisplayText = "Invoice No"
        ValueListItem22.DataValue = "P"
        ValueListItem22.DisplayText = "Individual"
        ValueListItem23.DataValue = "O"
        ValueListItem23.DisplayText = "Organisation"
        ValueListItem24.DataValue = "S"
        ValueListItem24.DisplayText = "School"
        ValueListItem25.DataValue = "I"
        ValueListItem25.DisplayText = "Invoice No"
        Me.UltraOptionSet1.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem28, ValueListItem29, ValueListItem30, ValueListItem31, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10, ValueListItem11, ValueListItem12, ValueListItem13, ValueListItem14, ValueListItem15, ValueListItem16, ValueListItem17, ValueListItem18, ValueListItem19, ValueListItem20, ValueListItem21, ValueListItem22, ValueListItem23, ValueListItem24, ValueListItem25})
        Me.UltraOptionSet1.ItemSpacingHorizontal = 8
        Me.UltraOptionSet1.ItemSpacingVertical = 8
        Me.UltraOptionSet1.Location = New System.Drawing.Point(26, 19)
        Me.UltraOptionSet1.Name = "UltraOptionSet1"
        Me.UltraOptionSet1.Size = New System.Drawing.Size(93, 120)
        Me.UltraOptionSet1.TabIndex = 105
        Me.UltraOptionSet1.Text = "Individual"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(125, 86)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(40, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.TextBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.TextBox1.TabIndex = 104
        '
        'UltraButton1
        '
        Me.UltraButton1.Location = New System.Drawing.Point(271, 90)
        Me.UltraButton1.Name = "UltraButton1"
        Me.UltraButton1.Size = New System.Drawing.Size(54, 20)
        Me.UltraButton1.TabIndex = 100
        Me.UltraButton1.Text = "Search"
        '
        'UltraTextEditor2
        '
        Me.UltraTextEditor2.Location = New System.Drawing.Point(168, 89)
        Me.UltraTextEditor2.Name = "UltraTextEditor2"
        Me.UltraTextEditor2.Size = New System.Drawing.Size(100, 21)
        Me.UltraTextEditor2.TabIndex = 104
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Location = New System.Drawing.Point(133, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(208, 127)
        Me.InboxControlStyler1.SetStyleSettings(Me.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Panel1.TabIndex = 100
        '
        'UltraButton2
        '
        Me.UltraButton2.Location = New System.Drawing.Point(8, 2)
        Me.UltraButton2.Name = "UltraButton2"
        Me.UltraButton2.Size = New System.Drawing.Size(184, 23)
        Me.UltraButton2.TabIndex = 99
        Me.UltraButton2.Text = "Find Payer..."
        '
        'UltraTextEditor3
        '
        Appearance101.BackColor = System.Drawing.Color.AliceBlue
        Appearance101.Cursor = System.Windows.Forms.Cursors.No
        Me.UltraTextEditor3.Appearance = Appearance101
        Me.UltraTextEditor3.BackColor = System.Drawing.Color.AliceBlue
        Me.UltraTextEditor3.Cursor = System.Windows.Forms.Cursors.No
        Me.UltraTextEditor3.Location = New System.Drawing.Point(8, 24)
        Me.UltraTextEditor3.Name = "UltraTextEditor3"
        Me.UltraTextEditor3.ReadOnly = True
        Me.UltraTextEditor3.Size = New System.Drawing.Size(184, 21)
        Me.UltraTextEditor3.TabIndex = 97
        Me.UltraTextEditor3.TabStop = False
        '
        'UltraTextEditor4
        '
        Appearance102.BackColor = System.Drawing.Color.AliceBlue
        Appearance102.Cursor = System.Windows.Forms.Cursors.No
        Me.UltraTextEditor4.Appearance = Appearance102
        Me.UltraTextEditor4.BackColor = System.Drawing.Color.AliceBlue
        Me.UltraTextEditor4.Cursor = System.Windows.Forms.Cursors.No
        Me.UltraTextEditor4.Location = New System.Drawing.Point(8, 45)
        Me.UltraTextEditor4.Multiline = True
        Me.UltraTextEditor4.Name = "UltraTextEditor4"
        Me.UltraTextEditor4.ReadOnly = True
        Me.UltraTextEditor4.Size = New System.Drawing.Size(184, 80)
        Me.UltraTextEditor4.TabIndex = 98
        Me.UltraTextEditor4.TabStop = False
        '
        'UltraCombo3
        '
        Me.UltraCombo3.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.UltraCombo3.LimitToList = True
        Me.UltraCombo3.Location = New System.Drawing.Point(133, 66)
        Me.UltraCombo3.MaxDropDownItems = 10
        Me.UltraCombo3.Name = "UltraCombo3"
        Me.UltraCombo3.Size = New System.Drawing.Size(216, 22)
        Me.UltraCombo3.TabIndex = 101
        '
        'lblCreditDate
        '
        Appearance103.TextHAlignAsString = "Right"
        Appearance103.TextVAlignAsString = "Middle"
        Me.lblCreditDate.Appearance = Appearance103
        Me.lblCreditDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCreditDate.Location = New System.Drawing.Point(750, 16)
        Me.lblCreditDate.Name = "lblCreditDate"
        Me.lblCreditDate.Size = New System.Drawing.Size(75, 24)
        Me.lblCreditDate.TabIndex = 8
        Me.lblCreditDate.Text = "Credit Date:"
        UltraToolTipInfo12.ToolTipTextFormatted = "Enter the date of <br/>this credit."
        UltraToolTipInfo12.ToolTipTitle = "Credit Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblCreditDate, UltraToolTipInfo12)
        '
        'dtpCreditdate
        '
        Me.dtpCreditdate.DateTime = New Date(2008, 10, 1, 0, 0, 0, 0)
        Me.dtpCreditdate.Location = New System.Drawing.Point(832, 18)
        Me.dtpCreditdate.Name = "dtpCreditdate"
        Me.dtpCreditdate.Size = New System.Drawing.Size(112, 21)
        Me.dtpCreditdate.TabIndex = 0
        UltraToolTipInfo21.ToolTipTextFormatted = "Enter the date of <br/>this credit."
        UltraToolTipInfo21.ToolTipTitle = "Credit Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpCreditdate, UltraToolTipInfo21)
        Me.dtpCreditdate.Value = New Date(2008, 10, 1, 0, 0, 0, 0)
        '
        'pnlBillingType
        '
        Me.pnlBillingType.Location = New System.Drawing.Point(375, 11)
        Me.pnlBillingType.Name = "pnlBillingType"
        Me.pnlBillingType.Size = New System.Drawing.Size(314, 80)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlBillingType, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlBillingType.TabIndex = 48
        UltraToolTipInfo20.ToolTipText = "Select the relevant Billing Type, Year and Period"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.pnlBillingType, UltraToolTipInfo20)
        '
        'cbxCreditReason
        '
        Appearance93.BackColor = System.Drawing.SystemColors.Window
        Appearance93.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxCreditReason.DisplayLayout.Appearance = Appearance93
        Me.cbxCreditReason.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxCreditReason.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance94.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance94.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance94.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance94.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCreditReason.DisplayLayout.GroupByBox.Appearance = Appearance94
        Appearance95.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCreditReason.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance95
        Me.cbxCreditReason.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance96.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance96.BackColor2 = System.Drawing.SystemColors.Control
        Appearance96.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance96.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCreditReason.DisplayLayout.GroupByBox.PromptAppearance = Appearance96
        Me.cbxCreditReason.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxCreditReason.DisplayLayout.MaxRowScrollRegions = 1
        Appearance97.BackColor = System.Drawing.SystemColors.Window
        Appearance97.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxCreditReason.DisplayLayout.Override.ActiveCellAppearance = Appearance97
        Appearance98.BackColor = System.Drawing.SystemColors.Highlight
        Appearance98.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxCreditReason.DisplayLayout.Override.ActiveRowAppearance = Appearance98
        Me.cbxCreditReason.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxCreditReason.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance99.BackColor = System.Drawing.SystemColors.Window
        Me.cbxCreditReason.DisplayLayout.Override.CardAreaAppearance = Appearance99
        Appearance100.BorderColor = System.Drawing.Color.Silver
        Appearance100.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxCreditReason.DisplayLayout.Override.CellAppearance = Appearance100
        Me.cbxCreditReason.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxCreditReason.DisplayLayout.Override.CellPadding = 0
        Appearance104.BackColor = System.Drawing.SystemColors.Control
        Appearance104.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance104.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance104.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance104.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCreditReason.DisplayLayout.Override.GroupByRowAppearance = Appearance104
        Appearance87.TextHAlignAsString = "Left"
        Me.cbxCreditReason.DisplayLayout.Override.HeaderAppearance = Appearance87
        Me.cbxCreditReason.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxCreditReason.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance88.BackColor = System.Drawing.SystemColors.Window
        Appearance88.BorderColor = System.Drawing.Color.Silver
        Me.cbxCreditReason.DisplayLayout.Override.RowAppearance = Appearance88
        Me.cbxCreditReason.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance89.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxCreditReason.DisplayLayout.Override.TemplateAddRowAppearance = Appearance89
        Me.cbxCreditReason.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxCreditReason.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxCreditReason.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxCreditReason.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxCreditReason.Location = New System.Drawing.Point(498, 101)
        Me.cbxCreditReason.Name = "cbxCreditReason"
        Me.cbxCreditReason.Size = New System.Drawing.Size(187, 22)
        Me.cbxCreditReason.TabIndex = 52
        UltraToolTipInfo17.ToolTipText = "Select the relevant credit reason"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCreditReason, UltraToolTipInfo17)
        '
        'txtCreditReason
        '
        Appearance90.TextHAlignAsString = "Right"
        Appearance90.TextVAlignAsString = "Middle"
        Me.txtCreditReason.Appearance = Appearance90
        Me.txtCreditReason.Location = New System.Drawing.Point(392, 101)
        Me.txtCreditReason.Name = "txtCreditReason"
        Me.txtCreditReason.Size = New System.Drawing.Size(82, 22)
        Me.txtCreditReason.TabIndex = 53
        Me.txtCreditReason.Text = "Credit Reason:"
        '
        'lblInvoiceSet
        '
        Appearance50.TextHAlignAsString = "Right"
        Appearance50.TextVAlignAsString = "Middle"
        Me.lblInvoiceSet.Appearance = Appearance50
        Me.lblInvoiceSet.Location = New System.Drawing.Point(392, 129)
        Me.lblInvoiceSet.Name = "lblInvoiceSet"
        Me.lblInvoiceSet.Size = New System.Drawing.Size(82, 22)
        Me.lblInvoiceSet.TabIndex = 55
        Me.lblInvoiceSet.Text = "Invoice Set:"
        '
        'cbxInvoiceSet
        '
        Appearance57.BackColor = System.Drawing.SystemColors.Window
        Appearance57.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxInvoiceSet.DisplayLayout.Appearance = Appearance57
        Me.cbxInvoiceSet.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxInvoiceSet.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance58.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance58.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance58.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.Appearance = Appearance58
        Appearance59.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance59
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance60.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance60.BackColor2 = System.Drawing.SystemColors.Control
        Appearance60.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance60.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.PromptAppearance = Appearance60
        Me.cbxInvoiceSet.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxInvoiceSet.DisplayLayout.MaxRowScrollRegions = 1
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Appearance61.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveCellAppearance = Appearance61
        Appearance62.BackColor = System.Drawing.SystemColors.Highlight
        Appearance62.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveRowAppearance = Appearance62
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance63.BackColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.CardAreaAppearance = Appearance63
        Appearance64.BorderColor = System.Drawing.Color.Silver
        Appearance64.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxInvoiceSet.DisplayLayout.Override.CellAppearance = Appearance64
        Me.cbxInvoiceSet.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxInvoiceSet.DisplayLayout.Override.CellPadding = 0
        Appearance65.BackColor = System.Drawing.SystemColors.Control
        Appearance65.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance65.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance65.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance65.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.GroupByRowAppearance = Appearance65
        Appearance51.TextHAlignAsString = "Left"
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderAppearance = Appearance51
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance52.BackColor = System.Drawing.SystemColors.Window
        Appearance52.BorderColor = System.Drawing.Color.Silver
        Me.cbxInvoiceSet.DisplayLayout.Override.RowAppearance = Appearance52
        Me.cbxInvoiceSet.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance53.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxInvoiceSet.DisplayLayout.Override.TemplateAddRowAppearance = Appearance53
        Me.cbxInvoiceSet.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxInvoiceSet.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxInvoiceSet.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxInvoiceSet.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxInvoiceSet.Location = New System.Drawing.Point(498, 129)
        Me.cbxInvoiceSet.Name = "cbxInvoiceSet"
        Me.cbxInvoiceSet.Size = New System.Drawing.Size(187, 22)
        Me.cbxInvoiceSet.TabIndex = 54
        UltraToolTipInfo18.ToolTipText = "Select the relevant invoice set"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxInvoiceSet, UltraToolTipInfo18)
        '
        'frmEnterManualCredits
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1101, 691)
        Me.Name = "frmEnterManualCredits"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Enter Manual Credits"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxVATRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraCombo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraCombo1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.cbxActivityGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgCreditLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsDLCreditLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCreditLine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.txtVat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGoods, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInvoiceHeading, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxAccountType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxAccountType.ResumeLayout(False)
        Me.gbxAccountType.PerformLayout()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccountNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInvoiceNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPayer.ResumeLayout(False)
        Me.pnlPayer.PerformLayout()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraOptionSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTextEditor2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTextEditor3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTextEditor4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraCombo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpCreditdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCreditReason, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
