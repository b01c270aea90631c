<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnterManualInvoices
    Inherits Tortenix.Dashboard.frmInputBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbxAccountType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtInvoiceHeading As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblInvoiceHeading As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpInvoicedate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblInvoiceDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPayerAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPayerName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents pnlPayer As System.Windows.Forms.Panel
    Friend WithEvents txtTotal As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtVat As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtGoods As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cbxSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivityGroup As Infragistics.Win.UltraWinGrid.UltraCombo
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
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Find Payer...", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the type of debtor or choose to enter the specific Account No", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "School", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice Heading", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice Heading", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblDLInvoiceLine", -1)
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidValue")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LineValue")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransID")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransLineNo")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GoodsValue")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SourceType")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SourceID")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATCode")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATRate")
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATValue")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Narrative")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransLineID")
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LedgerCodeID")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Funding")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Department")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SchoolID")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDepartment")
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoice")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblFunding")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblLedgerCode")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchool")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblVATCode")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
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
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Invoice Lines", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("InvoiceLines")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddLine")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteLine")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddLine")
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnterManualInvoices))
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteLine")
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Payment Due", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Payment Due", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Billing Type, Year and Period", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant invoice set", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice Date", Infragistics.Win.DefaultableBoolean.[Default])
        Me.cbxVATRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxLedgerCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxFunding = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivityGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.gbxAccountType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnAccountNoSearch = New Infragistics.Win.Misc.UltraButton()
        Me.pnlPayer = New System.Windows.Forms.Panel()
        Me.btnFindPayer = New Infragistics.Win.Misc.UltraButton()
        Me.txtPayerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPayerAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtAccountNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.optAccountType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblInvoiceDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpInvoicedate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblInvoiceHeading = New Infragistics.Win.Misc.UltraLabel()
        Me.txtInvoiceHeading = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTotal = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtVat = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label3 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtGoods = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dgInvoice = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsDLInvoiceLine = New System.Windows.Forms.BindingSource(Me.components)
        Me._Panel1_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbInvoiceLine = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._Panel1_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Panel1_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._Panel1_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpPaymentDue = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.pnlBillingType = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPeriodText = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cbxInvoiceSet = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblInvoiceSet = New Infragistics.Win.Misc.UltraLabel()
        Me.lblOrderNo = New Infragistics.Win.Misc.UltraLabel()
        Me.txtOrderNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxVATRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxAccountType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxAccountType.SuspendLayout()
        Me.pnlPayer.SuspendLayout()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccountNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpInvoicedate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInvoiceHeading, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGoods, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.dgInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsDLInvoiceLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbInvoiceLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPaymentDue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtPeriodText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrderNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtOrderNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblOrderNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPeriodText)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.GroupBox1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtGoods)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtVat)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtTotal)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxAccountType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpPaymentDue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel4)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpInvoicedate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceHeading)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtInvoiceHeading)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label3)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivityGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label2)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(989, 601)
        '
        'InboxControlStyler1
        '
        InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxVATRate
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxVATRate.DisplayLayout.Appearance = Appearance1
        Me.cbxVATRate.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxVATRate.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxVATRate.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxVATRate.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxVATRate.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxVATRate.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxVATRate.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxVATRate.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxVATRate.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxVATRate.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxVATRate.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxVATRate.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxVATRate.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxVATRate.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxVATRate.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxVATRate.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxVATRate.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxVATRate.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxVATRate.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxVATRate.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.cbxVATRate.DisplayLayout.Override.RowAppearance = Appearance12
        Me.cbxVATRate.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxVATRate.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.cbxVATRate.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxVATRate.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxVATRate.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxVATRate.Location = New System.Drawing.Point(694, 76)
        Me.cbxVATRate.Name = "cbxVATRate"
        Me.cbxVATRate.Size = New System.Drawing.Size(100, 22)
        Me.cbxVATRate.TabIndex = 42
        Me.cbxVATRate.Visible = False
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
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Appearance22.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxLedgerCode.DisplayLayout.Override.CellAppearance = Appearance22
        Me.cbxLedgerCode.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxLedgerCode.DisplayLayout.Override.CellPadding = 0
        Appearance23.BackColor = System.Drawing.SystemColors.Control
        Appearance23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance23.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance23.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.GroupByRowAppearance = Appearance23
        Appearance24.TextHAlignAsString = "Left"
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderAppearance = Appearance24
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Me.cbxLedgerCode.DisplayLayout.Override.RowAppearance = Appearance25
        Me.cbxLedgerCode.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxLedgerCode.DisplayLayout.Override.TemplateAddRowAppearance = Appearance26
        Me.cbxLedgerCode.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxLedgerCode.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxLedgerCode.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxLedgerCode.Location = New System.Drawing.Point(588, 132)
        Me.cbxLedgerCode.Name = "cbxLedgerCode"
        Me.cbxLedgerCode.Size = New System.Drawing.Size(100, 22)
        Me.cbxLedgerCode.TabIndex = 9
        Me.cbxLedgerCode.Visible = False
        '
        'cbxFunding
        '
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxFunding.DisplayLayout.Appearance = Appearance27
        Me.cbxFunding.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxFunding.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance28.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance28.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance28.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxFunding.DisplayLayout.GroupByBox.Appearance = Appearance28
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxFunding.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance29
        Me.cbxFunding.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance30.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance30.BackColor2 = System.Drawing.SystemColors.Control
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxFunding.DisplayLayout.GroupByBox.PromptAppearance = Appearance30
        Me.cbxFunding.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxFunding.DisplayLayout.MaxRowScrollRegions = 1
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxFunding.DisplayLayout.Override.ActiveCellAppearance = Appearance32
        Appearance33.BackColor = System.Drawing.SystemColors.Highlight
        Appearance33.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxFunding.DisplayLayout.Override.ActiveRowAppearance = Appearance33
        Me.cbxFunding.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxFunding.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Me.cbxFunding.DisplayLayout.Override.CardAreaAppearance = Appearance34
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Appearance35.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxFunding.DisplayLayout.Override.CellAppearance = Appearance35
        Me.cbxFunding.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxFunding.DisplayLayout.Override.CellPadding = 0
        Appearance36.BackColor = System.Drawing.SystemColors.Control
        Appearance36.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance36.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance36.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxFunding.DisplayLayout.Override.GroupByRowAppearance = Appearance36
        Appearance37.TextHAlignAsString = "Left"
        Me.cbxFunding.DisplayLayout.Override.HeaderAppearance = Appearance37
        Me.cbxFunding.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxFunding.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BorderColor = System.Drawing.Color.Silver
        Me.cbxFunding.DisplayLayout.Override.RowAppearance = Appearance38
        Me.cbxFunding.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance39.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxFunding.DisplayLayout.Override.TemplateAddRowAppearance = Appearance39
        Me.cbxFunding.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxFunding.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxFunding.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxFunding.Location = New System.Drawing.Point(588, 104)
        Me.cbxFunding.Name = "cbxFunding"
        Me.cbxFunding.Size = New System.Drawing.Size(100, 22)
        Me.cbxFunding.TabIndex = 36
        Me.cbxFunding.Visible = False
        '
        'cbxDepartment
        '
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Appearance40.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxDepartment.DisplayLayout.Appearance = Appearance40
        Me.cbxDepartment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxDepartment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance42.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance42.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance42.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.GroupByBox.Appearance = Appearance42
        Appearance43.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance43
        Me.cbxDepartment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance44.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance44.BackColor2 = System.Drawing.SystemColors.Control
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance44.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.PromptAppearance = Appearance44
        Me.cbxDepartment.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxDepartment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Appearance45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxDepartment.DisplayLayout.Override.ActiveCellAppearance = Appearance45
        Appearance46.BackColor = System.Drawing.SystemColors.Highlight
        Appearance46.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxDepartment.DisplayLayout.Override.ActiveRowAppearance = Appearance46
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.CardAreaAppearance = Appearance47
        Appearance48.BorderColor = System.Drawing.Color.Silver
        Appearance48.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxDepartment.DisplayLayout.Override.CellAppearance = Appearance48
        Me.cbxDepartment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxDepartment.DisplayLayout.Override.CellPadding = 0
        Appearance49.BackColor = System.Drawing.SystemColors.Control
        Appearance49.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance49.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance49.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance49.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.GroupByRowAppearance = Appearance49
        Appearance50.TextHAlignAsString = "Left"
        Me.cbxDepartment.DisplayLayout.Override.HeaderAppearance = Appearance50
        Me.cbxDepartment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxDepartment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.BorderColor = System.Drawing.Color.Silver
        Me.cbxDepartment.DisplayLayout.Override.RowAppearance = Appearance51
        Me.cbxDepartment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance52.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxDepartment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance52
        Me.cbxDepartment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxDepartment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxDepartment.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxDepartment.Location = New System.Drawing.Point(588, 76)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(100, 22)
        Me.cbxDepartment.TabIndex = 41
        Me.cbxDepartment.Visible = False
        '
        'cbxActivityGroup
        '
        Me.cbxActivityGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbxActivityGroup.Location = New System.Drawing.Point(21, 553)
        Me.cbxActivityGroup.Name = "cbxActivityGroup"
        Me.cbxActivityGroup.Size = New System.Drawing.Size(160, 22)
        Me.cbxActivityGroup.TabIndex = 34
        Me.cbxActivityGroup.TabStop = False
        Me.cbxActivityGroup.Visible = False
        '
        'gbxAccountType
        '
        Me.gbxAccountType.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbxAccountType.Controls.Add(Me.btnAccountNoSearch)
        Me.gbxAccountType.Controls.Add(Me.pnlPayer)
        Me.gbxAccountType.Controls.Add(Me.txtAccountNo)
        Me.gbxAccountType.Controls.Add(Me.optAccountType)
        Me.gbxAccountType.Controls.Add(Me.cbxSchool)
        Me.gbxAccountType.Location = New System.Drawing.Point(21, 10)
        Me.gbxAccountType.Name = "gbxAccountType"
        Me.gbxAccountType.Size = New System.Drawing.Size(320, 149)
        Me.gbxAccountType.TabIndex = 4
        Me.gbxAccountType.Text = "Account Type"
        '
        'btnAccountNoSearch
        '
        Me.btnAccountNoSearch.Location = New System.Drawing.Point(200, 82)
        Me.btnAccountNoSearch.Name = "btnAccountNoSearch"
        Me.btnAccountNoSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnAccountNoSearch.TabIndex = 54
        Me.btnAccountNoSearch.Text = "Search"
        '
        'pnlPayer
        '
        Me.pnlPayer.BackColor = System.Drawing.Color.Transparent
        Me.pnlPayer.Controls.Add(Me.btnFindPayer)
        Me.pnlPayer.Controls.Add(Me.txtPayerName)
        Me.pnlPayer.Controls.Add(Me.txtPayerAddress)
        Me.pnlPayer.Location = New System.Drawing.Point(102, 14)
        Me.pnlPayer.Name = "pnlPayer"
        Me.pnlPayer.Size = New System.Drawing.Size(192, 127)
        InboxControlStyler1.SetStyleSettings(Me.pnlPayer, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlPayer.TabIndex = 100
        '
        'btnFindPayer
        '
        Me.btnFindPayer.Location = New System.Drawing.Point(8, 0)
        Me.btnFindPayer.Name = "btnFindPayer"
        Me.btnFindPayer.Size = New System.Drawing.Size(184, 23)
        Me.btnFindPayer.TabIndex = 99
        Me.btnFindPayer.Text = "Find Payer..."
        UltraToolTipInfo1.ToolTipTextFormatted = "Click on this button to<br/>open the Payer Search<br/>window.<br/>"
        UltraToolTipInfo1.ToolTipTitle = "Find Payer..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPayer, UltraToolTipInfo1)
        '
        'txtPayerName
        '
        Appearance55.BackColor = System.Drawing.Color.AliceBlue
        Appearance55.Cursor = System.Windows.Forms.Cursors.No
        Me.txtPayerName.Appearance = Appearance55
        Me.txtPayerName.BackColor = System.Drawing.Color.AliceBlue
        Me.txtPayerName.Cursor = System.Windows.Forms.Cursors.No
        Me.txtPayerName.Location = New System.Drawing.Point(8, 23)
        Me.txtPayerName.Name = "txtPayerName"
        Me.txtPayerName.ReadOnly = True
        Me.txtPayerName.Size = New System.Drawing.Size(184, 21)
        Me.txtPayerName.TabIndex = 97
        Me.txtPayerName.TabStop = False
        UltraToolTipInfo2.ToolTipTextFormatted = "Payer's name and address."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerName, UltraToolTipInfo2)
        '
        'txtPayerAddress
        '
        Appearance56.BackColor = System.Drawing.Color.AliceBlue
        Appearance56.Cursor = System.Windows.Forms.Cursors.No
        Me.txtPayerAddress.Appearance = Appearance56
        Me.txtPayerAddress.BackColor = System.Drawing.Color.AliceBlue
        Me.txtPayerAddress.Cursor = System.Windows.Forms.Cursors.No
        Me.txtPayerAddress.Location = New System.Drawing.Point(8, 44)
        Me.txtPayerAddress.Multiline = True
        Me.txtPayerAddress.Name = "txtPayerAddress"
        Me.txtPayerAddress.ReadOnly = True
        Me.txtPayerAddress.Size = New System.Drawing.Size(184, 80)
        Me.txtPayerAddress.TabIndex = 98
        Me.txtPayerAddress.TabStop = False
        UltraToolTipInfo3.ToolTipTextFormatted = "Payer's name and address."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerAddress, UltraToolTipInfo3)
        '
        'txtAccountNo
        '
        Me.txtAccountNo.Location = New System.Drawing.Point(94, 83)
        Me.txtAccountNo.Name = "txtAccountNo"
        Me.txtAccountNo.Size = New System.Drawing.Size(100, 21)
        Me.txtAccountNo.TabIndex = 54
        UltraToolTipInfo4.ToolTipTextFormatted = "Type the number of<br/>the account that you<br/>want to credit.<br/>"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAccountNo, UltraToolTipInfo4)
        '
        'optAccountType
        '
        Me.optAccountType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optAccountType.CheckedIndex = 0
        ValueListItem1.DataValue = "P"
        ValueListItem1.DisplayText = "Individual"
        ValueListItem2.DataValue = "O"
        ValueListItem2.DisplayText = "Organisation"
        ValueListItem3.DataValue = "S"
        ValueListItem3.DisplayText = "School"
        ValueListItem4.DataValue = "A"
        ValueListItem4.DisplayText = "Account No"
        Me.optAccountType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.optAccountType.ItemSpacingHorizontal = 8
        Me.optAccountType.ItemSpacingVertical = 8
        Me.optAccountType.Location = New System.Drawing.Point(6, 16)
        Me.optAccountType.Name = "optAccountType"
        Me.optAccountType.Size = New System.Drawing.Size(87, 120)
        Me.optAccountType.TabIndex = 106
        Me.optAccountType.Text = "Individual"
        UltraToolTipInfo5.ToolTipText = "Select the type of debtor or choose to enter the specific Account No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optAccountType, UltraToolTipInfo5)
        '
        'cbxSchool
        '
        Me.cbxSchool.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxSchool.LimitToList = True
        Me.cbxSchool.Location = New System.Drawing.Point(94, 60)
        Me.cbxSchool.MaxDropDownItems = 10
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(192, 22)
        Me.cbxSchool.TabIndex = 101
        UltraToolTipInfo6.ToolTipTextFormatted = "Select a school from<br/>the list.&edsp;"
        UltraToolTipInfo6.ToolTipTitle = "School"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchool, UltraToolTipInfo6)
        Me.cbxSchool.Visible = False
        '
        'lblInvoiceDate
        '
        Appearance57.TextHAlignAsString = "Right"
        Me.lblInvoiceDate.Appearance = Appearance57
        Me.lblInvoiceDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoiceDate.Location = New System.Drawing.Point(655, 109)
        Me.lblInvoiceDate.Name = "lblInvoiceDate"
        Me.lblInvoiceDate.Size = New System.Drawing.Size(96, 17)
        Me.lblInvoiceDate.TabIndex = 8
        Me.lblInvoiceDate.Text = "Invoice Date:"
        UltraToolTipInfo7.ToolTipTextFormatted = "Select a date that<br/>will appear on the<br/>invoice.<br/>"
        UltraToolTipInfo7.ToolTipTitle = "Invoice Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblInvoiceDate, UltraToolTipInfo7)
        '
        'dtpInvoicedate
        '
        Me.dtpInvoicedate.Location = New System.Drawing.Point(759, 105)
        Me.dtpInvoicedate.Name = "dtpInvoicedate"
        Me.dtpInvoicedate.Size = New System.Drawing.Size(112, 21)
        Me.dtpInvoicedate.TabIndex = 0
        UltraToolTipInfo8.ToolTipTextFormatted = "Select a date that<br/>will appear on the<br/>invoice.<br/>"
        UltraToolTipInfo8.ToolTipTitle = "Invoice Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpInvoicedate, UltraToolTipInfo8)
        '
        'lblInvoiceHeading
        '
        Appearance58.TextHAlignAsString = "Right"
        Appearance58.TextVAlignAsString = "Middle"
        Me.lblInvoiceHeading.Appearance = Appearance58
        Me.lblInvoiceHeading.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoiceHeading.Location = New System.Drawing.Point(21, 164)
        Me.lblInvoiceHeading.Name = "lblInvoiceHeading"
        Me.lblInvoiceHeading.Size = New System.Drawing.Size(96, 19)
        Me.lblInvoiceHeading.TabIndex = 6
        Me.lblInvoiceHeading.Text = "Invoice Heading:"
        UltraToolTipInfo9.ToolTipTextFormatted = "Type a heading <br/>for the invoice."
        UltraToolTipInfo9.ToolTipTitle = "Invoice Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblInvoiceHeading, UltraToolTipInfo9)
        '
        'txtInvoiceHeading
        '
        Me.txtInvoiceHeading.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInvoiceHeading.Location = New System.Drawing.Point(123, 162)
        Me.txtInvoiceHeading.Name = "txtInvoiceHeading"
        Me.txtInvoiceHeading.Size = New System.Drawing.Size(854, 21)
        Me.txtInvoiceHeading.TabIndex = 1
        UltraToolTipInfo10.ToolTipTextFormatted = "Type a heading <br/>for the invoice."
        UltraToolTipInfo10.ToolTipTitle = "Invoice Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtInvoiceHeading, UltraToolTipInfo10)
        '
        'txtTotal
        '
        Me.txtTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotal.FormatString = "c"
        Me.txtTotal.Location = New System.Drawing.Point(890, 557)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtTotal.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(87, 21)
        Me.txtTotal.TabIndex = 28
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance59.TextHAlignAsString = "Right"
        Me.Label1.Appearance = Appearance59
        Me.Label1.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(847, 562)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 16)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Total:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance60.TextHAlignAsString = "Right"
        Me.Label2.Appearance = Appearance60
        Me.Label2.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(742, 562)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 17)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "VAT:"
        '
        'txtVat
        '
        Me.txtVat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVat.FormatString = "c"
        Me.txtVat.Location = New System.Drawing.Point(782, 557)
        Me.txtVat.Name = "txtVat"
        Me.txtVat.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtVat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtVat.ReadOnly = True
        Me.txtVat.Size = New System.Drawing.Size(66, 21)
        Me.txtVat.TabIndex = 30
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance61.TextHAlignAsString = "Right"
        Me.Label3.Appearance = Appearance61
        Me.Label3.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(519, 562)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 17)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Goods:"
        '
        'txtGoods
        '
        Me.txtGoods.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGoods.FormatString = "c"
        Me.txtGoods.Location = New System.Drawing.Point(637, 557)
        Me.txtGoods.Name = "txtGoods"
        Me.txtGoods.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtGoods.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtGoods.ReadOnly = True
        Me.txtGoods.Size = New System.Drawing.Size(99, 21)
        Me.txtGoods.TabIndex = 32
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cbxVATRate)
        Me.Panel1.Controls.Add(Me.cbxDepartment)
        Me.Panel1.Controls.Add(Me.cbxFunding)
        Me.Panel1.Controls.Add(Me.dgInvoice)
        Me.Panel1.Controls.Add(Me.cbxLedgerCode)
        Me.Panel1.Controls.Add(Me._Panel1_Toolbars_Dock_Area_Left)
        Me.Panel1.Controls.Add(Me._Panel1_Toolbars_Dock_Area_Right)
        Me.Panel1.Controls.Add(Me._Panel1_Toolbars_Dock_Area_Bottom)
        Me.Panel1.Controls.Add(Me._Panel1_Toolbars_Dock_Area_Top)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(950, 314)
        InboxControlStyler1.SetStyleSettings(Me.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Panel1.TabIndex = 37
        '
        'dgInvoice
        '
        Me.dgInvoice.DataSource = Me.bsDLInvoiceLine
        Appearance62.BackColor = System.Drawing.SystemColors.Window
        Appearance62.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgInvoice.DisplayLayout.Appearance = Appearance62
        Me.dgInvoice.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn26.Header.VisiblePosition = 0
        UltraGridColumn26.Hidden = True
        UltraGridColumn27.Header.VisiblePosition = 6
        UltraGridColumn27.Hidden = True
        UltraGridColumn28.Header.VisiblePosition = 12
        UltraGridColumn28.Hidden = True
        UltraGridColumn29.Header.VisiblePosition = 13
        UltraGridColumn29.Hidden = True
        UltraGridColumn30.Format = ""
        UltraGridColumn30.Header.Caption = "Goods"
        UltraGridColumn30.Header.VisiblePosition = 8
        UltraGridColumn30.MaskInput = "{currency:9.2}"
        UltraGridColumn30.Width = 85
        UltraGridColumn31.Header.VisiblePosition = 10
        UltraGridColumn31.Hidden = True
        UltraGridColumn32.Header.VisiblePosition = 11
        UltraGridColumn32.Hidden = True
        UltraGridColumn33.EditorComponent = Me.cbxVATRate
        UltraGridColumn33.Header.VisiblePosition = 7
        UltraGridColumn33.Width = 99
        UltraGridColumn34.Header.VisiblePosition = 5
        UltraGridColumn34.Hidden = True
        UltraGridColumn35.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn35.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn35.Format = ""
        UltraGridColumn35.Header.Caption = "VAT"
        UltraGridColumn35.Header.VisiblePosition = 9
        UltraGridColumn35.MaskInput = "{currency:9.2}"
        UltraGridColumn35.Width = 66
        UltraGridColumn36.Header.VisiblePosition = 4
        UltraGridColumn36.Width = 293
        UltraGridColumn37.Header.VisiblePosition = 14
        UltraGridColumn37.Hidden = True
        UltraGridColumn38.EditorComponent = Me.cbxLedgerCode
        UltraGridColumn38.Header.Caption = "Ledger Code"
        UltraGridColumn38.Header.VisiblePosition = 2
        UltraGridColumn38.Width = 121
        UltraGridColumn39.EditorComponent = Me.cbxFunding
        UltraGridColumn39.Header.Caption = "Charge Category"
        UltraGridColumn39.Header.VisiblePosition = 1
        UltraGridColumn39.Width = 119
        UltraGridColumn40.EditorComponent = Me.cbxDepartment
        UltraGridColumn40.Header.VisiblePosition = 3
        UltraGridColumn40.Width = 129
        UltraGridColumn41.Header.VisiblePosition = 15
        UltraGridColumn41.Hidden = True
        UltraGridColumn42.Header.VisiblePosition = 17
        UltraGridColumn42.Hidden = True
        UltraGridColumn43.Header.VisiblePosition = 19
        UltraGridColumn43.Hidden = True
        UltraGridColumn44.Header.VisiblePosition = 21
        UltraGridColumn44.Hidden = True
        UltraGridColumn45.Header.VisiblePosition = 18
        UltraGridColumn45.Hidden = True
        UltraGridColumn46.Header.VisiblePosition = 16
        UltraGridColumn46.Hidden = True
        UltraGridColumn47.Header.VisiblePosition = 23
        UltraGridColumn47.Hidden = True
        UltraGridColumn48.Header.VisiblePosition = 22
        UltraGridColumn48.Hidden = True
        UltraGridColumn49.Header.VisiblePosition = 25
        UltraGridColumn49.Hidden = True
        UltraGridColumn50.Header.VisiblePosition = 26
        UltraGridColumn50.Hidden = True
        UltraGridColumn51.Header.VisiblePosition = 20
        UltraGridColumn51.Hidden = True
        UltraGridColumn52.Header.VisiblePosition = 24
        UltraGridColumn52.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51, UltraGridColumn52})
        Me.dgInvoice.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgInvoice.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgInvoice.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance63.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance63.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance63.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance63.BorderColor = System.Drawing.SystemColors.Window
        Me.dgInvoice.DisplayLayout.GroupByBox.Appearance = Appearance63
        Appearance64.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgInvoice.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance64
        Me.dgInvoice.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgInvoice.DisplayLayout.GroupByBox.Hidden = True
        Appearance65.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance65.BackColor2 = System.Drawing.SystemColors.Control
        Appearance65.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance65.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgInvoice.DisplayLayout.GroupByBox.PromptAppearance = Appearance65
        Me.dgInvoice.DisplayLayout.MaxBandDepth = 1
        Me.dgInvoice.DisplayLayout.MaxColScrollRegions = 1
        Me.dgInvoice.DisplayLayout.MaxRowScrollRegions = 1
        Appearance66.BackColor = System.Drawing.SystemColors.Window
        Appearance66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgInvoice.DisplayLayout.Override.ActiveCellAppearance = Appearance66
        Appearance67.BackColor = System.Drawing.SystemColors.Highlight
        Appearance67.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgInvoice.DisplayLayout.Override.ActiveRowAppearance = Appearance67
        Me.dgInvoice.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgInvoice.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance68.BackColor = System.Drawing.SystemColors.Window
        Me.dgInvoice.DisplayLayout.Override.CardAreaAppearance = Appearance68
        Appearance69.BorderColor = System.Drawing.Color.Silver
        Appearance69.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgInvoice.DisplayLayout.Override.CellAppearance = Appearance69
        Me.dgInvoice.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgInvoice.DisplayLayout.Override.CellPadding = 0
        Appearance70.BackColor = System.Drawing.SystemColors.Control
        Appearance70.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance70.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance70.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance70.BorderColor = System.Drawing.SystemColors.Window
        Me.dgInvoice.DisplayLayout.Override.GroupByRowAppearance = Appearance70
        Appearance71.TextHAlignAsString = "Left"
        Me.dgInvoice.DisplayLayout.Override.HeaderAppearance = Appearance71
        Me.dgInvoice.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgInvoice.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance72.BackColor = System.Drawing.SystemColors.Window
        Appearance72.BorderColor = System.Drawing.Color.Silver
        Me.dgInvoice.DisplayLayout.Override.RowAppearance = Appearance72
        Me.dgInvoice.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance73.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgInvoice.DisplayLayout.Override.TemplateAddRowAppearance = Appearance73
        Me.dgInvoice.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgInvoice.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgInvoice.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgInvoice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgInvoice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgInvoice.Location = New System.Drawing.Point(0, 162)
        Me.dgInvoice.Name = "dgInvoice"
        Me.dgInvoice.Size = New System.Drawing.Size(950, 152)
        Me.dgInvoice.TabIndex = 31
        Me.dgInvoice.Text = "UltraGrid1"
        UltraToolTipInfo11.ToolTipText = "Invoice Lines"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgInvoice, UltraToolTipInfo11)
        '
        'bsDLInvoiceLine
        '
        Me.bsDLInvoiceLine.DataSource = GetType(Tortenix.DataObject.Models.tblDLInvoiceLine)
        '
        '_Panel1_Toolbars_Dock_Area_Left
        '
        Me._Panel1_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel1_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Panel1_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._Panel1_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Panel1_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._Panel1_Toolbars_Dock_Area_Left.Name = "_Panel1_Toolbars_Dock_Area_Left"
        Me._Panel1_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 152)
        Me._Panel1_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbInvoiceLine
        '
        'tbInvoiceLine
        '
        Me.tbInvoiceLine.DesignerFlags = 1
        Me.tbInvoiceLine.DockWithinContainer = Me.Panel1
        Me.tbInvoiceLine.Office2007UICompatibility = False
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "Invoice Lines"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbInvoiceLine.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbInvoiceLine.Ribbon.Visible = True
        Me.tbInvoiceLine.ShowFullMenusDelay = 500
        Appearance74.Image = CType(resources.GetObject("Appearance76.Image"), Object)
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance74
        Appearance75.Image = CType(resources.GetObject("Appearance77.Image"), Object)
        ButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance75
        ButtonTool3.SharedPropsInternal.Caption = "Add Line"
        Appearance76.Image = CType(resources.GetObject("Appearance78.Image"), Object)
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance76
        Appearance77.Image = CType(resources.GetObject("Appearance79.Image"), Object)
        ButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance77
        ButtonTool4.SharedPropsInternal.Caption = "Delete Line"
        Me.tbInvoiceLine.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        '
        '_Panel1_Toolbars_Dock_Area_Right
        '
        Me._Panel1_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel1_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Panel1_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._Panel1_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Panel1_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(950, 162)
        Me._Panel1_Toolbars_Dock_Area_Right.Name = "_Panel1_Toolbars_Dock_Area_Right"
        Me._Panel1_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 152)
        Me._Panel1_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbInvoiceLine
        '
        '_Panel1_Toolbars_Dock_Area_Bottom
        '
        Me._Panel1_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel1_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Panel1_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._Panel1_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Panel1_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 314)
        Me._Panel1_Toolbars_Dock_Area_Bottom.Name = "_Panel1_Toolbars_Dock_Area_Bottom"
        Me._Panel1_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(950, 0)
        Me._Panel1_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbInvoiceLine
        '
        '_Panel1_Toolbars_Dock_Area_Top
        '
        Me._Panel1_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel1_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Panel1_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._Panel1_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Panel1_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._Panel1_Toolbars_Dock_Area_Top.Name = "_Panel1_Toolbars_Dock_Area_Top"
        Me._Panel1_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(950, 162)
        Me._Panel1_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbInvoiceLine
        '
        'UltraLabel4
        '
        Appearance78.TextHAlignAsString = "Right"
        Me.UltraLabel4.Appearance = Appearance78
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Location = New System.Drawing.Point(655, 135)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(96, 17)
        Me.UltraLabel4.TabIndex = 44
        Me.UltraLabel4.Text = "Payment Due:"
        UltraToolTipInfo12.ToolTipTextFormatted = "Select the date by<br/>which the invoice<br/>must be paid.<br/>"
        UltraToolTipInfo12.ToolTipTitle = "Payment Due"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel4, UltraToolTipInfo12)
        '
        'dtpPaymentDue
        '
        Me.dtpPaymentDue.Location = New System.Drawing.Point(759, 132)
        Me.dtpPaymentDue.Name = "dtpPaymentDue"
        Me.dtpPaymentDue.Size = New System.Drawing.Size(112, 21)
        Me.dtpPaymentDue.TabIndex = 45
        UltraToolTipInfo13.ToolTipTextFormatted = "Select the date by<br/>which the invoice<br/>must be paid.<br/>"
        UltraToolTipInfo13.ToolTipTitle = "Payment Due"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpPaymentDue, UltraToolTipInfo13)
        '
        'pnlBillingType
        '
        Me.pnlBillingType.Location = New System.Drawing.Point(343, 19)
        Me.pnlBillingType.Name = "pnlBillingType"
        Me.pnlBillingType.Size = New System.Drawing.Size(308, 80)
        InboxControlStyler1.SetStyleSettings(Me.pnlBillingType, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlBillingType.TabIndex = 46
        UltraToolTipInfo14.ToolTipText = "Select the relevant Billing Type, Year and Period"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.pnlBillingType, UltraToolTipInfo14)
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Location = New System.Drawing.Point(21, 218)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(956, 333)
        InboxControlStyler1.SetStyleSettings(Me.GroupBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.GroupBox1.TabIndex = 47
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Invoice Lines"
        '
        'UltraLabel1
        '
        Appearance79.TextHAlignAsString = "Right"
        Appearance79.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance79
        Me.UltraLabel1.Location = New System.Drawing.Point(44, 190)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraLabel1.Size = New System.Drawing.Size(73, 23)
        Me.UltraLabel1.TabIndex = 48
        Me.UltraLabel1.Text = "Period Text:"
        '
        'txtPeriodText
        '
        Me.txtPeriodText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPeriodText.Location = New System.Drawing.Point(123, 191)
        Me.txtPeriodText.Name = "txtPeriodText"
        Me.txtPeriodText.Size = New System.Drawing.Size(854, 21)
        Me.txtPeriodText.TabIndex = 49
        UltraToolTipInfo15.ToolTipTextFormatted = "Enter the period text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPeriodText, UltraToolTipInfo15)
        '
        'cbxInvoiceSet
        '
        Appearance80.BackColor = System.Drawing.SystemColors.Window
        Appearance80.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxInvoiceSet.DisplayLayout.Appearance = Appearance80
        Me.cbxInvoiceSet.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxInvoiceSet.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance81.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance81.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance81.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance81.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.Appearance = Appearance81
        Appearance82.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance82
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance83.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance83.BackColor2 = System.Drawing.SystemColors.Control
        Appearance83.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance83.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.PromptAppearance = Appearance83
        Me.cbxInvoiceSet.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxInvoiceSet.DisplayLayout.MaxRowScrollRegions = 1
        Appearance84.BackColor = System.Drawing.SystemColors.Window
        Appearance84.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveCellAppearance = Appearance84
        Appearance85.BackColor = System.Drawing.SystemColors.Highlight
        Appearance85.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveRowAppearance = Appearance85
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance86.BackColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.CardAreaAppearance = Appearance86
        Appearance87.BorderColor = System.Drawing.Color.Silver
        Appearance87.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxInvoiceSet.DisplayLayout.Override.CellAppearance = Appearance87
        Me.cbxInvoiceSet.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxInvoiceSet.DisplayLayout.Override.CellPadding = 0
        Appearance88.BackColor = System.Drawing.SystemColors.Control
        Appearance88.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance88.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance88.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance88.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.GroupByRowAppearance = Appearance88
        Appearance89.TextHAlignAsString = "Left"
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderAppearance = Appearance89
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance90.BackColor = System.Drawing.SystemColors.Window
        Appearance90.BorderColor = System.Drawing.Color.Silver
        Me.cbxInvoiceSet.DisplayLayout.Override.RowAppearance = Appearance90
        Me.cbxInvoiceSet.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance91.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxInvoiceSet.DisplayLayout.Override.TemplateAddRowAppearance = Appearance91
        Me.cbxInvoiceSet.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxInvoiceSet.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxInvoiceSet.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxInvoiceSet.Location = New System.Drawing.Point(471, 131)
        Me.cbxInvoiceSet.Name = "cbxInvoiceSet"
        Me.cbxInvoiceSet.Size = New System.Drawing.Size(180, 22)
        Me.cbxInvoiceSet.TabIndex = 52
        UltraToolTipInfo16.ToolTipText = "Select the relevant invoice set"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxInvoiceSet, UltraToolTipInfo16)
        Me.cbxInvoiceSet.Visible = False
        '
        'lblInvoiceSet
        '
        Appearance93.TextHAlignAsString = "Right"
        Appearance93.TextVAlignAsString = "Middle"
        Me.lblInvoiceSet.Appearance = Appearance93
        Me.lblInvoiceSet.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoiceSet.Location = New System.Drawing.Point(362, 131)
        Me.lblInvoiceSet.Name = "lblInvoiceSet"
        Me.lblInvoiceSet.Size = New System.Drawing.Size(86, 21)
        Me.lblInvoiceSet.TabIndex = 53
        Me.lblInvoiceSet.Text = "Invoice Set:"
        UltraToolTipInfo17.ToolTipTextFormatted = "Select a date that<br/>will appear on the<br/>invoice.<br/>"
        UltraToolTipInfo17.ToolTipTitle = "Invoice Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblInvoiceSet, UltraToolTipInfo17)
        Me.lblInvoiceSet.Visible = False
        '
        'lblOrderNo
        '
        Appearance94.TextHAlignAsString = "Right"
        Appearance94.TextVAlignAsString = "Middle"
        Me.lblOrderNo.Appearance = Appearance94
        Me.lblOrderNo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblOrderNo.Location = New System.Drawing.Point(665, 28)
        Me.lblOrderNo.Name = "lblOrderNo"
        Me.lblOrderNo.Size = New System.Drawing.Size(86, 21)
        Me.lblOrderNo.TabIndex = 54
        Me.lblOrderNo.Text = "Order Number:"
        UltraToolTipInfo18.ToolTipTextFormatted = "Select a date that<br/>will appear on the<br/>invoice.<br/>"
        UltraToolTipInfo18.ToolTipTitle = "Invoice Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblOrderNo, UltraToolTipInfo18)
        '
        'txtOrderNo
        '
        Me.txtOrderNo.Location = New System.Drawing.Point(757, 27)
        Me.txtOrderNo.Name = "txtOrderNo"
        Me.txtOrderNo.Size = New System.Drawing.Size(114, 21)
        Me.txtOrderNo.TabIndex = 55
        '
        'frmEnterManualInvoices
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(989, 790)
        Me.Name = "frmEnterManualInvoices"
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Enter Manual Invoices"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxVATRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxAccountType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxAccountType.ResumeLayout(False)
        Me.gbxAccountType.PerformLayout()
        Me.pnlPayer.ResumeLayout(False)
        Me.pnlPayer.PerformLayout()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccountNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpInvoicedate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInvoiceHeading, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGoods, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsDLInvoiceLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbInvoiceLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPaymentDue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.txtPeriodText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrderNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents _Panel1_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tbInvoiceLine As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _Panel1_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel1_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel1_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents dtpPaymentDue As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnFindPayer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pnlBillingType As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optAccountType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents txtPeriodText As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents bsDLInvoiceLine As System.Windows.Forms.BindingSource
    Friend WithEvents dgInvoice As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cbxLedgerCode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxInvoiceSet As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblInvoiceSet As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxFunding As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtAccountNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnAccountNoSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblOrderNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtOrderNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbxVATRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
