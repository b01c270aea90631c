Imports Infragistics.Win.Misc

Partial Class TortenixLedger
    Inherits System.Windows.Forms.UserControl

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
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("vw_DebtorsLedger", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Credit")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debit")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OutStanding")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransId")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransLineID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransLineNo")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransType", -1, 562011496)
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DocumentNo")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransDate", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransValue")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DueDate")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Narrative")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingType")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodYear")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Age")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidValue")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bank")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReceiptType", -1, 8247758)
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriod")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IncludeInAllocation")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastLetterDate")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastLetterNo")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodDsc", 0)
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Disputed", 1)
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LongInvoiceNo", 2)
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(562011496)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(8247758)
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TortenixLedger))
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Ledger")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Allocations")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AllocateItem")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AllocateBalance")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestAllocation")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AllocateToDate")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearAllocation")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ResetAccount")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Delete")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WriteOff")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Disputed")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Summons")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PaymentAgreed")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Transactions")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AllTransactions")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewTransaction")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrintInvoice")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrintStatement")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrintConfirmation")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("BillingType")
        Dim ControlContainerTool1 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("BillingType")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BillingTypeTransfer")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AllocateItem")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AllocateBalance")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestAllocation")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearAllocation")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ResetAccount")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WriteOff")
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Disputed")
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AllTransactions")
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewTransaction")
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AllocateToDate")
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("BillingType")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("lblBillingType")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuLedger")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AllocateItem")
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AllocateBalance")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BestAllocation")
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearAllocation")
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ResetAccount")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WriteOff")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Disputed")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AllTransactions")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewTransaction")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AllocateToDate")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WriteInvoice")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrintInvoice")
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrintStatement")
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrintConfirmation")
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WriteInvoice")
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BillingTypeTransfer")
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Summons")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PaymentAgreed")
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxBillingPeriod = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxBillingTypeFilter = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dgLedger = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsLedger = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblBalance = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDisputed = New Infragistics.Win.Misc.UltraLabel()
        Me.lblUnalloc = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMonth2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMonth1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMonth0 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPrevious = New Infragistics.Win.Misc.UltraLabel()
        Me.btnBalance = New Infragistics.Win.Misc.UltraButton()
        Me.btnDisputed = New Infragistics.Win.Misc.UltraButton()
        Me.btnUnalloc = New Infragistics.Win.Misc.UltraButton()
        Me.btnMonth2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnMonth1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnMonth0 = New Infragistics.Win.Misc.UltraButton()
        Me.btnPrevious = New Infragistics.Win.Misc.UltraButton()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblLastReceiptDate = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLastInvoiceDate = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TortenixLedger_Fill_Panel = New System.Windows.Forms.Panel()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblAllocated = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me._TortenixLedger_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixLedger_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixLedger_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixLedger_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingTypeFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgLedger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLedger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        Me.TortenixLedger_Fill_Panel.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxBillingType
        '
        Me.cbxBillingType.Location = New System.Drawing.Point(1253, 59)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(96, 22)
        Me.cbxBillingType.TabIndex = 5
        Me.cbxBillingType.Visible = False
        '
        'cbxBillingPeriod
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxBillingPeriod.DisplayLayout.Appearance = Appearance1
        Me.cbxBillingPeriod.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxBillingPeriod.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingPeriod.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingPeriod.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxBillingPeriod.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingPeriod.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxBillingPeriod.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxBillingPeriod.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxBillingPeriod.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxBillingPeriod.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxBillingPeriod.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxBillingPeriod.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxBillingPeriod.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxBillingPeriod.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxBillingPeriod.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxBillingPeriod.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingPeriod.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxBillingPeriod.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxBillingPeriod.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxBillingPeriod.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cbxBillingPeriod.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cbxBillingPeriod.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxBillingPeriod.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cbxBillingPeriod.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxBillingPeriod.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxBillingPeriod.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxBillingPeriod.Location = New System.Drawing.Point(309, 120)
        Me.cbxBillingPeriod.Name = "cbxBillingPeriod"
        Me.cbxBillingPeriod.Size = New System.Drawing.Size(100, 22)
        Me.cbxBillingPeriod.TabIndex = 6
        Me.cbxBillingPeriod.Visible = False
        '
        'cbxBillingTypeFilter
        '
        Me.cbxBillingTypeFilter.Location = New System.Drawing.Point(179, 182)
        Me.cbxBillingTypeFilter.Name = "cbxBillingTypeFilter"
        Me.cbxBillingTypeFilter.Size = New System.Drawing.Size(149, 22)
        Me.cbxBillingTypeFilter.TabIndex = 6
        '
        'dgLedger
        '
        Me.dgLedger.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgLedger.DataSource = Me.bsLedger
        Me.dgLedger.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Format = "c"
        UltraGridColumn1.Header.VisiblePosition = 12
        UltraGridColumn1.MaskInput = "{currency:4.2}"
        UltraGridColumn2.Format = "c"
        UltraGridColumn2.Header.VisiblePosition = 11
        UltraGridColumn2.MaskInput = "{currency:4.2}"
        UltraGridColumn3.Format = "c"
        UltraGridColumn3.Header.Caption = "Outstanding"
        UltraGridColumn3.Header.VisiblePosition = 14
        UltraGridColumn3.MaskInput = "{currency:-4.2}"
        UltraGridColumn4.Header.Caption = "TransID"
        UltraGridColumn4.Header.VisiblePosition = 8
        UltraGridColumn4.Hidden = True
        UltraGridColumn4.Width = 102
        UltraGridColumn5.Header.VisiblePosition = 6
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.Caption = "Line"
        UltraGridColumn6.Header.VisiblePosition = 10
        UltraGridColumn6.Width = 32
        UltraGridColumn7.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn7.Header.Caption = "Type"
        UltraGridColumn7.Header.VisiblePosition = 2
        UltraGridColumn7.Width = 88
        UltraGridColumn8.Header.Caption = "No"
        UltraGridColumn8.Header.VisiblePosition = 9
        UltraGridColumn9.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        UltraGridColumn9.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn9.Header.Caption = "Date"
        UltraGridColumn9.Header.VisiblePosition = 1
        UltraGridColumn9.Width = 69
        UltraGridColumn10.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn10.Header.VisiblePosition = 22
        UltraGridColumn10.Hidden = True
        UltraGridColumn10.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn11.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn11.Header.Caption = "Due Date"
        UltraGridColumn11.Header.VisiblePosition = 15
        UltraGridColumn11.Width = 72
        UltraGridColumn12.Header.VisiblePosition = 26
        UltraGridColumn12.Hidden = True
        UltraGridColumn12.Width = 45
        UltraGridColumn13.Header.VisiblePosition = 16
        UltraGridColumn14.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn14.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn14.EditorComponent = Me.cbxBillingType
        UltraGridColumn14.Header.Caption = "Billing Type"
        UltraGridColumn14.Header.VisiblePosition = 3
        UltraGridColumn14.Width = 113
        UltraGridColumn15.Header.Caption = "Year"
        UltraGridColumn15.Header.VisiblePosition = 4
        UltraGridColumn16.Header.VisiblePosition = 25
        UltraGridColumn16.Hidden = True
        UltraGridColumn17.Header.VisiblePosition = 27
        UltraGridColumn17.Hidden = True
        UltraGridColumn18.Header.VisiblePosition = 13
        UltraGridColumn18.Hidden = True
        UltraGridColumn19.Header.VisiblePosition = 21
        UltraGridColumn19.Hidden = True
        UltraGridColumn20.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn20.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn20.Header.Caption = "Receipt Type"
        UltraGridColumn20.Header.VisiblePosition = 18
        UltraGridColumn21.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn21.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn21.EditorComponent = Me.cbxBillingPeriod
        UltraGridColumn21.Header.Caption = "Period"
        UltraGridColumn21.Header.VisiblePosition = 7
        UltraGridColumn21.Width = 139
        UltraGridColumn22.Header.VisiblePosition = 19
        UltraGridColumn22.Hidden = True
        UltraGridColumn23.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn23.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn23.Header.Caption = "Last Letter Date"
        UltraGridColumn23.Header.VisiblePosition = 17
        UltraGridColumn23.Nullable = Infragistics.Win.UltraWinGrid.Nullable.EmptyString
        UltraGridColumn23.NullText = ""
        UltraGridColumn24.Header.VisiblePosition = 23
        UltraGridColumn25.Header.VisiblePosition = 24
        UltraGridColumn25.Hidden = True
        UltraGridColumn26.Header.Caption = "Period"
        UltraGridColumn26.Header.VisiblePosition = 5
        UltraGridColumn26.Hidden = True
        UltraGridColumn27.DataType = GetType(System.Drawing.Bitmap)
        UltraGridColumn27.Header.Caption = ""
        UltraGridColumn27.Header.VisiblePosition = 0
        UltraGridColumn27.Width = 24
        UltraGridColumn28.Header.Caption = "Long Invoice No"
        UltraGridColumn28.Header.VisiblePosition = 20
        UltraGridColumn28.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28})
        UltraGridBand1.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.dgLedger.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgLedger.DisplayLayout.MaxColScrollRegions = 1
        Me.dgLedger.DisplayLayout.MaxRowScrollRegions = 1
        Me.dgLedger.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgLedger.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgLedger.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgLedger.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgLedger.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        ValueList1.Key = "vlTransType"
        ValueListItem1.DataValue = 110
        ValueListItem1.DisplayText = "Invoice"
        ValueListItem2.DataValue = 120
        ValueListItem2.DisplayText = "Credit"
        ValueListItem3.DataValue = 520
        ValueListItem3.DisplayText = "Receipts"
        ValueListItem4.DataValue = 810
        ValueListItem4.DisplayText = "Journal"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        ValueList2.Key = "vlRecieptType"
        ValueListItem5.DataValue = -1
        ValueListItem5.DisplayText = "N/A"
        ValueListItem6.DataValue = 0
        ValueListItem6.DisplayText = "Cash"
        ValueListItem7.DataValue = 1
        ValueListItem7.DisplayText = "Cheque"
        ValueListItem8.DataValue = 2
        ValueListItem8.DisplayText = "Other"
        ValueListItem9.DataValue = 3
        ValueListItem9.DisplayText = "Credit/Debit Card"
        ValueListItem10.DataValue = 4
        ValueListItem10.DisplayText = "Online"
        ValueList2.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10})
        Me.dgLedger.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1, ValueList2})
        Me.dgLedger.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgLedger.Location = New System.Drawing.Point(3, 0)
        Me.dgLedger.Name = "dgLedger"
        Me.dgLedger.Size = New System.Drawing.Size(957, 318)
        Me.dgLedger.TabIndex = 0
        '
        'bsLedger
        '
        Me.bsLedger.DataSource = GetType(Tortenix.DataObject.Models.vw_DebtorsLedger)
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox1.Controls.Add(Me.lblBalance)
        Me.UltraGroupBox1.Controls.Add(Me.lblDisputed)
        Me.UltraGroupBox1.Controls.Add(Me.lblUnalloc)
        Me.UltraGroupBox1.Controls.Add(Me.lblMonth2)
        Me.UltraGroupBox1.Controls.Add(Me.lblMonth1)
        Me.UltraGroupBox1.Controls.Add(Me.lblMonth0)
        Me.UltraGroupBox1.Controls.Add(Me.lblPrevious)
        Me.UltraGroupBox1.Controls.Add(Me.btnBalance)
        Me.UltraGroupBox1.Controls.Add(Me.btnDisputed)
        Me.UltraGroupBox1.Controls.Add(Me.btnUnalloc)
        Me.UltraGroupBox1.Controls.Add(Me.btnMonth2)
        Me.UltraGroupBox1.Controls.Add(Me.btnMonth1)
        Me.UltraGroupBox1.Controls.Add(Me.btnMonth0)
        Me.UltraGroupBox1.Controls.Add(Me.btnPrevious)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(3, 324)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(504, 82)
        Me.UltraGroupBox1.TabIndex = 1
        '
        'lblBalance
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.lblBalance.Appearance = Appearance13
        Me.lblBalance.Location = New System.Drawing.Point(432, 53)
        Me.lblBalance.Name = "lblBalance"
        Me.lblBalance.Size = New System.Drawing.Size(65, 23)
        Me.lblBalance.TabIndex = 13
        Me.lblBalance.Text = "0.00"
        '
        'lblDisputed
        '
        Appearance14.TextHAlignAsString = "Right"
        Me.lblDisputed.Appearance = Appearance14
        Me.lblDisputed.Location = New System.Drawing.Point(361, 53)
        Me.lblDisputed.Name = "lblDisputed"
        Me.lblDisputed.Size = New System.Drawing.Size(65, 23)
        Me.lblDisputed.TabIndex = 12
        Me.lblDisputed.Text = "0.00"
        '
        'lblUnalloc
        '
        Appearance15.TextHAlignAsString = "Right"
        Me.lblUnalloc.Appearance = Appearance15
        Me.lblUnalloc.Location = New System.Drawing.Point(290, 54)
        Me.lblUnalloc.Name = "lblUnalloc"
        Me.lblUnalloc.Size = New System.Drawing.Size(65, 23)
        Me.lblUnalloc.TabIndex = 11
        Me.lblUnalloc.Text = "0.00"
        '
        'lblMonth2
        '
        Appearance16.TextHAlignAsString = "Right"
        Me.lblMonth2.Appearance = Appearance16
        Me.lblMonth2.Location = New System.Drawing.Point(219, 53)
        Me.lblMonth2.Name = "lblMonth2"
        Me.lblMonth2.Size = New System.Drawing.Size(65, 23)
        Me.lblMonth2.TabIndex = 10
        Me.lblMonth2.Text = "0.00"
        '
        'lblMonth1
        '
        Appearance17.TextHAlignAsString = "Right"
        Me.lblMonth1.Appearance = Appearance17
        Me.lblMonth1.Location = New System.Drawing.Point(148, 53)
        Me.lblMonth1.Name = "lblMonth1"
        Me.lblMonth1.Size = New System.Drawing.Size(65, 23)
        Me.lblMonth1.TabIndex = 9
        Me.lblMonth1.Text = "0.00"
        '
        'lblMonth0
        '
        Appearance18.TextHAlignAsString = "Right"
        Me.lblMonth0.Appearance = Appearance18
        Me.lblMonth0.Location = New System.Drawing.Point(77, 53)
        Me.lblMonth0.Name = "lblMonth0"
        Me.lblMonth0.Size = New System.Drawing.Size(65, 23)
        Me.lblMonth0.TabIndex = 8
        Me.lblMonth0.Text = "0.00"
        '
        'lblPrevious
        '
        Appearance19.TextHAlignAsString = "Right"
        Me.lblPrevious.Appearance = Appearance19
        Me.lblPrevious.Location = New System.Drawing.Point(6, 53)
        Me.lblPrevious.Name = "lblPrevious"
        Me.lblPrevious.Size = New System.Drawing.Size(65, 23)
        Me.lblPrevious.TabIndex = 7
        Me.lblPrevious.Text = "0.00"
        '
        'btnBalance
        '
        Me.btnBalance.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Flat
        Me.btnBalance.Location = New System.Drawing.Point(432, 14)
        Me.btnBalance.Name = "btnBalance"
        Me.btnBalance.Size = New System.Drawing.Size(65, 23)
        Me.btnBalance.TabIndex = 6
        Me.btnBalance.Text = "Balance"
        Me.btnBalance.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDisputed
        '
        Me.btnDisputed.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Flat
        Me.btnDisputed.Location = New System.Drawing.Point(361, 14)
        Me.btnDisputed.Name = "btnDisputed"
        Me.btnDisputed.Size = New System.Drawing.Size(65, 23)
        Me.btnDisputed.TabIndex = 5
        Me.btnDisputed.Text = "Disputed"
        Me.btnDisputed.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnUnalloc
        '
        Me.btnUnalloc.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Flat
        Me.btnUnalloc.Location = New System.Drawing.Point(290, 14)
        Me.btnUnalloc.Name = "btnUnalloc"
        Me.btnUnalloc.Size = New System.Drawing.Size(65, 23)
        Me.btnUnalloc.TabIndex = 4
        Me.btnUnalloc.Text = "Unalloc"
        Me.btnUnalloc.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnMonth2
        '
        Me.btnMonth2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Flat
        Me.btnMonth2.Location = New System.Drawing.Point(219, 14)
        Me.btnMonth2.Name = "btnMonth2"
        Me.btnMonth2.Size = New System.Drawing.Size(65, 23)
        Me.btnMonth2.TabIndex = 3
        Me.btnMonth2.Text = "Month2"
        Me.btnMonth2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnMonth1
        '
        Me.btnMonth1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Flat
        Me.btnMonth1.Location = New System.Drawing.Point(148, 14)
        Me.btnMonth1.Name = "btnMonth1"
        Me.btnMonth1.Size = New System.Drawing.Size(65, 23)
        Me.btnMonth1.TabIndex = 2
        Me.btnMonth1.Text = "Month1"
        Me.btnMonth1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnMonth0
        '
        Me.btnMonth0.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Flat
        Me.btnMonth0.Location = New System.Drawing.Point(77, 14)
        Me.btnMonth0.Name = "btnMonth0"
        Me.btnMonth0.Size = New System.Drawing.Size(65, 23)
        Me.btnMonth0.TabIndex = 1
        Me.btnMonth0.Text = "Month0"
        Me.btnMonth0.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnPrevious
        '
        Me.btnPrevious.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Flat
        Me.btnPrevious.Location = New System.Drawing.Point(6, 14)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(65, 23)
        Me.btnPrevious.TabIndex = 0
        Me.btnPrevious.Text = "Previous"
        Me.btnPrevious.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox2.Controls.Add(Me.lblLastReceiptDate)
        Me.UltraGroupBox2.Controls.Add(Me.lblLastInvoiceDate)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel2)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(513, 323)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(152, 83)
        Me.UltraGroupBox2.TabIndex = 2
        '
        'lblLastReceiptDate
        '
        Appearance20.TextHAlignAsString = "Left"
        Me.lblLastReceiptDate.Appearance = Appearance20
        Me.lblLastReceiptDate.Location = New System.Drawing.Point(82, 53)
        Me.lblLastReceiptDate.Name = "lblLastReceiptDate"
        Me.lblLastReceiptDate.Size = New System.Drawing.Size(88, 23)
        Me.lblLastReceiptDate.TabIndex = 17
        Me.lblLastReceiptDate.Text = "Last Receipt Date"
        '
        'lblLastInvoiceDate
        '
        Appearance21.TextHAlignAsString = "Left"
        Me.lblLastInvoiceDate.Appearance = Appearance21
        Me.lblLastInvoiceDate.Location = New System.Drawing.Point(82, 18)
        Me.lblLastInvoiceDate.Name = "lblLastInvoiceDate"
        Me.lblLastInvoiceDate.Size = New System.Drawing.Size(88, 23)
        Me.lblLastInvoiceDate.TabIndex = 16
        Me.lblLastInvoiceDate.Text = "Last Invoice Date"
        '
        'UltraLabel1
        '
        Appearance22.TextHAlignAsString = "Left"
        Me.UltraLabel1.Appearance = Appearance22
        Me.UltraLabel1.Location = New System.Drawing.Point(6, 53)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(70, 23)
        Me.UltraLabel1.TabIndex = 15
        Me.UltraLabel1.Text = "Last Receipt"
        '
        'UltraLabel2
        '
        Appearance23.TextHAlignAsString = "Left"
        Me.UltraLabel2.Appearance = Appearance23
        Me.UltraLabel2.Location = New System.Drawing.Point(6, 18)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(70, 23)
        Me.UltraLabel2.TabIndex = 14
        Me.UltraLabel2.Text = "Last Invoice"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Undo.ico")
        Me.ImageList1.Images.SetKeyName(1, "AllocateBalance.ICO")
        Me.ImageList1.Images.SetKeyName(2, "AllocateItem.ICO")
        Me.ImageList1.Images.SetKeyName(3, "ArchiveRecords.ico")
        Me.ImageList1.Images.SetKeyName(4, "BestAllocate.ICO")
        Me.ImageList1.Images.SetKeyName(5, "Disputed.ICO")
        Me.ImageList1.Images.SetKeyName(6, "Find.ico")
        Me.ImageList1.Images.SetKeyName(7, "TaskResults.ICO")
        Me.ImageList1.Images.SetKeyName(8, "RefreshList.ico")
        Me.ImageList1.Images.SetKeyName(9, "Transactions.ICO")
        Me.ImageList1.Images.SetKeyName(10, "BestAllocateClock.ICO")
        '
        'TortenixLedger_Fill_Panel
        '
        Me.TortenixLedger_Fill_Panel.BackColor = System.Drawing.Color.Transparent
        Me.TortenixLedger_Fill_Panel.Controls.Add(Me.UltraGroupBox1)
        Me.TortenixLedger_Fill_Panel.Controls.Add(Me.cbxBillingPeriod)
        Me.TortenixLedger_Fill_Panel.Controls.Add(Me.cbxBillingType)
        Me.TortenixLedger_Fill_Panel.Controls.Add(Me.UltraGroupBox3)
        Me.TortenixLedger_Fill_Panel.Controls.Add(Me.UltraGroupBox2)
        Me.TortenixLedger_Fill_Panel.Controls.Add(Me.dgLedger)
        Me.TortenixLedger_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TortenixLedger_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixLedger_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.TortenixLedger_Fill_Panel.Name = "TortenixLedger_Fill_Panel"
        Me.TortenixLedger_Fill_Panel.Size = New System.Drawing.Size(960, 410)
        Me.TortenixLedger_Fill_Panel.TabIndex = 0
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox3.Controls.Add(Me.lblAllocated)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel3)
        Me.UltraGroupBox3.Location = New System.Drawing.Point(671, 324)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(285, 83)
        Me.UltraGroupBox3.TabIndex = 3
        '
        'lblAllocated
        '
        Appearance24.TextHAlignAsString = "Center"
        Me.lblAllocated.Appearance = Appearance24
        Me.lblAllocated.Location = New System.Drawing.Point(6, 43)
        Me.lblAllocated.Name = "lblAllocated"
        Me.lblAllocated.Size = New System.Drawing.Size(103, 23)
        Me.lblAllocated.TabIndex = 18
        Me.lblAllocated.Text = "0.00"
        '
        'UltraLabel3
        '
        Appearance25.TextHAlignAsString = "Center"
        Me.UltraLabel3.Appearance = Appearance25
        Me.UltraLabel3.Location = New System.Drawing.Point(6, 14)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(103, 23)
        Me.UltraLabel3.TabIndex = 15
        Me.UltraLabel3.Text = "Allocated"
        '
        '_TortenixLedger_Toolbars_Dock_Area_Left
        '
        Me._TortenixLedger_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixLedger_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixLedger_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixLedger_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixLedger_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._TortenixLedger_Toolbars_Dock_Area_Left.Name = "_TortenixLedger_Toolbars_Dock_Area_Left"
        Me._TortenixLedger_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 410)
        Me._TortenixLedger_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Appearance26.BackColor = System.Drawing.Color.Transparent
        Me.tbManager.Appearance = Appearance26
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.ImageListSmall = Me.ImageList1
        Me.tbManager.Office2007UICompatibility = False
        RibbonTab1.Caption = "Ledger"
        RibbonGroup1.Caption = "Allocations"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6})
        RibbonGroup2.Caption = "Delete"
        ButtonTool7.InstanceProps.IsFirstInGroup = True
        ButtonTool7.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool8.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool9.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool10.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10})
        RibbonGroup3.Caption = "Transactions"
        ButtonTool11.InstanceProps.IsFirstInGroup = True
        ButtonTool11.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool12.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool13.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ButtonTool14.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ButtonTool15.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15})
        RibbonGroup4.Caption = "Billing Type"
        ControlContainerTool1.Control = Me.cbxBillingTypeFilter
        ControlContainerTool1.InstanceProps.Width = 200
        ButtonTool16.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool1, ButtonTool16})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2, RibbonGroup3, RibbonGroup4})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance27.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        ButtonTool17.SharedPropsInternal.AppearancesLarge.Appearance = Appearance27
        Appearance28.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        ButtonTool17.SharedPropsInternal.AppearancesSmall.Appearance = Appearance28
        ButtonTool17.SharedPropsInternal.Caption = "Allocate"
        Appearance29.Image = CType(resources.GetObject("Appearance29.Image"), Object)
        ButtonTool18.SharedPropsInternal.AppearancesLarge.Appearance = Appearance29
        Appearance30.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        ButtonTool18.SharedPropsInternal.AppearancesSmall.Appearance = Appearance30
        ButtonTool18.SharedPropsInternal.Caption = "Allocate Balance"
        Appearance31.Image = CType(resources.GetObject("Appearance31.Image"), Object)
        ButtonTool19.SharedPropsInternal.AppearancesLarge.Appearance = Appearance31
        Appearance32.Image = CType(resources.GetObject("Appearance32.Image"), Object)
        ButtonTool19.SharedPropsInternal.AppearancesSmall.Appearance = Appearance32
        ButtonTool19.SharedPropsInternal.Caption = "Best Allocation"
        Appearance33.Image = CType(resources.GetObject("Appearance33.Image"), Object)
        ButtonTool20.SharedPropsInternal.AppearancesLarge.Appearance = Appearance33
        Appearance34.Image = CType(resources.GetObject("Appearance34.Image"), Object)
        ButtonTool20.SharedPropsInternal.AppearancesSmall.Appearance = Appearance34
        ButtonTool20.SharedPropsInternal.Caption = "Clear Allocation"
        Appearance35.Image = CType(resources.GetObject("Appearance35.Image"), Object)
        ButtonTool21.SharedPropsInternal.AppearancesLarge.Appearance = Appearance35
        Appearance36.Image = CType(resources.GetObject("Appearance36.Image"), Object)
        ButtonTool21.SharedPropsInternal.AppearancesSmall.Appearance = Appearance36
        ButtonTool21.SharedPropsInternal.Caption = "Reset Account"
        Appearance37.Image = CType(resources.GetObject("Appearance37.Image"), Object)
        ButtonTool22.SharedPropsInternal.AppearancesLarge.Appearance = Appearance37
        Appearance38.Image = CType(resources.GetObject("Appearance38.Image"), Object)
        ButtonTool22.SharedPropsInternal.AppearancesSmall.Appearance = Appearance38
        ButtonTool22.SharedPropsInternal.Caption = "Write Off"
        Appearance39.Image = CType(resources.GetObject("Appearance39.Image"), Object)
        ButtonTool23.SharedPropsInternal.AppearancesLarge.Appearance = Appearance39
        Appearance40.Image = CType(resources.GetObject("Appearance40.Image"), Object)
        ButtonTool23.SharedPropsInternal.AppearancesSmall.Appearance = Appearance40
        ButtonTool23.SharedPropsInternal.Caption = "Disputed"
        Appearance41.Image = "RefreshList.ico"
        ButtonTool24.SharedPropsInternal.AppearancesSmall.Appearance = Appearance41
        ButtonTool24.SharedPropsInternal.Caption = "Refresh"
        Appearance42.Image = CType(resources.GetObject("Appearance42.Image"), Object)
        ButtonTool25.SharedPropsInternal.AppearancesLarge.Appearance = Appearance42
        Appearance43.Image = CType(resources.GetObject("Appearance43.Image"), Object)
        ButtonTool25.SharedPropsInternal.AppearancesSmall.Appearance = Appearance43
        ButtonTool25.SharedPropsInternal.Caption = "Show All Transactions"
        Appearance44.Image = CType(resources.GetObject("Appearance44.Image"), Object)
        ButtonTool26.SharedPropsInternal.AppearancesLarge.Appearance = Appearance44
        Appearance45.Image = CType(resources.GetObject("Appearance45.Image"), Object)
        ButtonTool26.SharedPropsInternal.AppearancesSmall.Appearance = Appearance45
        ButtonTool26.SharedPropsInternal.Caption = "View Transaction"
        Appearance46.Image = CType(resources.GetObject("Appearance46.Image"), Object)
        ButtonTool27.SharedPropsInternal.AppearancesLarge.Appearance = Appearance46
        Appearance47.Image = CType(resources.GetObject("Appearance47.Image"), Object)
        ButtonTool27.SharedPropsInternal.AppearancesSmall.Appearance = Appearance47
        ButtonTool27.SharedPropsInternal.Caption = "Allocate To Date"
        ControlContainerTool2.Control = Me.cbxBillingTypeFilter
        ControlContainerTool2.SharedPropsInternal.Caption = "Billing Type:"
        ControlContainerTool2.SharedPropsInternal.Width = 200
        ButtonTool28.SharedPropsInternal.Caption = "Provision Type:"
        PopupMenuTool1.SharedPropsInternal.Caption = "PopupMenuLedger"
        ButtonTool36.InstanceProps.IsFirstInGroup = True
        ButtonTool39.InstanceProps.IsFirstInGroup = True
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool29, ButtonTool30, ButtonTool31, ButtonTool32, ButtonTool33, ButtonTool34, ButtonTool35, ButtonTool36, ButtonTool37, ButtonTool38, ButtonTool39})
        Appearance48.Image = CType(resources.GetObject("Appearance48.Image"), Object)
        ButtonTool40.SharedPropsInternal.AppearancesSmall.Appearance = Appearance48
        ButtonTool40.SharedPropsInternal.Caption = "Print Invoice"
        Appearance49.Image = CType(resources.GetObject("Appearance49.Image"), Object)
        ButtonTool41.SharedPropsInternal.AppearancesSmall.Appearance = Appearance49
        ButtonTool41.SharedPropsInternal.Caption = "Print Statement"
        Appearance50.Image = CType(resources.GetObject("Appearance50.Image"), Object)
        ButtonTool42.SharedPropsInternal.AppearancesSmall.Appearance = Appearance50
        ButtonTool42.SharedPropsInternal.Caption = "Print Confirmation"
        Appearance51.Image = CType(resources.GetObject("Appearance51.Image"), Object)
        ButtonTool43.SharedPropsInternal.AppearancesSmall.Appearance = Appearance51
        ButtonTool43.SharedPropsInternal.Caption = "Write about this Invoice"
        Appearance52.Image = CType(resources.GetObject("Appearance52.Image"), Object)
        ButtonTool44.SharedPropsInternal.AppearancesLarge.Appearance = Appearance52
        ButtonTool44.SharedPropsInternal.Caption = "Billing Transfer"
        Appearance53.Image = CType(resources.GetObject("Appearance53.Image"), Object)
        ButtonTool45.SharedPropsInternal.AppearancesLarge.Appearance = Appearance53
        Appearance54.Image = CType(resources.GetObject("Appearance54.Image"), Object)
        ButtonTool45.SharedPropsInternal.AppearancesSmall.Appearance = Appearance54
        ButtonTool45.SharedPropsInternal.Caption = "Summons"
        Appearance55.Image = CType(resources.GetObject("Appearance55.Image"), Object)
        ButtonTool46.SharedPropsInternal.AppearancesLarge.Appearance = Appearance55
        Appearance56.Image = CType(resources.GetObject("Appearance56.Image"), Object)
        ButtonTool46.SharedPropsInternal.AppearancesSmall.Appearance = Appearance56
        ButtonTool46.SharedPropsInternal.Caption = "Payment Agreed"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool17, ButtonTool18, ButtonTool19, ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool23, ButtonTool24, ButtonTool25, ButtonTool26, ButtonTool27, ControlContainerTool2, ButtonTool28, PopupMenuTool1, ButtonTool40, ButtonTool41, ButtonTool42, ButtonTool43, ButtonTool44, ButtonTool45, ButtonTool46})
        '
        '_TortenixLedger_Toolbars_Dock_Area_Right
        '
        Me._TortenixLedger_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixLedger_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixLedger_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixLedger_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixLedger_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(960, 162)
        Me._TortenixLedger_Toolbars_Dock_Area_Right.Name = "_TortenixLedger_Toolbars_Dock_Area_Right"
        Me._TortenixLedger_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 410)
        Me._TortenixLedger_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_TortenixLedger_Toolbars_Dock_Area_Top
        '
        Me._TortenixLedger_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixLedger_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixLedger_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixLedger_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixLedger_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixLedger_Toolbars_Dock_Area_Top.Name = "_TortenixLedger_Toolbars_Dock_Area_Top"
        Me._TortenixLedger_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(960, 162)
        Me._TortenixLedger_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_TortenixLedger_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixLedger_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixLedger_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixLedger_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixLedger_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixLedger_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 572)
        Me._TortenixLedger_Toolbars_Dock_Area_Bottom.Name = "_TortenixLedger_Toolbars_Dock_Area_Bottom"
        Me._TortenixLedger_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(960, 0)
        Me._TortenixLedger_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'TortenixLedger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.TortenixLedger_Fill_Panel)
        Me.Controls.Add(Me._TortenixLedger_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixLedger_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixLedger_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixLedger_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixLedger"
        Me.Size = New System.Drawing.Size(960, 572)
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingTypeFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgLedger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLedger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.TortenixLedger_Fill_Panel.ResumeLayout(False)
        Me.TortenixLedger_Fill_Panel.PerformLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
