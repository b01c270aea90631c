Partial Class frmResource
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo88 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Purchased", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo133 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Supplier Invoice Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo129 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Supplier Invoice Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo124 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Date Last Tested", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo90 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Date Last Tested", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo134 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "No Longer Held", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Date Last Tested", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo87 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Owner", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo70 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Insurance Reference Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo67 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Insurance Value", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Original Value", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Current Value", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Purchased", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Variation", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo150 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Owner", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Variation", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo152 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Date Last Tested", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo66 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Insurance Reference Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo69 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Insurance Value", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo131 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Supplier Invoice Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo130 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Supplier Invoice Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Current Value", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Location Section", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Location Section", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem25 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem28 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem31 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem34 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem36 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Original Value", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Purchased", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo98 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Order Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo89 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Supplier", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Make", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo63 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Model", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Location", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResource))
        Dim UltraToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Resource Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Order Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo97 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Supplier", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Location", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Make", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo64 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Model", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo48 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Resource Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Band0 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblResourceRepair", -1)
        Dim UltraGridColumn105 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceType")
        Dim UltraGridColumn106 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RefID")
        Dim UltraGridColumn107 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SerialNo")
        Dim UltraGridColumn108 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceID")
        Dim UltraGridColumn109 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceRepairID")
        Dim UltraGridColumn110 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SentToRepair", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Descending, False)
        Dim UltraGridColumn111 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReturnedFromRepair")
        Dim UltraGridColumn112 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CostOfRepair")
        Dim UltraGridColumn113 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn114 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RepairerID")
        Dim UltraGridColumn115 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRepairer")
        Dim UltraGridColumn116 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResource")
        Dim UltraGridColumn117 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraToolbar3 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbRepair")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewRepair")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveRepair")
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewRepair")
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveRepair")
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuRepair")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewRepair")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveRepair")
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo70_1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Current Status", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo70_2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Current Status", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraToolTipInfo94 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Reference ID Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo93 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Reference ID Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo77 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Serial Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo78 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Serial Number", Infragistics.Win.DefaultableBoolean.[Default])
        Me.cbxRepairer = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.tabResourceDetail = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtAccessories = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtCondition = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblFunction = New Infragistics.Win.Misc.UltraLabel
        Me.chkNoLongerHeld = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.dtpLastTested = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.lblResourceFunction = New Infragistics.Win.Misc.UltraLabel
        Me.Label6 = New Infragistics.Win.Misc.UltraLabel
        Me.txtInsuranceRef = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtInsuranceValue = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.txtOriginalValue = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.txtCurrentValue = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.dtpPurchase = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.txtVariation = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtOwner = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblVariation = New Infragistics.Win.Misc.UltraLabel
        Me.lblLastTested = New Infragistics.Win.Misc.UltraLabel
        Me.lblInsuranceRef = New Infragistics.Win.Misc.UltraLabel
        Me.lblInsuranceValue = New Infragistics.Win.Misc.UltraLabel
        Me.txtSupplierInvoiceNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblSupplierInvoiceNo = New Infragistics.Win.Misc.UltraLabel
        Me.lblCurrentValue = New Infragistics.Win.Misc.UltraLabel
        Me.txtLocationSection = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.LocationSection = New Infragistics.Win.Misc.UltraLabel
        Me.gbxReasonForDisposal = New Infragistics.Win.Misc.UltraGroupBox
        Me.optDisposedOfReason = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.dtpDisposalDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.lblDisposalDate = New Infragistics.Win.Misc.UltraLabel
        Me.lblOriginalValue = New Infragistics.Win.Misc.UltraLabel
        Me.lblPurchased = New Infragistics.Win.Misc.UltraLabel
        Me.txtOrderNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtSupplier = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMake = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtModel = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cbxLocation = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxResourceType = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblOrderNo = New Infragistics.Win.Misc.UltraLabel
        Me.lblSupplier = New Infragistics.Win.Misc.UltraLabel
        Me.lblLocation = New Infragistics.Win.Misc.UltraLabel
        Me.lblMake = New Infragistics.Win.Misc.UltraLabel
        Me.lblModel = New Infragistics.Win.Misc.UltraLabel
        Me.lblResourceType = New Infragistics.Win.Misc.UltraLabel
        Me.tabHireLoan = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabHireLoan_Fill_Panel = New System.Windows.Forms.Panel
        Me.TortenixResourceHireLoan1 = New Tortenix.Dashboard.TortenixResourceHireLoan
        Me.tabRepairDetails = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabRepairDetails_Fill_Panel = New System.Windows.Forms.Panel
        Me.dgRepairs = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.bsResourceRepair = New System.Windows.Forms.BindingSource(Me.components)
        Me._tabRepairDetails_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.tbRepair = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._tabRepairDetails_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._tabRepairDetails_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._tabRepairDetails_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.tabNotes = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtNotes = New Tortenix.CoreV4.TortenixRichTextEditor
        Me.bsResourceHireLoan = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblResourceStatus = New Infragistics.Win.Misc.UltraLabel
        Me.lblCurrentStatus = New Infragistics.Win.Misc.UltraLabel
        Me.tabDetail = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.cMenuRepair = New System.Windows.Forms.ContextMenu
        Me.mnuNewRepair = New System.Windows.Forms.MenuItem
        Me.mnuRemoveRepair = New System.Windows.Forms.MenuItem
        Me.txtRefID = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblRefID = New Infragistics.Win.Misc.UltraLabel
        Me.lblSerialNo = New Infragistics.Win.Misc.UltraLabel
        Me.txtSerialNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblResourceStatusInt = New Infragistics.Win.Misc.UltraLabel
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRepairer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabResourceDetail.SuspendLayout()
        CType(Me.txtAccessories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCondition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoLongerHeld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpLastTested, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInsuranceRef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInsuranceValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOriginalValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCurrentValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPurchase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVariation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSupplierInvoiceNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLocationSection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxReasonForDisposal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxReasonForDisposal.SuspendLayout()
        CType(Me.optDisposedOfReason, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDisposalDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrderNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSupplier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMake, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtModel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResourceType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHireLoan.SuspendLayout()
        Me.tabHireLoan_Fill_Panel.SuspendLayout()
        Me.tabRepairDetails.SuspendLayout()
        Me.tabRepairDetails_Fill_Panel.SuspendLayout()
        CType(Me.dgRepairs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsResourceRepair, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbRepair, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabNotes.SuspendLayout()
        CType(Me.bsResourceHireLoan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDetail.SuspendLayout()
        CType(Me.txtRefID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSerialNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblResourceStatusInt)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtRefID)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblRefID)
        Me.frmBase_Fill_Panel.Controls.Add(Me.tabDetail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblSerialNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtSerialNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblResourceStatus)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCurrentStatus)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(811, 411)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxRepairer.DisplayLayout.Appearance = Appearance33
        Me.cbxRepairer.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxRepairer.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxRepairer.DisplayLayout.GroupByBox.Appearance = Appearance1
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxRepairer.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance2
        Me.cbxRepairer.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance3.BackColor2 = System.Drawing.SystemColors.Control
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxRepairer.DisplayLayout.GroupByBox.PromptAppearance = Appearance3
        Me.cbxRepairer.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxRepairer.DisplayLayout.MaxRowScrollRegions = 1
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxRepairer.DisplayLayout.Override.ActiveCellAppearance = Appearance4
        Appearance5.BackColor = System.Drawing.SystemColors.Highlight
        Appearance5.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxRepairer.DisplayLayout.Override.ActiveRowAppearance = Appearance5
        Me.cbxRepairer.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxRepairer.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Me.cbxRepairer.DisplayLayout.Override.CardAreaAppearance = Appearance6
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxRepairer.DisplayLayout.Override.CellAppearance = Appearance9
        Me.cbxRepairer.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxRepairer.DisplayLayout.Override.CellPadding = 0
        Appearance16.BackColor = System.Drawing.SystemColors.Control
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxRepairer.DisplayLayout.Override.GroupByRowAppearance = Appearance16
        Appearance18.TextHAlignAsString = "Left"
        Me.cbxRepairer.DisplayLayout.Override.HeaderAppearance = Appearance18
        Me.cbxRepairer.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxRepairer.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.Color.Silver
        Me.cbxRepairer.DisplayLayout.Override.RowAppearance = Appearance19
        Me.cbxRepairer.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxRepairer.DisplayLayout.Override.TemplateAddRowAppearance = Appearance25
        Me.cbxRepairer.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxRepairer.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxRepairer.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxRepairer.Location = New System.Drawing.Point(499, 131)
        Me.cbxRepairer.Name = "cbxRepairer"
        Me.cbxRepairer.Size = New System.Drawing.Size(162, 22)
        Me.cbxRepairer.TabIndex = 2
        Me.cbxRepairer.Visible = False
        '
        'tabResourceDetail
        '
        Me.tabResourceDetail.AllowDrop = True
        Me.tabResourceDetail.Controls.Add(Me.txtAccessories)
        Me.tabResourceDetail.Controls.Add(Me.txtCondition)
        Me.tabResourceDetail.Controls.Add(Me.UltraLabel2)
        Me.tabResourceDetail.Controls.Add(Me.UltraLabel1)
        Me.tabResourceDetail.Controls.Add(Me.lblFunction)
        Me.tabResourceDetail.Controls.Add(Me.chkNoLongerHeld)
        Me.tabResourceDetail.Controls.Add(Me.dtpLastTested)
        Me.tabResourceDetail.Controls.Add(Me.lblResourceFunction)
        Me.tabResourceDetail.Controls.Add(Me.Label6)
        Me.tabResourceDetail.Controls.Add(Me.txtInsuranceRef)
        Me.tabResourceDetail.Controls.Add(Me.txtInsuranceValue)
        Me.tabResourceDetail.Controls.Add(Me.txtOriginalValue)
        Me.tabResourceDetail.Controls.Add(Me.txtCurrentValue)
        Me.tabResourceDetail.Controls.Add(Me.dtpPurchase)
        Me.tabResourceDetail.Controls.Add(Me.txtVariation)
        Me.tabResourceDetail.Controls.Add(Me.txtOwner)
        Me.tabResourceDetail.Controls.Add(Me.lblVariation)
        Me.tabResourceDetail.Controls.Add(Me.lblLastTested)
        Me.tabResourceDetail.Controls.Add(Me.lblInsuranceRef)
        Me.tabResourceDetail.Controls.Add(Me.lblInsuranceValue)
        Me.tabResourceDetail.Controls.Add(Me.txtSupplierInvoiceNo)
        Me.tabResourceDetail.Controls.Add(Me.lblSupplierInvoiceNo)
        Me.tabResourceDetail.Controls.Add(Me.lblCurrentValue)
        Me.tabResourceDetail.Controls.Add(Me.txtLocationSection)
        Me.tabResourceDetail.Controls.Add(Me.LocationSection)
        Me.tabResourceDetail.Controls.Add(Me.gbxReasonForDisposal)
        Me.tabResourceDetail.Controls.Add(Me.lblOriginalValue)
        Me.tabResourceDetail.Controls.Add(Me.lblPurchased)
        Me.tabResourceDetail.Controls.Add(Me.txtOrderNo)
        Me.tabResourceDetail.Controls.Add(Me.txtSupplier)
        Me.tabResourceDetail.Controls.Add(Me.txtMake)
        Me.tabResourceDetail.Controls.Add(Me.txtModel)
        Me.tabResourceDetail.Controls.Add(Me.cbxLocation)
        Me.tabResourceDetail.Controls.Add(Me.cbxResourceType)
        Me.tabResourceDetail.Controls.Add(Me.lblOrderNo)
        Me.tabResourceDetail.Controls.Add(Me.lblSupplier)
        Me.tabResourceDetail.Controls.Add(Me.lblLocation)
        Me.tabResourceDetail.Controls.Add(Me.lblMake)
        Me.tabResourceDetail.Controls.Add(Me.lblModel)
        Me.tabResourceDetail.Controls.Add(Me.lblResourceType)
        Me.tabResourceDetail.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabResourceDetail.Name = "tabResourceDetail"
        Me.tabResourceDetail.Size = New System.Drawing.Size(791, 324)
        UltraToolTipInfo88.ToolTipTextFormatted = "Enter the date on<br/>which the Resource<br/>was purchased.<br/>"
        UltraToolTipInfo88.ToolTipTitle = "Purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.tabResourceDetail, UltraToolTipInfo88)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtAccessories, Tortenix.CoreV4.EnableType.Security)
        Me.txtAccessories.Location = New System.Drawing.Point(108, 288)
        Me.txtAccessories.Name = "txtAccessories"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtAccessories, 2)
        Me.txtAccessories.Size = New System.Drawing.Size(169, 21)
        Me.txtAccessories.TabIndex = 99
        UltraToolTipInfo133.ToolTipTextFormatted = "Type the invoice number of<br/>the invoice on which the <br/>Resource was bought.<br/>"
        UltraToolTipInfo133.ToolTipTitle = "Supplier Invoice Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAccessories, UltraToolTipInfo133)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtCondition, Tortenix.CoreV4.EnableType.Security)
        Me.txtCondition.Location = New System.Drawing.Point(108, 261)
        Me.txtCondition.Name = "txtCondition"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtCondition, 2)
        Me.txtCondition.Size = New System.Drawing.Size(169, 21)
        Me.txtCondition.TabIndex = 98
        UltraToolTipInfo129.ToolTipTextFormatted = "Type the invoice number of<br/>the invoice on which the <br/>Resource was bought.<br/>"
        UltraToolTipInfo129.ToolTipTitle = "Supplier Invoice Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtCondition, UltraToolTipInfo129)
        Appearance11.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance11
        Me.UltraLabel2.Location = New System.Drawing.Point(2, 264)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 18)
        Me.UltraLabel2.TabIndex = 97
        Me.UltraLabel2.Text = "Condition"
        UltraToolTipInfo124.ToolTipTextFormatted = "For electronic Resources.<br/>Enter the date on which the<br/>Resource was last t" & _
            "ested.<br/>"
        UltraToolTipInfo124.ToolTipTitle = "Date Last Tested"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel2, UltraToolTipInfo124)
        Appearance12.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance12
        Me.UltraLabel1.Location = New System.Drawing.Point(2, 291)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 18)
        Me.UltraLabel1.TabIndex = 96
        Me.UltraLabel1.Text = "Accessories"
        UltraToolTipInfo90.ToolTipTextFormatted = "For electronic Resources.<br/>Enter the date on which the<br/>Resource was last t" & _
            "ested.<br/>"
        UltraToolTipInfo90.ToolTipTitle = "Date Last Tested"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo90)
        Appearance10.TextHAlignAsString = "Right"
        Me.lblFunction.Appearance = Appearance10
        Me.lblFunction.Location = New System.Drawing.Point(530, 97)
        Me.lblFunction.Name = "lblFunction"
        Me.lblFunction.Size = New System.Drawing.Size(49, 18)
        Me.lblFunction.TabIndex = 18
        Me.lblFunction.Text = "Function"
        Me.lblFunction.Visible = False
        Appearance21.TextHAlignAsString = "Right"
        Me.chkNoLongerHeld.Appearance = Appearance21
        Me.chkNoLongerHeld.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkNoLongerHeld.Location = New System.Drawing.Point(283, 127)
        Me.chkNoLongerHeld.Name = "chkNoLongerHeld"
        Me.chkNoLongerHeld.Size = New System.Drawing.Size(118, 20)
        Me.chkNoLongerHeld.TabIndex = 95
        Me.chkNoLongerHeld.Text = "No Longer Held"
        UltraToolTipInfo134.ToolTipTextFormatted = "If this Resource isn't<br/>in your posession any<br/>more, tick the box and<br/>se" & _
            "lect a reason.<br/>"
        UltraToolTipInfo134.ToolTipTitle = "No Longer Held"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkNoLongerHeld, UltraToolTipInfo134)
        Me.dtpLastTested.Location = New System.Drawing.Point(407, 99)
        Me.dtpLastTested.Name = "dtpLastTested"
        Me.dtpLastTested.Size = New System.Drawing.Size(100, 21)
        Me.dtpLastTested.TabIndex = 75
        UltraToolTipInfo28.ToolTipTextFormatted = "For electronic Resources.<br/>Enter the date on which the<br/>Resource was last t" & _
            "ested.<br/>"
        UltraToolTipInfo28.ToolTipTitle = "Date Last Tested"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpLastTested, UltraToolTipInfo28)
        Me.lblResourceFunction.Location = New System.Drawing.Point(585, 97)
        Me.lblResourceFunction.Name = "lblResourceFunction"
        Me.lblResourceFunction.Size = New System.Drawing.Size(100, 18)
        Me.lblResourceFunction.TabIndex = 17
        Me.lblResourceFunction.Visible = False
        Appearance22.TextHAlignAsString = "Right"
        Me.Label6.Appearance = Appearance22
        Me.Label6.Location = New System.Drawing.Point(510, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 18)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Owner"
        UltraToolTipInfo87.ToolTipTextFormatted = "Type the owner of the<br/>Resource.<br/>"
        UltraToolTipInfo87.ToolTipTitle = "Owner"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label6, UltraToolTipInfo87)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtInsuranceRef, Tortenix.CoreV4.EnableType.Security)
        Me.txtInsuranceRef.Location = New System.Drawing.Point(585, 70)
        Me.txtInsuranceRef.Name = "txtInsuranceRef"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtInsuranceRef, 2)
        Me.txtInsuranceRef.Size = New System.Drawing.Size(100, 21)
        Me.txtInsuranceRef.TabIndex = 90
        UltraToolTipInfo70.ToolTipTextFormatted = "Type the Resource's insurance<br/>reference number.<br/>"
        UltraToolTipInfo70.ToolTipTitle = "Insurance Reference Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtInsuranceRef, UltraToolTipInfo70)
        Me.txtInsuranceValue.Location = New System.Drawing.Point(407, 71)
        Me.txtInsuranceValue.Name = "txtInsuranceValue"
        Me.txtInsuranceValue.Size = New System.Drawing.Size(100, 21)
        Me.txtInsuranceValue.TabIndex = 70
        UltraToolTipInfo67.ToolTipTextFormatted = "Type the value to<br/>which the Resource<br/>is insured.<br/>"
        UltraToolTipInfo67.ToolTipTitle = "Insurance Value"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtInsuranceValue, UltraToolTipInfo67)
        Me.txtOriginalValue.Location = New System.Drawing.Point(407, 44)
        Me.txtOriginalValue.Name = "txtOriginalValue"
        Me.txtOriginalValue.Size = New System.Drawing.Size(100, 21)
        Me.txtOriginalValue.TabIndex = 65
        UltraToolTipInfo54.ToolTipTextFormatted = "Type the amount the<br/>Resource was worth<br/>when you first acquired<br/>it.<br/>"
        UltraToolTipInfo54.ToolTipTitle = "Original Value"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtOriginalValue, UltraToolTipInfo54)
        Me.txtCurrentValue.Location = New System.Drawing.Point(407, 17)
        Me.txtCurrentValue.Name = "txtCurrentValue"
        Me.txtCurrentValue.Size = New System.Drawing.Size(100, 21)
        Me.txtCurrentValue.TabIndex = 60
        UltraToolTipInfo40.ToolTipTextFormatted = "Type the amount that <br/>the Resource is <br/>currently worth."
        UltraToolTipInfo40.ToolTipTitle = "Current Value"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtCurrentValue, UltraToolTipInfo40)
        Me.dtpPurchase.DateTime = New Date(2011, 10, 17, 0, 0, 0, 0)
        Me.dtpPurchase.Location = New System.Drawing.Point(585, 16)
        Me.dtpPurchase.Name = "dtpPurchase"
        Me.dtpPurchase.Size = New System.Drawing.Size(100, 21)
        Me.dtpPurchase.TabIndex = 80
        UltraToolTipInfo26.ToolTipTextFormatted = "Enter the date on<br/>which the Resource<br/>was purchased.<br/>"
        UltraToolTipInfo26.ToolTipTitle = "Purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpPurchase, UltraToolTipInfo26)
        Me.dtpPurchase.Value = New Date(2011, 10, 17, 0, 0, 0, 0)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtVariation, Tortenix.CoreV4.EnableType.Security)
        Me.txtVariation.Location = New System.Drawing.Point(108, 44)
        Me.txtVariation.Name = "txtVariation"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtVariation, 2)
        Me.txtVariation.Size = New System.Drawing.Size(169, 21)
        Me.txtVariation.TabIndex = 20
        UltraToolTipInfo23.ToolTipTextFormatted = "If this Resource has&edsp;<br/>any variations, enter<br/>details of these here.<br/>"
        UltraToolTipInfo23.ToolTipTitle = "Variation"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtVariation, UltraToolTipInfo23)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtOwner, Tortenix.CoreV4.EnableType.Security)
        Me.txtOwner.Location = New System.Drawing.Point(585, 43)
        Me.txtOwner.Name = "txtOwner"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtOwner, 2)
        Me.txtOwner.Size = New System.Drawing.Size(100, 21)
        Me.txtOwner.TabIndex = 85
        UltraToolTipInfo150.ToolTipTextFormatted = "Type the owner of the<br/>Resource.<br/>"
        UltraToolTipInfo150.ToolTipTitle = "Owner"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtOwner, UltraToolTipInfo150)
        Appearance20.TextHAlignAsString = "Right"
        Me.lblVariation.Appearance = Appearance20
        Me.lblVariation.Location = New System.Drawing.Point(2, 47)
        Me.lblVariation.Name = "lblVariation"
        Me.lblVariation.Size = New System.Drawing.Size(100, 18)
        Me.lblVariation.TabIndex = 9
        Me.lblVariation.Text = "Variation"
        UltraToolTipInfo24.ToolTipTextFormatted = "If this Resource has&edsp;<br/>any variations, enter<br/>details of these here.<br/>"
        UltraToolTipInfo24.ToolTipTitle = "Variation"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblVariation, UltraToolTipInfo24)
        Appearance13.TextHAlignAsString = "Right"
        Me.lblLastTested.Appearance = Appearance13
        Me.lblLastTested.Location = New System.Drawing.Point(301, 102)
        Me.lblLastTested.Name = "lblLastTested"
        Me.lblLastTested.Size = New System.Drawing.Size(100, 18)
        Me.lblLastTested.TabIndex = 10
        Me.lblLastTested.Text = "Date Last Tested"
        UltraToolTipInfo152.ToolTipTextFormatted = "For electronic Resources.<br/>Enter the date on which the<br/>Resource was last t" & _
            "ested.<br/>"
        UltraToolTipInfo152.ToolTipTitle = "Date Last Tested"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLastTested, UltraToolTipInfo152)
        Appearance8.TextHAlignAsString = "Right"
        Me.lblInsuranceRef.Appearance = Appearance8
        Me.lblInsuranceRef.Location = New System.Drawing.Point(530, 73)
        Me.lblInsuranceRef.Name = "lblInsuranceRef"
        Me.lblInsuranceRef.Size = New System.Drawing.Size(49, 18)
        Me.lblInsuranceRef.TabIndex = 11
        Me.lblInsuranceRef.Text = "Ins.Ref"
        UltraToolTipInfo66.ToolTipTextFormatted = "Type the Resource's insurance<br/>reference number.<br/>"
        UltraToolTipInfo66.ToolTipTitle = "Insurance Reference Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblInsuranceRef, UltraToolTipInfo66)
        Appearance34.TextHAlignAsString = "Right"
        Me.lblInsuranceValue.Appearance = Appearance34
        Me.lblInsuranceValue.Location = New System.Drawing.Point(301, 74)
        Me.lblInsuranceValue.Name = "lblInsuranceValue"
        Me.lblInsuranceValue.Size = New System.Drawing.Size(100, 18)
        Me.lblInsuranceValue.TabIndex = 12
        Me.lblInsuranceValue.Text = "Insurance Value"
        UltraToolTipInfo69.ToolTipTextFormatted = "Type the value to<br/>which the Resource<br/>is insured.<br/>"
        UltraToolTipInfo69.ToolTipTitle = "Insurance Value"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblInsuranceValue, UltraToolTipInfo69)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtSupplierInvoiceNo, Tortenix.CoreV4.EnableType.Security)
        Me.txtSupplierInvoiceNo.Location = New System.Drawing.Point(108, 152)
        Me.txtSupplierInvoiceNo.Name = "txtSupplierInvoiceNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtSupplierInvoiceNo, 2)
        Me.txtSupplierInvoiceNo.Size = New System.Drawing.Size(169, 21)
        Me.txtSupplierInvoiceNo.TabIndex = 40
        UltraToolTipInfo131.ToolTipTextFormatted = "Type the invoice number of<br/>the invoice on which the <br/>Resource was bought.<br/>"
        UltraToolTipInfo131.ToolTipTitle = "Supplier Invoice Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSupplierInvoiceNo, UltraToolTipInfo131)
        Appearance28.TextHAlignAsString = "Right"
        Me.lblSupplierInvoiceNo.Appearance = Appearance28
        Me.lblSupplierInvoiceNo.Location = New System.Drawing.Point(2, 155)
        Me.lblSupplierInvoiceNo.Name = "lblSupplierInvoiceNo"
        Me.lblSupplierInvoiceNo.Size = New System.Drawing.Size(100, 18)
        Me.lblSupplierInvoiceNo.TabIndex = 15
        Me.lblSupplierInvoiceNo.Text = "Supplier Inv No"
        UltraToolTipInfo130.ToolTipTextFormatted = "Type the invoice number of<br/>the invoice on which the <br/>Resource was bought.<br/>"
        UltraToolTipInfo130.ToolTipTitle = "Supplier Invoice Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblSupplierInvoiceNo, UltraToolTipInfo130)
        Appearance14.TextHAlignAsString = "Right"
        Me.lblCurrentValue.Appearance = Appearance14
        Me.lblCurrentValue.Location = New System.Drawing.Point(301, 20)
        Me.lblCurrentValue.Name = "lblCurrentValue"
        Me.lblCurrentValue.Size = New System.Drawing.Size(100, 18)
        Me.lblCurrentValue.TabIndex = 16
        Me.lblCurrentValue.Text = "Current Value"
        UltraToolTipInfo37.ToolTipTextFormatted = "Type the amount that <br/>the Resource is <br/>currently worth."
        UltraToolTipInfo37.ToolTipTitle = "Current Value"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblCurrentValue, UltraToolTipInfo37)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtLocationSection, Tortenix.CoreV4.EnableType.Security)
        Me.txtLocationSection.Location = New System.Drawing.Point(108, 206)
        Me.txtLocationSection.Name = "txtLocationSection"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtLocationSection, 2)
        Me.txtLocationSection.Size = New System.Drawing.Size(169, 21)
        Me.txtLocationSection.TabIndex = 50
        UltraToolTipInfo41.ToolTipTextFormatted = "Enter more details of<br/>where the Resource<br/>is kept.&edsp;&edsp;e.g. 'shelf" & _
            " A'<br/>"
        UltraToolTipInfo41.ToolTipTitle = "Location Section"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLocationSection, UltraToolTipInfo41)
        Appearance26.TextHAlignAsString = "Right"
        Me.LocationSection.Appearance = Appearance26
        Me.LocationSection.Location = New System.Drawing.Point(8, 209)
        Me.LocationSection.Name = "LocationSection"
        Me.LocationSection.Size = New System.Drawing.Size(94, 18)
        Me.LocationSection.TabIndex = 18
        Me.LocationSection.Text = "Location Section"
        UltraToolTipInfo42.ToolTipTextFormatted = "Enter more details of<br/>where the Resource<br/>is kept.&edsp;&edsp;e.g. 'shelf" & _
            " A'<br/>"
        UltraToolTipInfo42.ToolTipTitle = "Location Section"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.LocationSection, UltraToolTipInfo42)
        Me.gbxReasonForDisposal.Controls.Add(Me.optDisposedOfReason)
        Me.gbxReasonForDisposal.Controls.Add(Me.dtpDisposalDate)
        Me.gbxReasonForDisposal.Controls.Add(Me.lblDisposalDate)
        Me.gbxReasonForDisposal.Location = New System.Drawing.Point(407, 129)
        Me.gbxReasonForDisposal.Name = "gbxReasonForDisposal"
        Me.gbxReasonForDisposal.Size = New System.Drawing.Size(249, 101)
        Me.gbxReasonForDisposal.TabIndex = 19
        Me.gbxReasonForDisposal.Text = "Reason For Disposal"
        Me.optDisposedOfReason.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optDisposedOfReason.CheckedIndex = 0
        ValueListItem25.DataValue = Global.Microsoft.VisualBasic.ChrW(87)
        ValueListItem25.DisplayText = "Written Off"
        ValueListItem28.DataValue = Global.Microsoft.VisualBasic.ChrW(76)
        ValueListItem28.DisplayText = "Lost"
        ValueListItem31.DataValue = Global.Microsoft.VisualBasic.ChrW(83)
        ValueListItem31.DisplayText = "Sold"
        ValueListItem34.DataValue = Global.Microsoft.VisualBasic.ChrW(84)
        ValueListItem34.DisplayText = "Stolen"
        ValueListItem36.DataValue = Global.Microsoft.VisualBasic.ChrW(69)
        ValueListItem36.DisplayText = "Exchanged"
        Me.optDisposedOfReason.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem25, ValueListItem28, ValueListItem31, ValueListItem34, ValueListItem36})
        Me.optDisposedOfReason.ItemSpacingHorizontal = 8
        Me.optDisposedOfReason.ItemSpacingVertical = 4
        Me.optDisposedOfReason.Location = New System.Drawing.Point(6, 17)
        Me.optDisposedOfReason.Name = "optDisposedOfReason"
        Me.optDisposedOfReason.Size = New System.Drawing.Size(237, 47)
        Me.optDisposedOfReason.TabIndex = 1
        Me.optDisposedOfReason.TabStop = False
        Me.optDisposedOfReason.Text = "Written Off"
        Me.dtpDisposalDate.DateTime = New Date(2011, 10, 17, 0, 0, 0, 0)
        Me.dtpDisposalDate.Location = New System.Drawing.Point(93, 66)
        Me.dtpDisposalDate.Name = "dtpDisposalDate"
        Me.dtpDisposalDate.Size = New System.Drawing.Size(144, 21)
        Me.dtpDisposalDate.TabIndex = 0
        Me.dtpDisposalDate.TabStop = False
        Me.dtpDisposalDate.Value = New Date(2011, 10, 17, 0, 0, 0, 0)
        Me.lblDisposalDate.Location = New System.Drawing.Point(6, 70)
        Me.lblDisposalDate.Name = "lblDisposalDate"
        Me.lblDisposalDate.Size = New System.Drawing.Size(81, 18)
        Me.lblDisposalDate.TabIndex = 0
        Me.lblDisposalDate.Text = "Disposal Date"
        Appearance15.TextHAlignAsString = "Right"
        Me.lblOriginalValue.Appearance = Appearance15
        Me.lblOriginalValue.Location = New System.Drawing.Point(301, 47)
        Me.lblOriginalValue.Name = "lblOriginalValue"
        Me.lblOriginalValue.Size = New System.Drawing.Size(100, 18)
        Me.lblOriginalValue.TabIndex = 20
        Me.lblOriginalValue.Text = "Original Value"
        UltraToolTipInfo53.ToolTipTextFormatted = "Type the amount the<br/>Resource was worth<br/>when you first acquired<br/>it.<br/>"
        UltraToolTipInfo53.ToolTipTitle = "Original Value"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblOriginalValue, UltraToolTipInfo53)
        Appearance7.TextHAlignAsString = "Right"
        Me.lblPurchased.Appearance = Appearance7
        Me.lblPurchased.Location = New System.Drawing.Point(513, 20)
        Me.lblPurchased.Name = "lblPurchased"
        Me.lblPurchased.Size = New System.Drawing.Size(66, 18)
        Me.lblPurchased.TabIndex = 21
        Me.lblPurchased.Text = "Purchased"
        UltraToolTipInfo25.ToolTipTextFormatted = "Enter the date on<br/>which the Resource<br/>was purchased.<br/>"
        UltraToolTipInfo25.ToolTipTitle = "Purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblPurchased, UltraToolTipInfo25)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtOrderNo, Tortenix.CoreV4.EnableType.Security)
        Me.txtOrderNo.Location = New System.Drawing.Point(108, 179)
        Me.txtOrderNo.Name = "txtOrderNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtOrderNo, 2)
        Me.txtOrderNo.Size = New System.Drawing.Size(169, 21)
        Me.txtOrderNo.TabIndex = 45
        UltraToolTipInfo98.ToolTipTextFormatted = "Type the order number that<br/>relates to this Resource's<br/>purchase.<br/>"
        UltraToolTipInfo98.ToolTipTitle = "Order Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtOrderNo, UltraToolTipInfo98)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtSupplier, Tortenix.CoreV4.EnableType.Security)
        Me.txtSupplier.Location = New System.Drawing.Point(108, 125)
        Me.txtSupplier.Name = "txtSupplier"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtSupplier, 2)
        Me.txtSupplier.Size = New System.Drawing.Size(169, 21)
        Me.txtSupplier.TabIndex = 35
        UltraToolTipInfo89.ToolTipTextFormatted = "Type the name of the<br/>Resource supplier.<br/>"
        UltraToolTipInfo89.ToolTipTitle = "Supplier"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSupplier, UltraToolTipInfo89)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtMake, Tortenix.CoreV4.EnableType.Security)
        Me.txtMake.Location = New System.Drawing.Point(108, 98)
        Me.txtMake.Name = "txtMake"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtMake, 2)
        Me.txtMake.Size = New System.Drawing.Size(169, 21)
        Me.txtMake.TabIndex = 30
        UltraToolTipInfo50.ToolTipTextFormatted = "Type the make of<br/>the Resource here.<br/>"
        UltraToolTipInfo50.ToolTipTitle = "Make"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMake, UltraToolTipInfo50)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtModel, Tortenix.CoreV4.EnableType.Security)
        Me.txtModel.Location = New System.Drawing.Point(108, 71)
        Me.txtModel.Name = "txtModel"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtModel, 2)
        Me.txtModel.Size = New System.Drawing.Size(169, 21)
        Me.txtModel.TabIndex = 25
        UltraToolTipInfo63.ToolTipTextFormatted = "Enter the Resource's<br/>model here.<br/>"
        UltraToolTipInfo63.ToolTipTitle = "Model"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtModel, UltraToolTipInfo63)
        Me.cbxLocation.Location = New System.Drawing.Point(108, 233)
        Me.cbxLocation.Name = "cbxLocation"
        Me.cbxLocation.Size = New System.Drawing.Size(169, 22)
        Me.cbxLocation.TabIndex = 55
        UltraToolTipInfo39.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo32.ToolTipTextFormatted")
        UltraToolTipInfo39.ToolTipTitle = "Location"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxLocation, UltraToolTipInfo39)
        Me.cbxResourceType.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxResourceType.Location = New System.Drawing.Point(108, 16)
        Me.cbxResourceType.Name = "cbxResourceType"
        Me.cbxResourceType.Size = New System.Drawing.Size(169, 22)
        Me.cbxResourceType.TabIndex = 15
        UltraToolTipInfo49.ToolTipTextFormatted = "Select a Resource type<br/>for this Resource.<br/>"
        UltraToolTipInfo49.ToolTipTitle = "Resource Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxResourceType, UltraToolTipInfo49)
        Appearance17.TextHAlignAsString = "Right"
        Me.lblOrderNo.Appearance = Appearance17
        Me.lblOrderNo.Location = New System.Drawing.Point(2, 181)
        Me.lblOrderNo.Name = "lblOrderNo"
        Me.lblOrderNo.Size = New System.Drawing.Size(100, 18)
        Me.lblOrderNo.TabIndex = 29
        Me.lblOrderNo.Text = "Order No"
        UltraToolTipInfo47.ToolTipTextFormatted = "Type the order number that<br/>relates to this Resource's<br/>purchase.<br/>"
        UltraToolTipInfo47.ToolTipTitle = "Order Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblOrderNo, UltraToolTipInfo47)
        Appearance32.TextHAlignAsString = "Right"
        Me.lblSupplier.Appearance = Appearance32
        Me.lblSupplier.Location = New System.Drawing.Point(2, 128)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(100, 18)
        Me.lblSupplier.TabIndex = 30
        Me.lblSupplier.Text = "Supplier"
        UltraToolTipInfo97.ToolTipTextFormatted = "Type the name of the<br/>Resource supplier.<br/>"
        UltraToolTipInfo97.ToolTipTitle = "Supplier"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblSupplier, UltraToolTipInfo97)
        Appearance29.TextHAlignAsString = "Right"
        Me.lblLocation.Appearance = Appearance29
        Me.lblLocation.Location = New System.Drawing.Point(8, 237)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(94, 18)
        Me.lblLocation.TabIndex = 31
        Me.lblLocation.Text = "Stock Location"
        UltraToolTipInfo38.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo36.ToolTipTextFormatted")
        UltraToolTipInfo38.ToolTipTitle = "Location"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLocation, UltraToolTipInfo38)
        Appearance30.TextHAlignAsString = "Right"
        Me.lblMake.Appearance = Appearance30
        Me.lblMake.Location = New System.Drawing.Point(2, 101)
        Me.lblMake.Name = "lblMake"
        Me.lblMake.Size = New System.Drawing.Size(100, 18)
        Me.lblMake.TabIndex = 32
        Me.lblMake.Text = "Make"
        UltraToolTipInfo51.ToolTipTextFormatted = "Type the make of<br/>the Resource here.<br/>"
        UltraToolTipInfo51.ToolTipTitle = "Make"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblMake, UltraToolTipInfo51)
        Appearance31.TextHAlignAsString = "Right"
        Me.lblModel.Appearance = Appearance31
        Me.lblModel.Location = New System.Drawing.Point(2, 74)
        Me.lblModel.Name = "lblModel"
        Me.lblModel.Size = New System.Drawing.Size(100, 18)
        Me.lblModel.TabIndex = 33
        Me.lblModel.Text = "Model"
        UltraToolTipInfo64.ToolTipTextFormatted = "Enter the Resource's<br/>model here.<br/>"
        UltraToolTipInfo64.ToolTipTitle = "Model"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblModel, UltraToolTipInfo64)
        Appearance27.TextHAlignAsString = "Right"
        Me.lblResourceType.Appearance = Appearance27
        Me.lblResourceType.Location = New System.Drawing.Point(2, 20)
        Me.lblResourceType.Name = "lblResourceType"
        Me.lblResourceType.Size = New System.Drawing.Size(100, 18)
        Me.lblResourceType.TabIndex = 34
        Me.lblResourceType.Text = "Resource Type"
        UltraToolTipInfo48.ToolTipTextFormatted = "Select a Resource type<br/>for this Resource.<br/>"
        UltraToolTipInfo48.ToolTipTitle = "Resource Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblResourceType, UltraToolTipInfo48)
        '
        'tabHireLoan
        '
        Me.tabHireLoan.Controls.Add(Me.tabHireLoan_Fill_Panel)
        Me.tabHireLoan.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabHireLoan.Name = "tabHireLoan"
        Me.tabHireLoan.Size = New System.Drawing.Size(791, 324)
        '
        'tabHireLoan_Fill_Panel
        '
        Me.tabHireLoan_Fill_Panel.Controls.Add(Me.TortenixResourceHireLoan1)
        Me.tabHireLoan_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.tabHireLoan_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabHireLoan_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.tabHireLoan_Fill_Panel.Name = "tabHireLoan_Fill_Panel"
        Me.tabHireLoan_Fill_Panel.Size = New System.Drawing.Size(791, 324)
        Me.InboxControlStyler1.SetStyleSettings(Me.tabHireLoan_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.tabHireLoan_Fill_Panel.TabIndex = 0
        '
        'TortenixResourceHireLoan1
        '
        Me.TortenixResourceHireLoan1.CurrentHiresOnly = False
        Me.TortenixResourceHireLoan1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixResourceHireLoan1.HasChanges = False
        Me.TortenixResourceHireLoan1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixResourceHireLoan1.Name = "TortenixResourceHireLoan1"
        Me.TortenixResourceHireLoan1.Size = New System.Drawing.Size(791, 324)
        Me.TortenixResourceHireLoan1.TabIndex = 0
        '
        'tabRepairDetails
        '
        Me.tabRepairDetails.Controls.Add(Me.tabRepairDetails_Fill_Panel)
        Me.tabRepairDetails.Controls.Add(Me._tabRepairDetails_Toolbars_Dock_Area_Left)
        Me.tabRepairDetails.Controls.Add(Me._tabRepairDetails_Toolbars_Dock_Area_Right)
        Me.tabRepairDetails.Controls.Add(Me._tabRepairDetails_Toolbars_Dock_Area_Bottom)
        Me.tabRepairDetails.Controls.Add(Me._tabRepairDetails_Toolbars_Dock_Area_Top)
        Me.tabRepairDetails.Location = New System.Drawing.Point(1, 23)
        Me.tabRepairDetails.Name = "tabRepairDetails"
        Me.tabRepairDetails.Size = New System.Drawing.Size(791, 324)
        '
        'tabRepairDetails_Fill_Panel
        '
        Me.tabRepairDetails_Fill_Panel.Controls.Add(Me.cbxRepairer)
        Me.tabRepairDetails_Fill_Panel.Controls.Add(Me.dgRepairs)
        Me.tabRepairDetails_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.tabRepairDetails_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabRepairDetails_Fill_Panel.Location = New System.Drawing.Point(0, 27)
        Me.tabRepairDetails_Fill_Panel.Name = "tabRepairDetails_Fill_Panel"
        Me.tabRepairDetails_Fill_Panel.Size = New System.Drawing.Size(791, 297)
        Me.InboxControlStyler1.SetStyleSettings(Me.tabRepairDetails_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.tabRepairDetails_Fill_Panel.TabIndex = 0
        '
        'dgRepairs
        '
        Me.dgRepairs.DataSource = Me.bsResourceRepair
        Me.dgRepairs.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn105.Header.VisiblePosition = 0
        UltraGridColumn105.Hidden = True
        UltraGridColumn106.Header.VisiblePosition = 2
        UltraGridColumn106.Hidden = True
        UltraGridColumn107.Header.VisiblePosition = 4
        UltraGridColumn107.Hidden = True
        UltraGridColumn108.Header.VisiblePosition = 3
        UltraGridColumn108.Hidden = True
        UltraGridColumn109.Header.VisiblePosition = 1
        UltraGridColumn109.Hidden = True
        UltraGridColumn110.Header.Caption = "Sent"
        UltraGridColumn110.Header.VisiblePosition = 6
        UltraGridColumn110.Width = 78
        UltraGridColumn111.Header.Caption = "Returned"
        UltraGridColumn111.Header.VisiblePosition = 7
        UltraGridColumn111.Width = 76
        UltraGridColumn112.Format = "c"
        UltraGridColumn112.Header.Caption = "Cost"
        UltraGridColumn112.Header.VisiblePosition = 8
        UltraGridColumn112.Width = 126
        UltraGridColumn113.Header.VisiblePosition = 9
        UltraGridColumn113.MaxLength = 500
        UltraGridColumn114.EditorComponent = Me.cbxRepairer
        UltraGridColumn114.Header.Caption = "Repairer"
        UltraGridColumn114.Header.VisiblePosition = 5
        UltraGridColumn114.Width = 142
        UltraGridColumn115.Header.VisiblePosition = 11
        UltraGridColumn115.Hidden = True
        UltraGridColumn116.Header.VisiblePosition = 10
        UltraGridColumn116.Hidden = True
        UltraGridColumn117.Header.VisiblePosition = 12
        UltraGridColumn117.Hidden = True
        Band0.Columns.AddRange(New Object() {UltraGridColumn105, UltraGridColumn106, UltraGridColumn107, UltraGridColumn108, UltraGridColumn109, UltraGridColumn110, UltraGridColumn111, UltraGridColumn112, UltraGridColumn113, UltraGridColumn114, UltraGridColumn115, UltraGridColumn116, UltraGridColumn117})
        Me.dgRepairs.DisplayLayout.BandsSerializer.Add(Band0)
        Me.dgRepairs.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgRepairs.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.dgRepairs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgRepairs.Location = New System.Drawing.Point(0, 0)
        Me.dgRepairs.Name = "dgRepairs"
        Me.dgRepairs.Size = New System.Drawing.Size(791, 297)
        Me.dgRepairs.TabIndex = 1
        Me.dgRepairs.TabStop = False
        '
        'bsResourceRepair
        '
        Me.bsResourceRepair.DataSource = GetType(Tortenix.DataObject.Models.tblResourceRepair)
        '
        '_tabRepairDetails_Toolbars_Dock_Area_Left
        '
        Me._tabRepairDetails_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabRepairDetails_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._tabRepairDetails_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._tabRepairDetails_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabRepairDetails_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 27)
        Me._tabRepairDetails_Toolbars_Dock_Area_Left.Name = "_tabRepairDetails_Toolbars_Dock_Area_Left"
        Me._tabRepairDetails_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 297)
        Me._tabRepairDetails_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbRepair
        '
        'tbRepair
        '
        Me.tbRepair.DesignerFlags = 1
        Me.tbRepair.DockWithinContainer = Me.tabRepairDetails
        Me.tbRepair.ShowFullMenusDelay = 500
        UltraToolbar3.DockedColumn = 0
        UltraToolbar3.DockedRow = 0
        ButtonTool39.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool40.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        UltraToolbar3.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool39, ButtonTool40})
        UltraToolbar3.Text = "tbRepair"
        Me.tbRepair.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar3})
        Appearance54.Image = Global.Tortenix.Dashboard.My.Resources.Resources.New32
        ButtonTool42.SharedPropsInternal.AppearancesLarge.Appearance = Appearance54
        Appearance55.Image = CType(resources.GetObject("Appearance35.Image"), Object)
        ButtonTool42.SharedPropsInternal.AppearancesSmall.Appearance = Appearance55
        ButtonTool42.SharedPropsInternal.Caption = "New Repair"
        Appearance56.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Delete32
        ButtonTool41.SharedPropsInternal.AppearancesLarge.Appearance = Appearance56
        Appearance57.Image = CType(resources.GetObject("Appearance37.Image"), Object)
        ButtonTool41.SharedPropsInternal.AppearancesSmall.Appearance = Appearance57
        ButtonTool41.SharedPropsInternal.Caption = "Remove Repair"
        PopupMenuTool2.SharedPropsInternal.Caption = "PopupMenuRepair"
        PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool38, ButtonTool37})
        Me.tbRepair.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool42, ButtonTool41, PopupMenuTool2})
        '
        '_tabRepairDetails_Toolbars_Dock_Area_Right
        '
        Me._tabRepairDetails_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabRepairDetails_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._tabRepairDetails_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._tabRepairDetails_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabRepairDetails_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(791, 27)
        Me._tabRepairDetails_Toolbars_Dock_Area_Right.Name = "_tabRepairDetails_Toolbars_Dock_Area_Right"
        Me._tabRepairDetails_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 297)
        Me._tabRepairDetails_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbRepair
        '
        '_tabRepairDetails_Toolbars_Dock_Area_Bottom
        '
        Me._tabRepairDetails_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabRepairDetails_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._tabRepairDetails_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._tabRepairDetails_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabRepairDetails_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 324)
        Me._tabRepairDetails_Toolbars_Dock_Area_Bottom.Name = "_tabRepairDetails_Toolbars_Dock_Area_Bottom"
        Me._tabRepairDetails_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(791, 0)
        Me._tabRepairDetails_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbRepair
        '
        '_tabRepairDetails_Toolbars_Dock_Area_Top
        '
        Me._tabRepairDetails_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabRepairDetails_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._tabRepairDetails_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._tabRepairDetails_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabRepairDetails_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._tabRepairDetails_Toolbars_Dock_Area_Top.Name = "_tabRepairDetails_Toolbars_Dock_Area_Top"
        Me._tabRepairDetails_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(791, 27)
        Me._tabRepairDetails_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbRepair
        '
        'tabNotes
        '
        Me.tabNotes.Controls.Add(Me.txtNotes)
        Me.tabNotes.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabNotes.Name = "tabNotes"
        Me.tabNotes.Size = New System.Drawing.Size(791, 324)
        '
        'txtNotes
        '
        Me.txtNotes.AutoFitPastedImages = False
        Me.txtNotes.DegradePastedImages = False
        Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotes.Location = New System.Drawing.Point(0, 0)
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.PlainText = ""
        Me.txtNotes.RTFText = "{\rtf1\ansi\ansicpg1252\deff0\deflang2057{\fonttbl{\f0\fnil\fcharset0 Microsoft San" & _
            "s Serif;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\f0\fs17\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txtNotes.Size = New System.Drawing.Size(791, 324)
        Me.txtNotes.SpellChecker = False
        Me.txtNotes.SpellCheckingMode = Infragistics.Win.UltraWinSpellChecker.SpellCheckingMode.Disabled
        Me.txtNotes.TabIndex = 100
        '
        'bsResourceHireLoan
        '
        Me.bsResourceHireLoan.DataSource = GetType(Tortenix.DataObject.dtoResourceHireLoan)
        '
        'lblResourceStatus
        '
        Appearance78.FontData.BoldAsString = "True"
        Me.lblResourceStatus.Appearance = Appearance78
        Me.lblResourceStatus.Location = New System.Drawing.Point(477, 10)
        Me.lblResourceStatus.Name = "lblResourceStatus"
        Me.lblResourceStatus.Size = New System.Drawing.Size(324, 18)
        Me.lblResourceStatus.TabIndex = 13
        Me.lblResourceStatus.Text = "Current Status"
        UltraToolTipInfo70_1.ToolTipTextFormatted = "The current status<br/>of this Resource<br/>(its whereabouts).<br/>"
        UltraToolTipInfo70_1.ToolTipTitle = "Current Status"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblResourceStatus, UltraToolTipInfo70_1)
        '
        'lblCurrentStatus
        '
        Appearance79.FontData.BoldAsString = "False"
        Appearance79.TextHAlignAsString = "Right"
        Me.lblCurrentStatus.Appearance = Appearance79
        Me.lblCurrentStatus.Location = New System.Drawing.Point(387, 10)
        Me.lblCurrentStatus.Name = "lblCurrentStatus"
        Me.lblCurrentStatus.Size = New System.Drawing.Size(84, 18)
        Me.lblCurrentStatus.TabIndex = 35
        Me.lblCurrentStatus.Text = "Current Status"
        UltraToolTipInfo70_2.ToolTipTextFormatted = "The current status<br/>of this Resource<br/>(its whereabouts).<br/>"
        UltraToolTipInfo70_2.ToolTipTitle = "Current Status"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblCurrentStatus, UltraToolTipInfo70_2)
        '
        'tabDetail
        '
        Me.tabDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabDetail.Controls.Add(Me.tabResourceDetail)
        Me.tabDetail.Controls.Add(Me.tabHireLoan)
        Me.tabDetail.Controls.Add(Me.tabRepairDetails)
        Me.tabDetail.Controls.Add(Me.tabNotes)
        Me.tabDetail.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabDetail.Location = New System.Drawing.Point(8, 35)
        Me.tabDetail.Name = "tabDetail"
        Me.tabDetail.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabDetail.Size = New System.Drawing.Size(795, 350)
        Me.tabDetail.TabIndex = 16
        UltraTab5.Key = "Detail"
        UltraTab5.TabPage = Me.tabResourceDetail
        UltraTab5.Text = "Detail"
        UltraTab6.Key = "HireLoan"
        UltraTab6.TabPage = Me.tabHireLoan
        UltraTab6.Text = "Hire / Loan"
        UltraTab7.Key = "RepairDetails"
        UltraTab7.TabPage = Me.tabRepairDetails
        UltraTab7.Text = "Repair Details"
        UltraTab8.Key = "Notes"
        UltraTab8.TabPage = Me.tabNotes
        UltraTab8.Text = "Notes"
        Me.tabDetail.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab5, UltraTab6, UltraTab7, UltraTab8})
        Me.tabDetail.TabStop = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(791, 324)
        '
        'mnuNewRepair
        '
        Me.mnuNewRepair.Index = -1
        Me.mnuNewRepair.Text = ""
        '
        'mnuRemoveRepair
        '
        Me.mnuRemoveRepair.Index = -1
        Me.mnuRemoveRepair.Text = ""
        '
        'txtRefID
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtRefID, Tortenix.CoreV4.EnableType.Security)
        Me.txtRefID.Location = New System.Drawing.Point(68, 8)
        Me.txtRefID.Name = "txtRefID"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtRefID, 2)
        Me.txtRefID.Size = New System.Drawing.Size(100, 21)
        Me.txtRefID.TabIndex = 5
        UltraToolTipInfo94.ToolTipTextFormatted = "Type your own reference<br/>number for this Resource.<br/>"
        UltraToolTipInfo94.ToolTipTitle = "Reference ID Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtRefID, UltraToolTipInfo94)
        '
        'lblRefID
        '
        Appearance23.TextHAlignAsString = "Right"
        Me.lblRefID.Appearance = Appearance23
        Me.lblRefID.Location = New System.Drawing.Point(14, 11)
        Me.lblRefID.Name = "lblRefID"
        Me.lblRefID.Size = New System.Drawing.Size(48, 18)
        Me.lblRefID.TabIndex = 14
        Me.lblRefID.Text = "Ref ID"
        UltraToolTipInfo93.ToolTipTextFormatted = "Type your own reference<br/>number for this Resource.<br/>"
        UltraToolTipInfo93.ToolTipTitle = "Reference ID Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblRefID, UltraToolTipInfo93)
        '
        'lblSerialNo
        '
        Appearance24.TextHAlignAsString = "Right"
        Me.lblSerialNo.Appearance = Appearance24
        Me.lblSerialNo.Location = New System.Drawing.Point(198, 11)
        Me.lblSerialNo.Name = "lblSerialNo"
        Me.lblSerialNo.Size = New System.Drawing.Size(56, 18)
        Me.lblSerialNo.TabIndex = 13
        Me.lblSerialNo.Text = "Serial No"
        UltraToolTipInfo77.ToolTipTextFormatted = "Type the serial number<br/>that is on the Resource.<br/>This field can be left bl" & _
            "ank<br/>if no serial number exists.<br/>"
        UltraToolTipInfo77.ToolTipTitle = "Serial Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblSerialNo, UltraToolTipInfo77)
        '
        'txtSerialNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtSerialNo, Tortenix.CoreV4.EnableType.Security)
        Me.txtSerialNo.Location = New System.Drawing.Point(260, 8)
        Me.txtSerialNo.Name = "txtSerialNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtSerialNo, 2)
        Me.txtSerialNo.Size = New System.Drawing.Size(100, 21)
        Me.txtSerialNo.TabIndex = 10
        UltraToolTipInfo78.ToolTipTextFormatted = "Type the serial number<br/>that is on the Resource.<br/>This field can be left bl" & _
            "ank<br/>if no serial number exists.<br/>"
        UltraToolTipInfo78.ToolTipTitle = "Serial Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSerialNo, UltraToolTipInfo78)
        '
        'lblResourceStatusInt
        '
        Me.lblResourceStatusInt.Location = New System.Drawing.Point(634, 12)
        Me.lblResourceStatusInt.Name = "lblResourceStatusInt"
        Me.lblResourceStatusInt.Size = New System.Drawing.Size(100, 23)
        Me.lblResourceStatusInt.TabIndex = 36
        Me.lblResourceStatusInt.Text = "ResourceStatus"
        Me.lblResourceStatusInt.Visible = False
        '
        'frmResource
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(811, 600)
        Me.Name = "frmResource"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Resources"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRepairer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabResourceDetail.ResumeLayout(False)
        Me.tabResourceDetail.PerformLayout()
        CType(Me.txtAccessories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCondition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoLongerHeld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpLastTested, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInsuranceRef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInsuranceValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOriginalValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCurrentValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPurchase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVariation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOwner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSupplierInvoiceNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLocationSection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxReasonForDisposal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxReasonForDisposal.ResumeLayout(False)
        Me.gbxReasonForDisposal.PerformLayout()
        CType(Me.optDisposedOfReason, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDisposalDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrderNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSupplier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMake, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtModel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHireLoan.ResumeLayout(False)
        Me.tabHireLoan_Fill_Panel.ResumeLayout(False)
        Me.tabRepairDetails.ResumeLayout(False)
        Me.tabRepairDetails_Fill_Panel.ResumeLayout(False)
        Me.tabRepairDetails_Fill_Panel.PerformLayout()
        CType(Me.dgRepairs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsResourceRepair, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbRepair, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabNotes.ResumeLayout(False)
        CType(Me.bsResourceHireLoan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDetail.ResumeLayout(False)
        CType(Me.txtRefID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSerialNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
