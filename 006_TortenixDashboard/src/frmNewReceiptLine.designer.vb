Partial Class frmNewReceiptLine
    Inherits CoreV4.frmBase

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
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransType")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DocumentNo")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransDate")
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
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReceiptType")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriod")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IncludeInAllocation")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastLetterDate")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastLetterNo")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(23458152)
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Outstanding invoices", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblPayslipSubLine", -1)
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceLineNo", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransLineSubLineID")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransLineID")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AssignedValue")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LedgerCodeId")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblLedgerCode")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPayslipLine")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AccountName", 0)
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Narrative", 1)
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Outstanding", 2)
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
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the balance", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant credit reason from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant invoice set from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select 'Leave' to leave the remaining balance or select ' Clear' to write off the " & _
                "remaining balance", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the type of payer or choose to enter the specific Account No", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click button to clear the invoice number in the textbox", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the cheque number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem19 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem20 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem21 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem22 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick the payment method has been used", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the payment amount", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant billing type from the menu", Infragistics.Win.ToolTipImage.[Default], "Select the relevant billing type from the menu", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the invoice number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to search for invoice number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter description of the receipt", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("File")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateAndClose")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateAndNew")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("SubLines")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddSubLine")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveSubLine")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbMain")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateAndClose")
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateAndNew")
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddSubLine")
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveSubLine")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxLedgerCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgOutstandingInvoices = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsLedger = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgAllocationLines = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bstblPayslipSubLines = New System.Windows.Forms.BindingSource(Me.components)
        Me.txtBalance = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.lblBalance = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxCreditReason = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblCreditReason = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel = New System.Windows.Forms.Panel()
        Me.lblInvoiceSet = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxInvoiceSet = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.gbxBalance = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optionSetBalance = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblAllocatedAmount = New Infragistics.Win.Misc.UltraLabel()
        Me.tcDetail = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.gbxAccountType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optAccountType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.pnlPayer = New System.Windows.Forms.Panel()
        Me.btnAccountNoSearch = New Infragistics.Win.Misc.UltraButton()
        Me.txtAccountNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnFindPayer = New Infragistics.Win.Misc.UltraButton()
        Me.txtPayerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPayerAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.btnClearInvoice = New Infragistics.Win.Misc.UltraButton()
        Me.gbxAmount = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtChequeNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.optionSetAmount = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.txtAmount = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.txtInvoiceNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnInvoiceSearch = New Infragistics.Win.Misc.UltraButton()
        Me.BorderLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtNarrative = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me._frmBase_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbMain = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmBase_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.dgOutstandingInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLedger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.dgAllocationLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bstblPayslipSubLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCreditReason, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxBalance.SuspendLayout()
        CType(Me.optionSetBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcDetail.SuspendLayout()
        CType(Me.gbxAccountType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxAccountType.SuspendLayout()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPayer.SuspendLayout()
        CType(Me.txtAccountNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxAmount.SuspendLayout()
        CType(Me.txtChequeNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optionSetAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInvoiceNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNarrative, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxLedgerCode.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxLedgerCode.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxLedgerCode.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxLedgerCode.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxLedgerCode.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cbxLedgerCode.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cbxLedgerCode.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxLedgerCode.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cbxLedgerCode.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxLedgerCode.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxLedgerCode.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxLedgerCode.Location = New System.Drawing.Point(303, 183)
        Me.cbxLedgerCode.Name = "cbxLedgerCode"
        Me.cbxLedgerCode.Size = New System.Drawing.Size(100, 22)
        Me.cbxLedgerCode.TabIndex = 7
        Me.cbxLedgerCode.Visible = False
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.dgOutstandingInvoices)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(996, 345)
        '
        'dgOutstandingInvoices
        '
        Me.dgOutstandingInvoices.DataSource = Me.bsLedger
        Me.dgOutstandingInvoices.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.VisiblePosition = 6
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.VisiblePosition = 7
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Format = "c"
        UltraGridColumn3.Header.Caption = "Balance"
        UltraGridColumn3.Header.VisiblePosition = 4
        UltraGridColumn4.Header.VisiblePosition = 13
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.Header.VisiblePosition = 5
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.VisiblePosition = 14
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.Header.VisiblePosition = 15
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.Caption = "Invoice No"
        UltraGridColumn8.Header.VisiblePosition = 1
        UltraGridColumn9.Header.Caption = "Trans Date"
        UltraGridColumn9.Header.VisiblePosition = 0
        UltraGridColumn10.Format = "c"
        UltraGridColumn10.Header.Caption = "Amount"
        UltraGridColumn10.Header.VisiblePosition = 3
        UltraGridColumn11.Header.Caption = "Due Date"
        UltraGridColumn11.Header.VisiblePosition = 8
        UltraGridColumn12.Header.VisiblePosition = 9
        UltraGridColumn13.Header.VisiblePosition = 10
        UltraGridColumn14.Header.VisiblePosition = 16
        UltraGridColumn14.Hidden = True
        UltraGridColumn15.Header.Caption = "Year"
        UltraGridColumn15.Header.VisiblePosition = 2
        UltraGridColumn16.Header.VisiblePosition = 17
        UltraGridColumn16.Hidden = True
        UltraGridColumn17.Header.VisiblePosition = 18
        UltraGridColumn17.Hidden = True
        UltraGridColumn18.Header.VisiblePosition = 19
        UltraGridColumn18.Hidden = True
        UltraGridColumn19.Header.VisiblePosition = 20
        UltraGridColumn19.Hidden = True
        UltraGridColumn20.Header.VisiblePosition = 21
        UltraGridColumn20.Hidden = True
        UltraGridColumn21.Header.VisiblePosition = 22
        UltraGridColumn21.Hidden = True
        UltraGridColumn22.Header.VisiblePosition = 12
        UltraGridColumn22.Hidden = True
        UltraGridColumn23.Header.VisiblePosition = 11
        UltraGridColumn23.Hidden = True
        UltraGridColumn24.Header.VisiblePosition = 23
        UltraGridColumn25.Header.VisiblePosition = 24
        UltraGridColumn25.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25})
        Me.dgOutstandingInvoices.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgOutstandingInvoices.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgOutstandingInvoices.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        ValueList1.Key = "vlReceiptType"
        ValueListItem6.DataValue = -1
        ValueListItem6.DisplayText = "N/A"
        ValueListItem7.DataValue = 0
        ValueListItem7.DisplayText = "Cheque"
        ValueListItem8.DataValue = 1
        ValueListItem8.DisplayText = "Cash"
        ValueListItem9.DataValue = 2
        ValueListItem9.DisplayText = "Other"
        ValueListItem10.DataValue = 3
        ValueListItem10.DisplayText = "Credit/Debit Card"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10})
        Me.dgOutstandingInvoices.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1})
        Me.dgOutstandingInvoices.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgOutstandingInvoices.Location = New System.Drawing.Point(0, 0)
        Me.dgOutstandingInvoices.Name = "dgOutstandingInvoices"
        Me.dgOutstandingInvoices.Size = New System.Drawing.Size(996, 345)
        Me.dgOutstandingInvoices.TabIndex = 133
        UltraToolTipInfo5.ToolTipText = "Outstanding invoices"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgOutstandingInvoices, UltraToolTipInfo5)
        '
        'bsLedger
        '
        Me.bsLedger.DataSource = GetType(Tortenix.DataObject.Models.vw_DebtorsLedger)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.dgAllocationLines)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(996, 345)
        '
        'dgAllocationLines
        '
        Me.dgAllocationLines.DataSource = Me.bstblPayslipSubLines
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgAllocationLines.DisplayLayout.Appearance = Appearance13
        Me.dgAllocationLines.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn26.Header.Caption = "Line No"
        UltraGridColumn26.Header.VisiblePosition = 0
        UltraGridColumn26.Width = 91
        UltraGridColumn27.Header.VisiblePosition = 1
        UltraGridColumn27.Hidden = True
        UltraGridColumn28.Header.VisiblePosition = 4
        UltraGridColumn28.Hidden = True
        UltraGridColumn29.Format = "c"
        UltraGridColumn29.Header.Caption = "Allocated"
        UltraGridColumn29.Header.VisiblePosition = 3
        UltraGridColumn30.EditorComponent = Me.cbxLedgerCode
        UltraGridColumn30.Header.Caption = "Ledger Code"
        UltraGridColumn30.Header.VisiblePosition = 6
        UltraGridColumn30.Width = 139
        UltraGridColumn31.Header.VisiblePosition = 8
        UltraGridColumn31.Hidden = True
        UltraGridColumn32.Header.VisiblePosition = 9
        UltraGridColumn32.Hidden = True
        UltraGridColumn33.Header.VisiblePosition = 10
        UltraGridColumn33.Hidden = True
        UltraGridColumn34.Header.Caption = "Account Name"
        UltraGridColumn34.Header.VisiblePosition = 5
        UltraGridColumn34.Hidden = True
        UltraGridColumn35.Header.VisiblePosition = 7
        UltraGridColumn36.DataType = GetType(Decimal)
        UltraGridColumn36.Format = "c"
        UltraGridColumn36.Header.VisiblePosition = 2
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn36})
        Me.dgAllocationLines.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgAllocationLines.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgAllocationLines.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.dgAllocationLines.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgAllocationLines.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.dgAllocationLines.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgAllocationLines.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.dgAllocationLines.DisplayLayout.MaxColScrollRegions = 1
        Me.dgAllocationLines.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgAllocationLines.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgAllocationLines.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.dgAllocationLines.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgAllocationLines.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.dgAllocationLines.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgAllocationLines.DisplayLayout.Override.CellAppearance = Appearance20
        Me.dgAllocationLines.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgAllocationLines.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.dgAllocationLines.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.dgAllocationLines.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.dgAllocationLines.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgAllocationLines.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.dgAllocationLines.DisplayLayout.Override.RowAppearance = Appearance23
        Me.dgAllocationLines.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgAllocationLines.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.dgAllocationLines.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgAllocationLines.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgAllocationLines.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgAllocationLines.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAllocationLines.Location = New System.Drawing.Point(0, 0)
        Me.dgAllocationLines.Name = "dgAllocationLines"
        Me.dgAllocationLines.Size = New System.Drawing.Size(996, 345)
        Me.dgAllocationLines.TabIndex = 0
        Me.dgAllocationLines.Text = "UltraGrid1"
        '
        'bstblPayslipSubLines
        '
        Me.bstblPayslipSubLines.DataSource = GetType(Tortenix.DataObject.Models.tblPayslipSubLine)
        Me.bstblPayslipSubLines.Sort = "InvoiceLineNo"
        '
        'txtBalance
        '
        Me.txtBalance.Location = New System.Drawing.Point(101, 21)
        Me.txtBalance.MaskInput = "{currency:6.2}"
        Me.txtBalance.Name = "txtBalance"
        Me.txtBalance.Size = New System.Drawing.Size(79, 21)
        Me.txtBalance.TabIndex = 0
        UltraToolTipInfo7.ToolTipText = "Enter the balance"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBalance, UltraToolTipInfo7)
        '
        'lblBalance
        '
        Appearance25.TextHAlignAsString = "Right"
        Me.lblBalance.Appearance = Appearance25
        Me.lblBalance.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblBalance.Location = New System.Drawing.Point(30, 24)
        Me.lblBalance.Name = "lblBalance"
        Me.lblBalance.Size = New System.Drawing.Size(65, 24)
        Me.lblBalance.TabIndex = 123
        Me.lblBalance.Text = "Balance:"
        '
        'cbxCreditReason
        '
        Me.cbxCreditReason.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxCreditReason.LimitToList = True
        Me.cbxCreditReason.Location = New System.Drawing.Point(101, 62)
        Me.cbxCreditReason.MaxDropDownItems = 10
        Me.cbxCreditReason.Name = "cbxCreditReason"
        Me.cbxCreditReason.Size = New System.Drawing.Size(205, 22)
        Me.cbxCreditReason.TabIndex = 2
        UltraToolTipInfo9.ToolTipText = "Select the relevant credit reason from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCreditReason, UltraToolTipInfo9)
        Me.cbxCreditReason.Visible = False
        '
        'lblCreditReason
        '
        Appearance26.TextHAlignAsString = "Right"
        Me.lblCreditReason.Appearance = Appearance26
        Me.lblCreditReason.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCreditReason.Location = New System.Drawing.Point(9, 66)
        Me.lblCreditReason.Name = "lblCreditReason"
        Me.lblCreditReason.Size = New System.Drawing.Size(86, 16)
        Me.lblCreditReason.TabIndex = 124
        Me.lblCreditReason.Text = "Credit Reason:"
        Me.lblCreditReason.Visible = False
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxLedgerCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxBalance)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAllocatedAmount)
        Me.frmBase_Fill_Panel.Controls.Add(Me.tcDetail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxAccountType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnClearInvoice)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxAmount)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtInvoiceNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnInvoiceSearch)
        Me.frmBase_Fill_Panel.Controls.Add(Me.BorderLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtNarrative)
        Me.frmBase_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.frmBase_Fill_Panel.Name = "frmBase_Fill_Panel"
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1000, 639)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.TabIndex = 0
        '
        'lblInvoiceSet
        '
        Appearance27.TextHAlignAsString = "Right"
        Appearance27.TextVAlignAsString = "Middle"
        Me.lblInvoiceSet.Appearance = Appearance27
        Me.lblInvoiceSet.Location = New System.Drawing.Point(253, 42)
        Me.lblInvoiceSet.Name = "lblInvoiceSet"
        Me.lblInvoiceSet.Size = New System.Drawing.Size(100, 22)
        Me.lblInvoiceSet.TabIndex = 147
        Me.lblInvoiceSet.Text = "Invoice Set:"
        '
        'cbxInvoiceSet
        '
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxInvoiceSet.DisplayLayout.Appearance = Appearance28
        Me.cbxInvoiceSet.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxInvoiceSet.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance29.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.Appearance = Appearance29
        Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance30
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance31.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance31.BackColor2 = System.Drawing.SystemColors.Control
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.PromptAppearance = Appearance31
        Me.cbxInvoiceSet.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxInvoiceSet.DisplayLayout.MaxRowScrollRegions = 1
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveCellAppearance = Appearance32
        Appearance33.BackColor = System.Drawing.SystemColors.Highlight
        Appearance33.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveRowAppearance = Appearance33
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.CardAreaAppearance = Appearance34
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Appearance35.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxInvoiceSet.DisplayLayout.Override.CellAppearance = Appearance35
        Me.cbxInvoiceSet.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxInvoiceSet.DisplayLayout.Override.CellPadding = 0
        Appearance36.BackColor = System.Drawing.SystemColors.Control
        Appearance36.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance36.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance36.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.GroupByRowAppearance = Appearance36
        Appearance37.TextHAlignAsString = "Left"
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderAppearance = Appearance37
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BorderColor = System.Drawing.Color.Silver
        Me.cbxInvoiceSet.DisplayLayout.Override.RowAppearance = Appearance38
        Me.cbxInvoiceSet.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance39.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxInvoiceSet.DisplayLayout.Override.TemplateAddRowAppearance = Appearance39
        Me.cbxInvoiceSet.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxInvoiceSet.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxInvoiceSet.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxInvoiceSet.Location = New System.Drawing.Point(361, 42)
        Me.cbxInvoiceSet.Name = "cbxInvoiceSet"
        Me.cbxInvoiceSet.Size = New System.Drawing.Size(205, 22)
        Me.cbxInvoiceSet.TabIndex = 4
        UltraToolTipInfo14.ToolTipText = "Select the relevant invoice set from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxInvoiceSet, UltraToolTipInfo14)
        '
        'gbxBalance
        '
        Me.gbxBalance.Controls.Add(Me.optionSetBalance)
        Me.gbxBalance.Controls.Add(Me.txtBalance)
        Me.gbxBalance.Controls.Add(Me.lblBalance)
        Me.gbxBalance.Controls.Add(Me.lblCreditReason)
        Me.gbxBalance.Controls.Add(Me.cbxCreditReason)
        Me.gbxBalance.Location = New System.Drawing.Point(258, 74)
        Me.gbxBalance.Name = "gbxBalance"
        Me.gbxBalance.Size = New System.Drawing.Size(337, 92)
        Me.gbxBalance.TabIndex = 6
        Me.gbxBalance.Text = "Balance Write Off"
        Me.gbxBalance.Visible = False
        '
        'optionSetBalance
        '
        Me.optionSetBalance.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem1.DataValue = "L"
        ValueListItem1.DisplayText = "Leave"
        ValueListItem2.DataValue = "C"
        ValueListItem2.DisplayText = "Clear"
        Me.optionSetBalance.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optionSetBalance.ItemSpacingVertical = 7
        Me.optionSetBalance.Location = New System.Drawing.Point(210, 16)
        Me.optionSetBalance.Name = "optionSetBalance"
        Me.optionSetBalance.Size = New System.Drawing.Size(96, 40)
        Me.optionSetBalance.TabIndex = 1
        UltraToolTipInfo15.ToolTipText = "Select 'Leave' to leave the remaining balance or select ' Clear' to write off the " & _
            "remaining balance"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optionSetBalance, UltraToolTipInfo15)
        '
        'lblAllocatedAmount
        '
        Appearance40.TextHAlignAsString = "Right"
        Me.lblAllocatedAmount.Appearance = Appearance40
        Me.lblAllocatedAmount.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAllocatedAmount.Location = New System.Drawing.Point(444, 182)
        Me.lblAllocatedAmount.Name = "lblAllocatedAmount"
        Me.lblAllocatedAmount.Size = New System.Drawing.Size(151, 17)
        Me.lblAllocatedAmount.TabIndex = 8
        Me.lblAllocatedAmount.Text = "Allocated Amount: £0.00"
        Me.lblAllocatedAmount.Visible = False
        '
        'tcDetail
        '
        Me.tcDetail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcDetail.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcDetail.Controls.Add(Me.UltraTabPageControl1)
        Me.tcDetail.Controls.Add(Me.UltraTabPageControl2)
        Me.tcDetail.Location = New System.Drawing.Point(0, 268)
        Me.tcDetail.Name = "tcDetail"
        Me.tcDetail.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcDetail.Size = New System.Drawing.Size(1000, 371)
        Me.tcDetail.TabIndex = 141
        UltraTab1.Key = "Outstanding"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Outstanding Invoices"
        UltraTab2.Key = "Allocation"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Allocation Breakdown"
        Me.tcDetail.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(996, 345)
        '
        'gbxAccountType
        '
        Me.gbxAccountType.Controls.Add(Me.optAccountType)
        Me.gbxAccountType.Controls.Add(Me.pnlPayer)
        Me.gbxAccountType.Controls.Add(Me.cbxSchool)
        Me.gbxAccountType.Location = New System.Drawing.Point(599, 9)
        Me.gbxAccountType.Name = "gbxAccountType"
        Me.gbxAccountType.Size = New System.Drawing.Size(295, 158)
        Me.gbxAccountType.TabIndex = 5
        Me.gbxAccountType.Text = "Account Type"
        '
        'optAccountType
        '
        Me.optAccountType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optAccountType.CheckedIndex = 0
        ValueListItem3.DataValue = "P"
        ValueListItem3.DisplayText = "Individual"
        ValueListItem4.DataValue = "O"
        ValueListItem4.DisplayText = "Organisation"
        ValueListItem5.DataValue = "S"
        ValueListItem5.DisplayText = "School"
        ValueListItem11.DataValue = "A"
        ValueListItem11.DisplayText = "Account No"
        Me.optAccountType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem11})
        Me.optAccountType.ItemSpacingHorizontal = 8
        Me.optAccountType.ItemSpacingVertical = 8
        Me.optAccountType.Location = New System.Drawing.Point(10, 17)
        Me.optAccountType.Name = "optAccountType"
        Me.optAccountType.Size = New System.Drawing.Size(88, 128)
        Me.optAccountType.TabIndex = 0
        Me.optAccountType.Text = "Individual"
        UltraToolTipInfo11.ToolTipText = "Select the type of payer or choose to enter the specific Account No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optAccountType, UltraToolTipInfo11)
        '
        'pnlPayer
        '
        Me.pnlPayer.BackColor = System.Drawing.Color.Transparent
        Me.pnlPayer.Controls.Add(Me.btnAccountNoSearch)
        Me.pnlPayer.Controls.Add(Me.txtAccountNo)
        Me.pnlPayer.Controls.Add(Me.btnFindPayer)
        Me.pnlPayer.Controls.Add(Me.txtPayerName)
        Me.pnlPayer.Controls.Add(Me.txtPayerAddress)
        Me.pnlPayer.Location = New System.Drawing.Point(98, 17)
        Me.pnlPayer.Name = "pnlPayer"
        Me.pnlPayer.Size = New System.Drawing.Size(184, 128)
        Me.pnlPayer.TabIndex = 121
        '
        'btnAccountNoSearch
        '
        Me.btnAccountNoSearch.Location = New System.Drawing.Point(134, 75)
        Me.btnAccountNoSearch.Name = "btnAccountNoSearch"
        Me.btnAccountNoSearch.Size = New System.Drawing.Size(50, 21)
        Me.btnAccountNoSearch.TabIndex = 100
        Me.btnAccountNoSearch.Text = "Search"
        Me.btnAccountNoSearch.Visible = False
        '
        'txtAccountNo
        '
        Me.txtAccountNo.Location = New System.Drawing.Point(8, 75)
        Me.txtAccountNo.Name = "txtAccountNo"
        Me.txtAccountNo.Size = New System.Drawing.Size(120, 21)
        Me.txtAccountNo.TabIndex = 149
        UltraToolTipInfo12.ToolTipTextFormatted = "Type the number of<br/>the account that you<br/>want to credit.<br/>"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAccountNo, UltraToolTipInfo12)
        Me.txtAccountNo.Visible = False
        '
        'btnFindPayer
        '
        Me.btnFindPayer.Location = New System.Drawing.Point(8, 2)
        Me.btnFindPayer.Name = "btnFindPayer"
        Me.btnFindPayer.Size = New System.Drawing.Size(173, 23)
        Me.btnFindPayer.TabIndex = 0
        Me.btnFindPayer.Text = "Find Payer..."
        UltraToolTipInfo8.ToolTipTextFormatted = "Click on this button to<br/>open the Payer Search<br/>window.<br/>"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPayer, UltraToolTipInfo8)
        '
        'txtPayerName
        '
        Appearance41.Cursor = System.Windows.Forms.Cursors.No
        Me.txtPayerName.Appearance = Appearance41
        Me.txtPayerName.Cursor = System.Windows.Forms.Cursors.No
        Me.txtPayerName.Location = New System.Drawing.Point(8, 24)
        Me.txtPayerName.Name = "txtPayerName"
        Me.txtPayerName.ReadOnly = True
        Me.txtPayerName.Size = New System.Drawing.Size(176, 21)
        Me.txtPayerName.TabIndex = 97
        Me.txtPayerName.TabStop = False
        UltraToolTipInfo16.ToolTipTextFormatted = "Payer's name and address."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerName, UltraToolTipInfo16)
        '
        'txtPayerAddress
        '
        Appearance42.Cursor = System.Windows.Forms.Cursors.No
        Me.txtPayerAddress.Appearance = Appearance42
        Me.txtPayerAddress.Cursor = System.Windows.Forms.Cursors.No
        Me.txtPayerAddress.Location = New System.Drawing.Point(8, 45)
        Me.txtPayerAddress.Multiline = True
        Me.txtPayerAddress.Name = "txtPayerAddress"
        Me.txtPayerAddress.ReadOnly = True
        Me.txtPayerAddress.Size = New System.Drawing.Size(176, 80)
        Me.txtPayerAddress.TabIndex = 98
        Me.txtPayerAddress.TabStop = False
        UltraToolTipInfo6.ToolTipTextFormatted = "Payer's name and address."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerAddress, UltraToolTipInfo6)
        '
        'cbxSchool
        '
        Me.cbxSchool.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxSchool.LimitToList = True
        Me.cbxSchool.Location = New System.Drawing.Point(102, 61)
        Me.cbxSchool.MaxDropDownItems = 10
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(176, 22)
        Me.cbxSchool.TabIndex = 130
        Me.cbxSchool.Visible = False
        '
        'btnClearInvoice
        '
        Me.btnClearInvoice.Location = New System.Drawing.Point(173, 13)
        Me.btnClearInvoice.Name = "btnClearInvoice"
        Me.btnClearInvoice.Size = New System.Drawing.Size(50, 24)
        Me.btnClearInvoice.TabIndex = 2
        Me.btnClearInvoice.Text = "Clear"
        UltraToolTipInfo1.ToolTipText = "Click button to clear the invoice number in the textbox"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnClearInvoice, UltraToolTipInfo1)
        '
        'gbxAmount
        '
        Me.gbxAmount.Controls.Add(Me.txtChequeNo)
        Me.gbxAmount.Controls.Add(Me.optionSetAmount)
        Me.gbxAmount.Controls.Add(Me.txtAmount)
        Me.gbxAmount.Location = New System.Drawing.Point(9, 41)
        Me.gbxAmount.Name = "gbxAmount"
        Me.gbxAmount.Size = New System.Drawing.Size(243, 184)
        Me.gbxAmount.TabIndex = 138
        Me.gbxAmount.Text = "Amount"
        '
        'txtChequeNo
        '
        Me.txtChequeNo.Location = New System.Drawing.Point(67, 54)
        Me.txtChequeNo.MaxLength = 8
        Me.txtChequeNo.Name = "txtChequeNo"
        Me.txtChequeNo.Size = New System.Drawing.Size(56, 21)
        Me.txtChequeNo.TabIndex = 2
        UltraToolTipInfo10.ToolTipText = "Enter the cheque number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtChequeNo, UltraToolTipInfo10)
        '
        'optionSetAmount
        '
        Me.optionSetAmount.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optionSetAmount.CheckedIndex = 0
        ValueListItem16.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem16.DataValue = "CH"
        ValueListItem16.DisplayText = "Cheque"
        ValueListItem17.DataValue = "C"
        ValueListItem17.DisplayText = "Cash"
        ValueListItem18.DataValue = "OL"
        ValueListItem18.DisplayText = "Online"
        ValueListItem19.DataValue = "CD"
        ValueListItem19.DisplayText = "Credit/Debit Card"
        ValueListItem20.DataValue = "S"
        ValueListItem20.DisplayText = "Standing Order"
        ValueListItem21.DataValue = "P"
        ValueListItem21.DisplayText = "Postal Order"
        ValueListItem22.DataValue = "O"
        ValueListItem22.DisplayText = "Other"
        Me.optionSetAmount.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem16, ValueListItem17, ValueListItem18, ValueListItem19, ValueListItem20, ValueListItem21, ValueListItem22})
        Me.optionSetAmount.ItemSpacingHorizontal = 20
        Me.optionSetAmount.ItemSpacingVertical = 6
        Me.optionSetAmount.Location = New System.Drawing.Point(6, 54)
        Me.optionSetAmount.Name = "optionSetAmount"
        Me.optionSetAmount.Size = New System.Drawing.Size(233, 93)
        Me.optionSetAmount.TabIndex = 1
        Me.optionSetAmount.Text = "Cheque"
        UltraToolTipInfo2.ToolTipText = "Tick the payment method has been used"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optionSetAmount, UltraToolTipInfo2)
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(6, 19)
        Me.txtAmount.MaskInput = "{currency:-6.2}"
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(78, 21)
        Me.txtAmount.TabIndex = 0
        UltraToolTipInfo3.ToolTipText = "Enter the payment amount"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAmount, UltraToolTipInfo3)
        '
        'cbxBillingType
        '
        Me.cbxBillingType.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxBillingType.LimitToList = True
        Me.cbxBillingType.Location = New System.Drawing.Point(361, 14)
        Me.cbxBillingType.MaxDropDownItems = 10
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(205, 22)
        Me.cbxBillingType.TabIndex = 3
        UltraToolTipInfo17.ToolTipText = "Select the relevant billing type from the menu"
        UltraToolTipInfo17.ToolTipTitle = "Select the relevant billing type from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo17)
        '
        'lblBillingType
        '
        Appearance43.TextHAlignAsString = "Right"
        Appearance43.TextVAlignAsString = "Middle"
        Me.lblBillingType.Appearance = Appearance43
        Me.lblBillingType.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblBillingType.Location = New System.Drawing.Point(269, 14)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(84, 23)
        Me.lblBillingType.TabIndex = 135
        Me.lblBillingType.Text = "Billing Type:"
        '
        'txtInvoiceNo
        '
        Me.txtInvoiceNo.Location = New System.Drawing.Point(59, 14)
        Me.txtInvoiceNo.Name = "txtInvoiceNo"
        Me.txtInvoiceNo.Size = New System.Drawing.Size(55, 21)
        Me.txtInvoiceNo.TabIndex = 0
        UltraToolTipInfo13.ToolTipText = "Enter the invoice number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtInvoiceNo, UltraToolTipInfo13)
        '
        'btnInvoiceSearch
        '
        Me.btnInvoiceSearch.Location = New System.Drawing.Point(119, 13)
        Me.btnInvoiceSearch.Name = "btnInvoiceSearch"
        Me.btnInvoiceSearch.Size = New System.Drawing.Size(50, 24)
        Me.btnInvoiceSearch.TabIndex = 1
        Me.btnInvoiceSearch.Text = "Search"
        UltraToolTipInfo4.ToolTipText = "Click to search for invoice number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnInvoiceSearch, UltraToolTipInfo4)
        '
        'BorderLabel1
        '
        Appearance44.TextHAlignAsString = "Right"
        Me.BorderLabel1.Appearance = Appearance44
        Me.BorderLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.BorderLabel1.Location = New System.Drawing.Point(9, 15)
        Me.BorderLabel1.Name = "BorderLabel1"
        Me.BorderLabel1.Size = New System.Drawing.Size(48, 24)
        Me.BorderLabel1.TabIndex = 116
        Me.BorderLabel1.Text = "Invoice:"
        '
        'Label1
        '
        Appearance45.TextHAlignAsString = "Right"
        Appearance45.TextVAlignAsString = "Middle"
        Me.Label1.Appearance = Appearance45
        Me.Label1.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(21, 231)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 21)
        Me.Label1.TabIndex = 125
        Me.Label1.Text = "Narrative:"
        '
        'txtNarrative
        '
        Me.txtNarrative.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNarrative.Location = New System.Drawing.Point(99, 231)
        Me.txtNarrative.MaxLength = 50
        Me.txtNarrative.Name = "txtNarrative"
        Me.txtNarrative.Size = New System.Drawing.Size(893, 21)
        Me.txtNarrative.TabIndex = 9
        Me.txtNarrative.TabStop = False
        UltraToolTipInfo19.ToolTipText = "Enter description of the receipt"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtNarrative, UltraToolTipInfo19)
        '
        '_frmBase_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmBase_Toolbars_Dock_Area_Left.Name = "_frmBase_Toolbars_Dock_Area_Left"
        Me._frmBase_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 639)
        Me._frmBase_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbMain
        '
        'tbMain
        '
        Me.tbMain.DesignerFlags = 1
        Me.tbMain.DockWithinContainer = Me
        Me.tbMain.DockWithinContainerBaseType = GetType(Tortenix.CoreV4.frmBase)
        Me.tbMain.IsGlassSupported = False
        RibbonTab1.Caption = "File"
        RibbonGroup1.Caption = ""
        ButtonTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool11.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool11, ButtonTool3})
        RibbonGroup2.Caption = "Sub Lines"
        ButtonTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2, ButtonTool4})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        Me.tbMain.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbMain.Ribbon.Visible = True
        Me.tbMain.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.Text = "tbMain"
        Me.tbMain.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance46.Image = My.Resources.Resources.New32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance46
        Appearance47.Image = My.Resources.Resources.New16
        ButtonTool5.SharedPropsInternal.AppearancesSmall.Appearance = Appearance47
        ButtonTool5.SharedPropsInternal.Caption = "Create And Close"
        Appearance48.Image = My.Resources.Resources.New32
        ButtonTool6.SharedPropsInternal.AppearancesLarge.Appearance = Appearance48
        Appearance49.Image = My.Resources.Resources.New16
        ButtonTool6.SharedPropsInternal.AppearancesSmall.Appearance = Appearance49
        ButtonTool6.SharedPropsInternal.Caption = "Create And New"
        Appearance50.Image = My.Resources.Resources.Close32
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance50
        Appearance51.Image = My.Resources.Resources.Close16
        ButtonTool7.SharedPropsInternal.AppearancesSmall.Appearance = Appearance51
        ButtonTool7.SharedPropsInternal.Caption = "Close"
        Appearance52.Image = My.Resources.Resources.MakeUp32
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance52
        ButtonTool8.SharedPropsInternal.Caption = "Add Sub Line"
        Appearance53.Image = My.Resources.Resources.Delete32
        ButtonTool9.SharedPropsInternal.AppearancesLarge.Appearance = Appearance53
        ButtonTool9.SharedPropsInternal.Caption = "Remove Sub Line"
        Me.tbMain.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9})
        '
        '_frmBase_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1000, 162)
        Me._frmBase_Toolbars_Dock_Area_Right.Name = "_frmBase_Toolbars_Dock_Area_Right"
        Me._frmBase_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 639)
        Me._frmBase_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbMain
        '
        '_frmBase_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Toolbars_Dock_Area_Top.Name = "_frmBase_Toolbars_Dock_Area_Top"
        Me._frmBase_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1000, 162)
        Me._frmBase_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbMain
        '
        '_frmBase_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 801)
        Me._frmBase_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1000, 0)
        Me._frmBase_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbMain
        '
        'frmNewReceiptLine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 801)
        Me.Controls.Add(Me.frmBase_Fill_Panel)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Top)
        Me.Name = "frmNewReceiptLine"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Add New Receipt Line"
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmBase_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.dgOutstandingInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLedger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.dgAllocationLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bstblPayslipSubLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCreditReason, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxBalance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxBalance.ResumeLayout(False)
        Me.gbxBalance.PerformLayout()
        CType(Me.optionSetBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcDetail.ResumeLayout(False)
        CType(Me.gbxAccountType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxAccountType.ResumeLayout(False)
        Me.gbxAccountType.PerformLayout()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPayer.ResumeLayout(False)
        Me.pnlPayer.PerformLayout()
        CType(Me.txtAccountNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxAmount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxAmount.ResumeLayout(False)
        Me.gbxAmount.PerformLayout()
        CType(Me.txtChequeNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optionSetAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInvoiceNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNarrative, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
