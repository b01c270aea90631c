Partial Class frmActivityRate
    Inherits frmRecordCardBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type a name for this Charge", Infragistics.Win.ToolTipImage.[Default], "Charge Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type a name for this Charge", Infragistics.Win.ToolTipImage.[Default], "Charge Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant charge type", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("What is this Charge for?", Infragistics.Win.ToolTipImage.[Default], "Charge For?", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select what you are charging for", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Duration per Pupil or Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Length of time this charge applies per pupil/group", Infragistics.Win.ToolTipImage.[Default], "Duration Per Pupil/Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Banding Type for this charge", Infragistics.Win.ToolTipImage.[Default], "Banding Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Band by Coach Route Stops to this lesson", Infragistics.Win.ToolTipImage.[Default], "Coach Route Stop No", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Band by length of provision (in minutes)", Infragistics.Win.ToolTipImage.[Default], "Provision duration", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Band by length of session (in minutes)", Infragistics.Win.ToolTipImage.[Default], "Session Duration", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Band by Provision/Term", Infragistics.Win.ToolTipImage.[Default], "Band by Provision/Term", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Band by session", Infragistics.Win.ToolTipImage.[Default], "Session Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Multi Discount", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Specify a percentage for this discount.", Infragistics.Win.ToolTipImage.[Default], "Percent", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Specify a value for this Discount.", Infragistics.Win.ToolTipImage.[Default], "Value", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Multi Discount", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Banding Option", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmActivityRate))
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("optBandingOpt.UltraToolTip"), Infragistics.Win.ToolTipImage.[Default], "Banding Options", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select how you require this charge to work", Infragistics.Win.ToolTipImage.[Default], "Billing Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Bill by...", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to Automatically Adjust Charge Based on Previous Delivery", Infragistics.Win.ToolTipImage.[Default], "Adjust Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the length of time this charge applies.", Infragistics.Win.ToolTipImage.[Default], "Charge Duration", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Length of time this charge applies per group", Infragistics.Win.ToolTipImage.[Default], "Duration Per Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Duration per Pupil or Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suppress any Payer Remissions", Infragistics.Win.ToolTipImage.[Default], "Suppress Payer Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Suppress any Enrolment Fee", Infragistics.Win.ToolTipImage.[Default], "Suppress Enrolment Fee", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblActivityRateCharge", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRateCharge")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DDRate")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EffectiveDate", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Funding")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band1Range")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band1Charge")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band2Range")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band2Charge")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band3Range")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band3Charge")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band4Range")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band4Charge")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band5Range")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band5Charge")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band6Range")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band6Charge")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band7Range")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band7Charge")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band8Range")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band8Charge")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band9Range")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Band9Charge")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblFunding")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Lesson Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem19 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem20 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Lesson Type", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ChargeAmounts")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewChargeAmount")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveChargeAmount")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewChargeAmount")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveChargeAmount")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuActivityRateCharge")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewChargeAmount")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveChargeAmount")
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Suppress All Discounts", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Multi Discount", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suppress any Multi Discounts", Infragistics.Win.ToolTipImage.[Default], "Suppress Multi Discount", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suppress any Sibling Discounts", Infragistics.Win.ToolTipImage.[Default], "Suppress Sibling Discount", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suppress any Activity Remissions", Infragistics.Win.ToolTipImage.[Default], "Suppress Activity Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Suppress All Discounts", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type a name for this Charge", Infragistics.Win.ToolTipImage.[Default], "Charge Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("These notes will be displayed as a description of the charge in Live Parent.", Infragistics.Win.ToolTipImage.[Default], "Charge Name", Infragistics.Win.DefaultableBoolean.[True])
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Assign a Ledgercode to this charge.", Infragistics.Win.ToolTipImage.[Default], "Ledger Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Assign a Ledgercode to this charge.", Infragistics.Win.ToolTipImage.[Default], "Ledger Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge Short Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type a short name for this charge&edsp;<br/>For use in reporting", Infragistics.Win.ToolTipImage.[Default], "Charge Short Name", Infragistics.Win.DefaultableBoolean.[Default])
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.mnuActivityRateCharges = New System.Windows.Forms.ContextMenu()
        Me.mnuActivityRateChargesDelete = New System.Windows.Forms.MenuItem()
        Me.txtActivityRateDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lbActivityRate = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxChargeType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optChargeType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbxChargeFor = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optChargeFor = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblChargeFor = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPupilDuration = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblPupilDuration = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxBandingType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rdoBTPCoachStopNo = New System.Windows.Forms.RadioButton()
        Me.rdoBTProvisionDuration = New System.Windows.Forms.RadioButton()
        Me.rdoBTSessionDuration = New System.Windows.Forms.RadioButton()
        Me.rdoBTNone = New System.Windows.Forms.RadioButton()
        Me.rdoBTProvisionNo = New System.Windows.Forms.RadioButton()
        Me.rdoBTSessionNo = New System.Windows.Forms.RadioButton()
        Me.gbxMultiDiscount = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtMultiDiscPercentage = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtMultiDiscValue = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.optMultiDiscount = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbxBandingOption = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optBandingOpt = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbxBillByMethod = New Infragistics.Win.Misc.UltraGroupBox()
        Me.OptBillByMethod = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.chkAutoAdjustcharge = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.gbxPupilDetail = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblPupilGroupDuration = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPupilGroupDuration = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.chkNoPayerRemission = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkNoEnrolmentFee = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.tabRates = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.tabCharges = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.TabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.dgActivityRateCharge = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.BSActivityRateCharge = New System.Windows.Forms.BindingSource(Me.components)
        Me.gbxLessonType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optLessonType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.tbActivityRateCharge = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.frmBase_Fill_Panel_Fill_Panel = New System.Windows.Forms.Panel()
        Me.gbxFreeGroupMembership = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkGroupFreeIfInCentreLesson = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkGroupFreeIfInSchoolLesson = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkNoMultiDiscount = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkNoSiblingDiscount = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkNoActivityRemission = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSuppressAllDiscounts = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtActivityRateNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkTuitionCredit = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblLedgerCode = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxLedgerCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblActivityRateShortDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.txtActivityRateShortDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtActivityRateDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxChargeType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxChargeType.SuspendLayout()
        CType(Me.optChargeType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxChargeFor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxChargeFor.SuspendLayout()
        CType(Me.optChargeFor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxBandingType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxBandingType.SuspendLayout()
        CType(Me.gbxMultiDiscount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxMultiDiscount.SuspendLayout()
        CType(Me.txtMultiDiscPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMultiDiscValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optMultiDiscount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxBandingOption, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxBandingOption.SuspendLayout()
        CType(Me.optBandingOpt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxBillByMethod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxBillByMethod.SuspendLayout()
        CType(Me.OptBillByMethod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoAdjustcharge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxPupilDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPupilDetail.SuspendLayout()
        CType(Me.txtPupilGroupDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoPayerRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoEnrolmentFee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabRates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRates.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        CType(Me.tabCharges, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCharges.SuspendLayout()
        Me.TabSharedControlsPage1.SuspendLayout()
        CType(Me.dgActivityRateCharge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BSActivityRateCharge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxLessonType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxLessonType.SuspendLayout()
        CType(Me.optLessonType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbActivityRateCharge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmBase_Fill_Panel_Fill_Panel.SuspendLayout()
        CType(Me.gbxFreeGroupMembership, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxFreeGroupMembership.SuspendLayout()
        CType(Me.chkGroupFreeIfInCentreLesson, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroupFreeIfInSchoolLesson, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.chkNoMultiDiscount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoSiblingDiscount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoActivityRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSuppressAllDiscounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtActivityRateNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTuitionCredit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtActivityRateShortDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.frmBase_Fill_Panel_Fill_Panel)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1022, 501)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.TabIndex = 0
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1004, 304)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1015, 126)
        '
        'mnuActivityRateCharges
        '
        Me.mnuActivityRateCharges.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuActivityRateChargesDelete})
        '
        'mnuActivityRateChargesDelete
        '
        Me.mnuActivityRateChargesDelete.Index = 0
        Me.mnuActivityRateChargesDelete.Text = ""
        '
        'txtActivityRateDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtActivityRateDsc, Tortenix.CoreV4.EnableType.DataSourceAllows)
        Me.txtActivityRateDsc.Location = New System.Drawing.Point(104, 14)
        Me.txtActivityRateDsc.MaxLength = 50
        Me.txtActivityRateDsc.Name = "txtActivityRateDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtActivityRateDsc, 2)
        Me.txtActivityRateDsc.Size = New System.Drawing.Size(227, 21)
        Me.txtActivityRateDsc.TabIndex = 5
        UltraToolTipInfo1.ToolTipText = "Type a name for this Charge"
        UltraToolTipInfo1.ToolTipTitle = "Charge Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtActivityRateDsc, UltraToolTipInfo1)
        '
        'lbActivityRate
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.lbActivityRate.Appearance = Appearance3
        Me.lbActivityRate.Location = New System.Drawing.Point(8, 18)
        Me.lbActivityRate.Name = "lbActivityRate"
        Me.lbActivityRate.Size = New System.Drawing.Size(90, 23)
        Me.lbActivityRate.TabIndex = 0
        Me.lbActivityRate.Text = "Charge Name:"
        UltraToolTipInfo4.ToolTipText = "Type a name for this Charge"
        UltraToolTipInfo4.ToolTipTitle = "Charge Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lbActivityRate, UltraToolTipInfo4)
        '
        'gbxChargeType
        '
        Me.gbxChargeType.Controls.Add(Me.optChargeType)
        Me.gbxChargeType.Location = New System.Drawing.Point(217, 41)
        Me.gbxChargeType.Name = "gbxChargeType"
        Me.gbxChargeType.Size = New System.Drawing.Size(114, 169)
        Me.gbxChargeType.TabIndex = 15
        Me.gbxChargeType.Text = "Charge Type"
        UltraToolTipInfo5.ToolTipTextFormatted = "Is this amount to be <br/>charged per hour, <br/>per session or per <br/>provisio" &
    "n?"
        UltraToolTipInfo5.ToolTipTitle = "Charge Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxChargeType, UltraToolTipInfo5)
        '
        'optChargeType
        '
        Me.optChargeType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optChargeType.CheckedIndex = 0
        ValueListItem1.DataValue = Global.Microsoft.VisualBasic.ChrW(72)
        ValueListItem1.DisplayText = "Hour"
        ValueListItem2.DataValue = Global.Microsoft.VisualBasic.ChrW(83)
        ValueListItem2.DisplayText = "Session/Week"
        ValueListItem3.DataValue = Global.Microsoft.VisualBasic.ChrW(80)
        ValueListItem3.DisplayText = "Provision/Term"
        Me.optChargeType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optChargeType.ItemSpacingVertical = 8
        Me.optChargeType.Location = New System.Drawing.Point(7, 20)
        Me.optChargeType.Name = "optChargeType"
        Me.optChargeType.Size = New System.Drawing.Size(101, 91)
        Me.optChargeType.TabIndex = 15
        Me.optChargeType.Text = "Hour"
        UltraToolTipInfo2.ToolTipText = "Select the relevant charge type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optChargeType, UltraToolTipInfo2)
        '
        'gbxChargeFor
        '
        Me.gbxChargeFor.Controls.Add(Me.optChargeFor)
        Me.gbxChargeFor.Controls.Add(Me.lblChargeFor)
        Me.gbxChargeFor.Location = New System.Drawing.Point(8, 41)
        Me.gbxChargeFor.Name = "gbxChargeFor"
        Me.gbxChargeFor.Size = New System.Drawing.Size(202, 169)
        Me.gbxChargeFor.TabIndex = 10
        Me.gbxChargeFor.Text = "Charge For"
        UltraToolTipInfo3.ToolTipText = "What is this Charge for?"
        UltraToolTipInfo3.ToolTipTitle = "Charge For?"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxChargeFor, UltraToolTipInfo3)
        '
        'optChargeFor
        '
        Me.optChargeFor.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optChargeFor.CheckedIndex = 0
        ValueListItem4.DataValue = Global.Microsoft.VisualBasic.ChrW(84)
        ValueListItem4.DisplayText = "Teacher(s) Attending (Schools)"
        ValueListItem5.DataValue = Global.Microsoft.VisualBasic.ChrW(80)
        ValueListItem5.DisplayText = "Each Pupil Attending"
        ValueListItem6.DataValue = Global.Microsoft.VisualBasic.ChrW(71)
        ValueListItem6.DisplayText = "Group Membership"
        ValueListItem7.DataValue = Global.Microsoft.VisualBasic.ChrW(72)
        ValueListItem7.DisplayText = "Resource Hire"
        ValueListItem8.DataValue = Global.Microsoft.VisualBasic.ChrW(83)
        ValueListItem8.DisplayText = "Subscription"
        ValueListItem9.DataValue = Global.Microsoft.VisualBasic.ChrW(67)
        ValueListItem9.DisplayText = "Coach Fee"
        Me.optChargeFor.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9})
        Me.optChargeFor.ItemSpacingVertical = 6
        Me.optChargeFor.Location = New System.Drawing.Point(9, 16)
        Me.optChargeFor.Name = "optChargeFor"
        Me.optChargeFor.Size = New System.Drawing.Size(179, 147)
        Me.optChargeFor.TabIndex = 10
        Me.optChargeFor.Text = "Teacher(s) Attending (Schools)"
        UltraToolTipInfo6.ToolTipText = "Select what you are charging for"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optChargeFor, UltraToolTipInfo6)
        '
        'lblChargeFor
        '
        Appearance47.TextHAlignAsString = "Left"
        Me.lblChargeFor.Appearance = Appearance47
        Me.lblChargeFor.Location = New System.Drawing.Point(6, 24)
        Me.lblChargeFor.Name = "lblChargeFor"
        Me.lblChargeFor.Size = New System.Drawing.Size(179, 40)
        Me.lblChargeFor.TabIndex = 22
        Me.lblChargeFor.Text = "The Charge Type"
        UltraToolTipInfo7.ToolTipTitle = "Charge Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblChargeFor, UltraToolTipInfo7)
        Me.lblChargeFor.Visible = False
        '
        'txtPupilDuration
        '
        Me.txtPupilDuration.Location = New System.Drawing.Point(147, 16)
        Me.txtPupilDuration.MaskInput = "nnn"
        Me.txtPupilDuration.Name = "txtPupilDuration"
        Me.txtPupilDuration.Size = New System.Drawing.Size(38, 21)
        Me.txtPupilDuration.TabIndex = 40
        UltraToolTipInfo10.ToolTipTextFormatted = "This is the duration in minutes an individual pupil<br/>&edsp;or group of pupils" &
    " has at this charge"
        UltraToolTipInfo10.ToolTipTitle = "Duration per Pupil or Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilDuration, UltraToolTipInfo10)
        '
        'lblPupilDuration
        '
        Appearance22.TextHAlignAsString = "Left"
        Me.lblPupilDuration.Appearance = Appearance22
        Me.lblPupilDuration.Location = New System.Drawing.Point(6, 20)
        Me.lblPupilDuration.Name = "lblPupilDuration"
        Me.lblPupilDuration.Size = New System.Drawing.Size(135, 17)
        Me.lblPupilDuration.TabIndex = 0
        Me.lblPupilDuration.Text = "Duration Per Pupil/Group:"
        UltraToolTipInfo34.ToolTipText = "Length of time this charge applies per pupil/group"
        UltraToolTipInfo34.ToolTipTitle = "Duration Per Pupil/Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblPupilDuration, UltraToolTipInfo34)
        '
        'gbxBandingType
        '
        Me.gbxBandingType.Controls.Add(Me.rdoBTPCoachStopNo)
        Me.gbxBandingType.Controls.Add(Me.rdoBTProvisionDuration)
        Me.gbxBandingType.Controls.Add(Me.rdoBTSessionDuration)
        Me.gbxBandingType.Controls.Add(Me.rdoBTNone)
        Me.gbxBandingType.Controls.Add(Me.rdoBTProvisionNo)
        Me.gbxBandingType.Controls.Add(Me.rdoBTSessionNo)
        Me.gbxBandingType.Location = New System.Drawing.Point(337, 41)
        Me.gbxBandingType.Name = "gbxBandingType"
        Me.gbxBandingType.Size = New System.Drawing.Size(149, 169)
        Me.gbxBandingType.TabIndex = 20
        Me.gbxBandingType.Text = "Banding Type"
        UltraToolTipInfo11.ToolTipText = "Select the relevant Banding Type for this charge"
        UltraToolTipInfo11.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo45.ToolTipTextFormatted")
        UltraToolTipInfo11.ToolTipTitle = "Banding Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxBandingType, UltraToolTipInfo11)
        '
        'rdoBTPCoachStopNo
        '
        Me.rdoBTPCoachStopNo.AutoSize = True
        Me.rdoBTPCoachStopNo.Location = New System.Drawing.Point(6, 136)
        Me.rdoBTPCoachStopNo.Name = "rdoBTPCoachStopNo"
        Me.rdoBTPCoachStopNo.Size = New System.Drawing.Size(98, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoBTPCoachStopNo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoBTPCoachStopNo.TabIndex = 30
        Me.rdoBTPCoachStopNo.Text = "Coach Stop No"
        UltraToolTipInfo12.ToolTipText = "Band by Coach Route Stops to this lesson"
        UltraToolTipInfo12.ToolTipTitle = "Coach Route Stop No"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoBTPCoachStopNo, UltraToolTipInfo12)
        Me.rdoBTPCoachStopNo.UseVisualStyleBackColor = True
        '
        'rdoBTProvisionDuration
        '
        Me.rdoBTProvisionDuration.AutoSize = True
        Me.rdoBTProvisionDuration.Location = New System.Drawing.Point(6, 113)
        Me.rdoBTProvisionDuration.Name = "rdoBTProvisionDuration"
        Me.rdoBTProvisionDuration.Size = New System.Drawing.Size(140, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoBTProvisionDuration, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoBTProvisionDuration.TabIndex = 29
        Me.rdoBTProvisionDuration.Text = "Provision/Term Duration"
        UltraToolTipInfo13.ToolTipText = "Band by length of provision (in minutes)"
        UltraToolTipInfo13.ToolTipTitle = "Provision duration"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoBTProvisionDuration, UltraToolTipInfo13)
        Me.rdoBTProvisionDuration.UseVisualStyleBackColor = True
        '
        'rdoBTSessionDuration
        '
        Me.rdoBTSessionDuration.AutoSize = True
        Me.rdoBTSessionDuration.Location = New System.Drawing.Point(6, 90)
        Me.rdoBTSessionDuration.Name = "rdoBTSessionDuration"
        Me.rdoBTSessionDuration.Size = New System.Drawing.Size(105, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoBTSessionDuration, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoBTSessionDuration.TabIndex = 20
        Me.rdoBTSessionDuration.Text = "Session Duration"
        UltraToolTipInfo14.ToolTipText = "Band by length of session (in minutes)"
        UltraToolTipInfo14.ToolTipTitle = "Session Duration"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoBTSessionDuration, UltraToolTipInfo14)
        Me.rdoBTSessionDuration.UseVisualStyleBackColor = True
        '
        'rdoBTNone
        '
        Me.rdoBTNone.AutoSize = True
        Me.rdoBTNone.Checked = True
        Me.rdoBTNone.Location = New System.Drawing.Point(6, 21)
        Me.rdoBTNone.Name = "rdoBTNone"
        Me.rdoBTNone.Size = New System.Drawing.Size(51, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoBTNone, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoBTNone.TabIndex = 20
        Me.rdoBTNone.TabStop = True
        Me.rdoBTNone.Text = "None"
        Me.rdoBTNone.UseVisualStyleBackColor = True
        '
        'rdoBTProvisionNo
        '
        Me.rdoBTProvisionNo.AutoSize = True
        Me.rdoBTProvisionNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdoBTProvisionNo.Location = New System.Drawing.Point(6, 44)
        Me.rdoBTProvisionNo.Name = "rdoBTProvisionNo"
        Me.rdoBTProvisionNo.Size = New System.Drawing.Size(114, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoBTProvisionNo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoBTProvisionNo.TabIndex = 27
        Me.rdoBTProvisionNo.Text = "Provision/Term No"
        UltraToolTipInfo15.ToolTipText = "Band by Provision/Term"
        UltraToolTipInfo15.ToolTipTextFormatted = "Apply a different band charge according<br/>to the Provision or Term number.<br/>"
        UltraToolTipInfo15.ToolTipTitle = "Band by Provision/Term"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoBTProvisionNo, UltraToolTipInfo15)
        Me.rdoBTProvisionNo.UseVisualStyleBackColor = True
        '
        'rdoBTSessionNo
        '
        Me.rdoBTSessionNo.AutoSize = True
        Me.rdoBTSessionNo.Location = New System.Drawing.Point(6, 67)
        Me.rdoBTSessionNo.Name = "rdoBTSessionNo"
        Me.rdoBTSessionNo.Size = New System.Drawing.Size(79, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoBTSessionNo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoBTSessionNo.TabIndex = 26
        Me.rdoBTSessionNo.Text = "Session No"
        UltraToolTipInfo16.ToolTipText = "Band by session"
        UltraToolTipInfo16.ToolTipTitle = "Session Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoBTSessionNo, UltraToolTipInfo16)
        Me.rdoBTSessionNo.UseVisualStyleBackColor = True
        '
        'gbxMultiDiscount
        '
        Me.gbxMultiDiscount.Controls.Add(Me.txtMultiDiscPercentage)
        Me.gbxMultiDiscount.Controls.Add(Me.txtMultiDiscValue)
        Me.gbxMultiDiscount.Controls.Add(Me.optMultiDiscount)
        Me.gbxMultiDiscount.Location = New System.Drawing.Point(603, 41)
        Me.gbxMultiDiscount.Name = "gbxMultiDiscount"
        Me.gbxMultiDiscount.Size = New System.Drawing.Size(146, 169)
        Me.gbxMultiDiscount.TabIndex = 30
        Me.gbxMultiDiscount.Text = "Multi Discount"
        UltraToolTipInfo18.ToolTipTextFormatted = "If this charge is applied more than once <br/>(i.e. a pupil is in two lessons wher" &
    "e this<br/> charge applies), it can be discounted for <br/>the second lesson, and " &
    "subsequent lessons."
        UltraToolTipInfo18.ToolTipTitle = "Multi Discount"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxMultiDiscount, UltraToolTipInfo18)
        '
        'txtMultiDiscPercentage
        '
        Me.txtMultiDiscPercentage.FormatString = ""
        Me.txtMultiDiscPercentage.Location = New System.Drawing.Point(74, 43)
        Me.txtMultiDiscPercentage.MaskInput = "nnn%"
        Me.txtMultiDiscPercentage.MaxValue = 100
        Me.txtMultiDiscPercentage.MinValue = 0
        Me.txtMultiDiscPercentage.Name = "txtMultiDiscPercentage"
        Me.txtMultiDiscPercentage.Size = New System.Drawing.Size(63, 21)
        Me.txtMultiDiscPercentage.TabIndex = 0
        Me.txtMultiDiscPercentage.TabStop = False
        UltraToolTipInfo19.ToolTipText = "Specify a percentage for this discount."
        UltraToolTipInfo19.ToolTipTitle = "Percent"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMultiDiscPercentage, UltraToolTipInfo19)
        '
        'txtMultiDiscValue
        '
        Me.txtMultiDiscValue.FormatString = ""
        Me.txtMultiDiscValue.Location = New System.Drawing.Point(74, 66)
        Me.txtMultiDiscValue.MaskInput = "{currency:4.2:c}"
        Me.txtMultiDiscValue.MaxValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.txtMultiDiscValue.MinValue = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.txtMultiDiscValue.Name = "txtMultiDiscValue"
        Me.txtMultiDiscValue.Size = New System.Drawing.Size(63, 21)
        Me.txtMultiDiscValue.TabIndex = 0
        Me.txtMultiDiscValue.TabStop = False
        UltraToolTipInfo20.ToolTipText = "Specify a value for this Discount."
        UltraToolTipInfo20.ToolTipTitle = "Value"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMultiDiscValue, UltraToolTipInfo20)
        '
        'optMultiDiscount
        '
        Me.optMultiDiscount.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optMultiDiscount.CheckedIndex = 0
        ValueListItem10.DataValue = Global.Microsoft.VisualBasic.ChrW(78)
        ValueListItem10.DisplayText = "None"
        ValueListItem11.DataValue = Global.Microsoft.VisualBasic.ChrW(80)
        ValueListItem11.DisplayText = "Percent"
        ValueListItem12.DataValue = Global.Microsoft.VisualBasic.ChrW(86)
        ValueListItem12.DisplayText = "Value"
        Me.optMultiDiscount.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem10, ValueListItem11, ValueListItem12})
        Me.optMultiDiscount.ItemSpacingVertical = 8
        Me.optMultiDiscount.Location = New System.Drawing.Point(6, 20)
        Me.optMultiDiscount.Name = "optMultiDiscount"
        Me.optMultiDiscount.Size = New System.Drawing.Size(63, 74)
        Me.optMultiDiscount.TabIndex = 30
        Me.optMultiDiscount.Text = "None"
        UltraToolTipInfo17.ToolTipText = "Select the relevant Multi Discount"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optMultiDiscount, UltraToolTipInfo17)
        '
        'gbxBandingOption
        '
        Me.gbxBandingOption.Controls.Add(Me.optBandingOpt)
        Me.gbxBandingOption.Location = New System.Drawing.Point(337, 216)
        Me.gbxBandingOption.Name = "gbxBandingOption"
        Me.gbxBandingOption.Size = New System.Drawing.Size(146, 67)
        Me.gbxBandingOption.TabIndex = 25
        Me.gbxBandingOption.Text = "Banding Option"
        UltraToolTipInfo8.ToolTipTextFormatted = "Is this charge standard or cumulative?"
        UltraToolTipInfo8.ToolTipTitle = "Banding Option"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxBandingOption, UltraToolTipInfo8)
        '
        'optBandingOpt
        '
        Me.optBandingOpt.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optBandingOpt.CheckedIndex = 0
        ValueListItem13.DataValue = "S"
        ValueListItem13.DisplayText = "Standard"
        ValueListItem14.DataValue = "P"
        ValueListItem14.DisplayText = "Cumulative"
        Me.optBandingOpt.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem13, ValueListItem14})
        Me.optBandingOpt.ItemSpacingVertical = 8
        Me.optBandingOpt.Location = New System.Drawing.Point(7, 20)
        Me.optBandingOpt.Name = "optBandingOpt"
        Me.optBandingOpt.Size = New System.Drawing.Size(87, 44)
        Me.optBandingOpt.TabIndex = 25
        Me.optBandingOpt.Text = "Standard"
        UltraToolTipInfo9.ToolTipText = resources.GetString("UltraToolTipInfo27.ToolTipText")
        UltraToolTipInfo9.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        UltraToolTipInfo9.ToolTipTitle = "Banding Options"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optBandingOpt, UltraToolTipInfo9)
        '
        'gbxBillByMethod
        '
        Me.gbxBillByMethod.Controls.Add(Me.OptBillByMethod)
        Me.gbxBillByMethod.Location = New System.Drawing.Point(217, 216)
        Me.gbxBillByMethod.Name = "gbxBillByMethod"
        Me.gbxBillByMethod.Size = New System.Drawing.Size(114, 64)
        Me.gbxBillByMethod.TabIndex = 50
        Me.gbxBillByMethod.Text = "Schedule/Diary"
        UltraToolTipInfo26.ToolTipText = "Select how you require this charge to work"
        UltraToolTipInfo26.ToolTipTextFormatted = "Choose whether to bill by delivery of lessons, <br/> or by your schedule"
        UltraToolTipInfo26.ToolTipTitle = "Billing Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxBillByMethod, UltraToolTipInfo26)
        '
        'OptBillByMethod
        '
        Me.OptBillByMethod.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.OptBillByMethod.CheckedIndex = 0
        ValueListItem15.DataValue = "S"
        ValueListItem15.DisplayText = "Bill by Schedule"
        ValueListItem16.DataValue = "D"
        ValueListItem16.DisplayText = "Bill By Delivery"
        Me.OptBillByMethod.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem15, ValueListItem16})
        Me.OptBillByMethod.ItemSpacingVertical = 8
        Me.OptBillByMethod.Location = New System.Drawing.Point(6, 19)
        Me.OptBillByMethod.Name = "OptBillByMethod"
        Me.OptBillByMethod.Size = New System.Drawing.Size(107, 45)
        Me.OptBillByMethod.TabIndex = 50
        Me.OptBillByMethod.Text = "Bill by Schedule"
        UltraToolTipInfo27.ToolTipTextFormatted = "Select whether to bill according<br/>to the schedule (in advance),<br/>or the diar" &
    "y (in retrospect).<br/>"
        UltraToolTipInfo27.ToolTipTitle = "Bill by..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.OptBillByMethod, UltraToolTipInfo27)
        '
        'chkAutoAdjustcharge
        '
        Me.chkAutoAdjustcharge.Location = New System.Drawing.Point(492, 228)
        Me.chkAutoAdjustcharge.Name = "chkAutoAdjustcharge"
        Me.chkAutoAdjustcharge.Size = New System.Drawing.Size(330, 20)
        Me.chkAutoAdjustcharge.TabIndex = 55
        Me.chkAutoAdjustcharge.Text = "Automatically Adjust Charge Based on Previous Delivery"
        UltraToolTipInfo42.ToolTipText = "Select to Automatically Adjust Charge Based on Previous Delivery"
        UltraToolTipInfo42.ToolTipTextFormatted = "When raising invoices, create<br/>billing adjustments to account <br/>for any cha" &
    "nges that were <br/>made to scheduled tuition in <br/>previous billing periods of t" &
    "he <br/>same billing year.<br/>"
        UltraToolTipInfo42.ToolTipTitle = "Adjust Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAutoAdjustcharge, UltraToolTipInfo42)
        '
        'gbxPupilDetail
        '
        Me.gbxPupilDetail.Controls.Add(Me.lblPupilGroupDuration)
        Me.gbxPupilDetail.Controls.Add(Me.txtPupilGroupDuration)
        Me.gbxPupilDetail.Controls.Add(Me.lblPupilDuration)
        Me.gbxPupilDetail.Controls.Add(Me.txtPupilDuration)
        Me.gbxPupilDetail.Location = New System.Drawing.Point(8, 216)
        Me.gbxPupilDetail.Name = "gbxPupilDetail"
        Me.gbxPupilDetail.Size = New System.Drawing.Size(202, 64)
        Me.gbxPupilDetail.TabIndex = 40
        Me.gbxPupilDetail.Text = "Default Pupil Detail"
        UltraToolTipInfo41.ToolTipText = "Enter the length of time this charge applies."
        UltraToolTipInfo41.ToolTipTitle = "Charge Duration"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxPupilDetail, UltraToolTipInfo41)
        '
        'lblPupilGroupDuration
        '
        Appearance45.TextHAlignAsString = "Left"
        Me.lblPupilGroupDuration.Appearance = Appearance45
        Me.lblPupilGroupDuration.Location = New System.Drawing.Point(6, 42)
        Me.lblPupilGroupDuration.Name = "lblPupilGroupDuration"
        Me.lblPupilGroupDuration.Size = New System.Drawing.Size(135, 17)
        Me.lblPupilGroupDuration.TabIndex = 0
        Me.lblPupilGroupDuration.Text = "Duration Per Group:"
        UltraToolTipInfo43.ToolTipText = "Length of time this charge applies per group"
        UltraToolTipInfo43.ToolTipTitle = "Duration Per Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblPupilGroupDuration, UltraToolTipInfo43)
        '
        'txtPupilGroupDuration
        '
        Me.txtPupilGroupDuration.Location = New System.Drawing.Point(147, 38)
        Me.txtPupilGroupDuration.MaskInput = "nnn"
        Me.txtPupilGroupDuration.Name = "txtPupilGroupDuration"
        Me.txtPupilGroupDuration.Size = New System.Drawing.Size(38, 21)
        Me.txtPupilGroupDuration.TabIndex = 45
        UltraToolTipInfo40.ToolTipTextFormatted = "This is the duration in minutes an individual pupil<br/>&edsp;or group of pupils" &
    " has at this charge"
        UltraToolTipInfo40.ToolTipTitle = "Duration per Pupil or Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilGroupDuration, UltraToolTipInfo40)
        '
        'chkNoPayerRemission
        '
        Me.chkNoPayerRemission.Location = New System.Drawing.Point(6, 69)
        Me.chkNoPayerRemission.Name = "chkNoPayerRemission"
        Me.chkNoPayerRemission.Size = New System.Drawing.Size(119, 20)
        Me.chkNoPayerRemission.TabIndex = 0
        Me.chkNoPayerRemission.TabStop = False
        Me.chkNoPayerRemission.Text = "Payer Remission"
        UltraToolTipInfo28.ToolTipText = "Suppress any Payer Remissions"
        UltraToolTipInfo28.ToolTipTextFormatted = "When using this Charge do the <br/>system will not apply any <br/>payer remission" &
    "s defined for the payer.<br/>"
        UltraToolTipInfo28.ToolTipTitle = "Suppress Payer Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkNoPayerRemission, UltraToolTipInfo28)
        Me.chkNoPayerRemission.Visible = False
        '
        'chkNoEnrolmentFee
        '
        Me.chkNoEnrolmentFee.Location = New System.Drawing.Point(6, 44)
        Me.chkNoEnrolmentFee.Name = "chkNoEnrolmentFee"
        Me.chkNoEnrolmentFee.Size = New System.Drawing.Size(119, 20)
        Me.chkNoEnrolmentFee.TabIndex = 0
        Me.chkNoEnrolmentFee.TabStop = False
        Me.chkNoEnrolmentFee.Text = "Enrolment Fee"
        UltraToolTipInfo29.ToolTipText = "Tick to Suppress any Enrolment Fee"
        UltraToolTipInfo29.ToolTipTextFormatted = "When using this Charge the<br/>system will not apply any <br/>enrolment fee defin" &
    "ed for the payer.<br/>"
        UltraToolTipInfo29.ToolTipTitle = "Suppress Enrolment Fee"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkNoEnrolmentFee, UltraToolTipInfo29)
        Me.chkNoEnrolmentFee.Visible = False
        '
        'tabRates
        '
        Me.tabRates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabRates.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabRates.Controls.Add(Me.UltraTabPageControl1)
        Me.tabRates.Controls.Add(Me.UltraTabPageControl2)
        Me.tabRates.Location = New System.Drawing.Point(8, 322)
        Me.tabRates.Name = "tabRates"
        Me.tabRates.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.tabCharges})
        Me.tabRates.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabRates.Size = New System.Drawing.Size(1008, 330)
        Me.tabRates.TabIndex = 0
        UltraTab1.Key = "NonDDRate"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Non DD Rate"
        UltraTab2.Key = "DDRate"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "DD Rate"
        Me.tabRates.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabRates.TabStop = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.tabCharges)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1004, 304)
        '
        'tabCharges
        '
        Me.tabCharges.Controls.Add(Me.TabSharedControlsPage1)
        Me.tabCharges.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabCharges.Location = New System.Drawing.Point(0, 0)
        Me.tabCharges.Name = "tabCharges"
        Me.tabCharges.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.dgActivityRateCharge})
        Me.tabCharges.SharedControlsPage = Me.TabSharedControlsPage1
        Me.tabCharges.Size = New System.Drawing.Size(1004, 304)
        Me.tabCharges.TabIndex = 0
        Me.tabCharges.TabStop = False
        '
        'TabSharedControlsPage1
        '
        Me.TabSharedControlsPage1.Controls.Add(Me.dgActivityRateCharge)
        Me.TabSharedControlsPage1.Location = New System.Drawing.Point(1, 20)
        Me.TabSharedControlsPage1.Name = "TabSharedControlsPage1"
        Me.TabSharedControlsPage1.Size = New System.Drawing.Size(1000, 281)
        '
        'dgActivityRateCharge
        '
        Me.dgActivityRateCharge.DataSource = Me.BSActivityRateCharge
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgActivityRateCharge.DisplayLayout.Appearance = Appearance11
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.Header.Caption = "Effective Date"
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.[Date]
        UltraGridColumn5.Header.VisiblePosition = 22
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.VisiblePosition = 4
        UltraGridColumn6.Nullable = Infragistics.Win.UltraWinGrid.Nullable.Disallow
        UltraGridColumn7.Format = "c"
        UltraGridColumn7.Header.VisiblePosition = 5
        UltraGridColumn7.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn8.Header.VisiblePosition = 6
        UltraGridColumn9.Format = "c"
        UltraGridColumn9.Header.VisiblePosition = 7
        UltraGridColumn9.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn10.Header.VisiblePosition = 8
        UltraGridColumn11.Format = "c"
        UltraGridColumn11.Header.VisiblePosition = 9
        UltraGridColumn11.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn12.Header.VisiblePosition = 10
        UltraGridColumn13.Format = "c"
        UltraGridColumn13.Header.VisiblePosition = 11
        UltraGridColumn13.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn14.Header.VisiblePosition = 12
        UltraGridColumn15.Format = "c"
        UltraGridColumn15.Header.VisiblePosition = 13
        UltraGridColumn15.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn16.Header.VisiblePosition = 14
        UltraGridColumn17.Format = "c"
        UltraGridColumn17.Header.VisiblePosition = 15
        UltraGridColumn17.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn18.Header.VisiblePosition = 16
        UltraGridColumn19.Format = "c"
        UltraGridColumn19.Header.VisiblePosition = 17
        UltraGridColumn19.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn20.Header.VisiblePosition = 18
        UltraGridColumn21.Format = "c"
        UltraGridColumn21.Header.VisiblePosition = 19
        UltraGridColumn21.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn22.Header.VisiblePosition = 20
        UltraGridColumn23.Format = "c"
        UltraGridColumn23.Header.VisiblePosition = 21
        UltraGridColumn23.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn24.Header.VisiblePosition = 24
        UltraGridColumn24.Hidden = True
        UltraGridColumn25.Header.VisiblePosition = 23
        UltraGridColumn25.Hidden = True
        UltraGridColumn26.Header.VisiblePosition = 25
        UltraGridColumn26.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26})
        Me.dgActivityRateCharge.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgActivityRateCharge.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgActivityRateCharge.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.dgActivityRateCharge.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgActivityRateCharge.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance16
        Me.dgActivityRateCharge.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance21.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance21.BackColor2 = System.Drawing.SystemColors.Control
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgActivityRateCharge.DisplayLayout.GroupByBox.PromptAppearance = Appearance21
        Me.dgActivityRateCharge.DisplayLayout.MaxColScrollRegions = 1
        Me.dgActivityRateCharge.DisplayLayout.MaxRowScrollRegions = 1
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgActivityRateCharge.DisplayLayout.Override.ActiveCellAppearance = Appearance15
        Appearance17.BackColor = System.Drawing.SystemColors.Highlight
        Appearance17.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgActivityRateCharge.DisplayLayout.Override.ActiveRowAppearance = Appearance17
        Me.dgActivityRateCharge.DisplayLayout.Override.AllowGroupBy = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgActivityRateCharge.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgActivityRateCharge.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Me.dgActivityRateCharge.DisplayLayout.Override.CardAreaAppearance = Appearance18
        Appearance19.BorderColor = System.Drawing.Color.Silver
        Appearance19.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgActivityRateCharge.DisplayLayout.Override.CellAppearance = Appearance19
        Me.dgActivityRateCharge.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgActivityRateCharge.DisplayLayout.Override.CellPadding = 0
        Appearance46.BackColor = System.Drawing.SystemColors.Control
        Appearance46.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance46.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance46.BorderColor = System.Drawing.SystemColors.Window
        Me.dgActivityRateCharge.DisplayLayout.Override.GroupByRowAppearance = Appearance46
        Appearance13.TextHAlignAsString = "Left"
        Me.dgActivityRateCharge.DisplayLayout.Override.HeaderAppearance = Appearance13
        Me.dgActivityRateCharge.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgActivityRateCharge.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance48.BackColor = System.Drawing.SystemColors.Window
        Appearance48.BorderColor = System.Drawing.Color.Silver
        Me.dgActivityRateCharge.DisplayLayout.Override.RowAppearance = Appearance48
        Me.dgActivityRateCharge.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance49.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgActivityRateCharge.DisplayLayout.Override.TemplateAddRowAppearance = Appearance49
        Me.dgActivityRateCharge.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgActivityRateCharge.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgActivityRateCharge.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgActivityRateCharge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgActivityRateCharge.Location = New System.Drawing.Point(0, 0)
        Me.dgActivityRateCharge.Name = "dgActivityRateCharge"
        Me.dgActivityRateCharge.Size = New System.Drawing.Size(1000, 281)
        Me.dgActivityRateCharge.TabIndex = 0
        Me.dgActivityRateCharge.Text = "UltraGrid1"
        '
        'BSActivityRateCharge
        '
        Me.BSActivityRateCharge.DataSource = GetType(Tortenix.DataObject.Models.tblActivityRateCharge)
        '
        'gbxLessonType
        '
        Me.gbxLessonType.Controls.Add(Me.optLessonType)
        Me.gbxLessonType.Location = New System.Drawing.Point(492, 41)
        Me.gbxLessonType.Name = "gbxLessonType"
        Me.gbxLessonType.Size = New System.Drawing.Size(105, 169)
        Me.gbxLessonType.TabIndex = 35
        Me.gbxLessonType.Text = "Lesson Type"
        UltraToolTipInfo44.ToolTipTextFormatted = "What type of lesson is this charge used?"
        UltraToolTipInfo44.ToolTipTitle = "Lesson Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxLessonType, UltraToolTipInfo44)
        '
        'optLessonType
        '
        Me.optLessonType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optLessonType.CheckedIndex = 0
        ValueListItem17.DataValue = Global.Microsoft.VisualBasic.ChrW(73)
        ValueListItem17.DisplayText = "Individual"
        ValueListItem18.DataValue = Global.Microsoft.VisualBasic.ChrW(71)
        ValueListItem18.DisplayText = "Group"
        ValueListItem19.DataValue = Global.Microsoft.VisualBasic.ChrW(83)
        ValueListItem19.DisplayText = "Shared"
        ValueListItem20.DataValue = "O"
        ValueListItem20.DisplayText = "Other"
        Me.optLessonType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem17, ValueListItem18, ValueListItem19, ValueListItem20})
        Me.optLessonType.ItemSpacingVertical = 8
        Me.optLessonType.Location = New System.Drawing.Point(16, 24)
        Me.optLessonType.Name = "optLessonType"
        Me.optLessonType.Size = New System.Drawing.Size(87, 106)
        Me.optLessonType.TabIndex = 35
        Me.optLessonType.Text = "Individual"
        UltraToolTipInfo45.ToolTipText = "Select the relevant Lesson Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optLessonType, UltraToolTipInfo45)
        '
        'tbActivityRateCharge
        '
        Me.tbActivityRateCharge.DesignerFlags = 1
        Me.tbActivityRateCharge.DockWithinContainer = Me.frmBase_Fill_Panel
        Me.tbActivityRateCharge.Office2007UICompatibility = False
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "Charge Amounts"
        ButtonTool10.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool11.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool10, ButtonTool11})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbActivityRateCharge.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbActivityRateCharge.ShowFullMenusDelay = 500
        Appearance8.Image = resources.GetObject("Appearance32.Image")
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance8
        Appearance37.Image = resources.GetObject("Appearance33.Image")
        ButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance37
        ButtonTool2.SharedPropsInternal.Caption = "New Charge Amount"
        Appearance9.Image = resources.GetObject("Appearance34.Image")
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance9
        Appearance38.Image = resources.GetObject("Appearance35.Image")
        ButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance38
        ButtonTool3.SharedPropsInternal.Caption = "Remove Charge Amount"
        PopupMenuTool1.SharedPropsInternal.Caption = "Charges"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool5})
        Me.tbActivityRateCharge.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2, ButtonTool3, PopupMenuTool1})
        '
        'frmBase_Fill_Panel_Fill_Panel
        '
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.gbxFreeGroupMembership)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.UltraGroupBox1)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.txtActivityRateNotes)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.chkTuitionCredit)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.lblLedgerCode)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.cbxLedgerCode)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.lblActivityRateShortDsc)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.txtActivityRateShortDsc)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.gbxLessonType)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.tabRates)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.gbxPupilDetail)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.chkAutoAdjustcharge)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.gbxBillByMethod)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.gbxBandingOption)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.lbActivityRate)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.gbxMultiDiscount)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.txtActivityRateDsc)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.gbxChargeFor)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.gbxChargeType)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.gbxBandingType)
        Me.frmBase_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.frmBase_Fill_Panel_Fill_Panel.Name = "frmBase_Fill_Panel_Fill_Panel"
        Me.frmBase_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(1022, 501)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel_Fill_Panel.TabIndex = 0
        '
        'gbxFreeGroupMembership
        '
        Me.gbxFreeGroupMembership.Controls.Add(Me.chkGroupFreeIfInCentreLesson)
        Me.gbxFreeGroupMembership.Controls.Add(Me.chkGroupFreeIfInSchoolLesson)
        Me.gbxFreeGroupMembership.Location = New System.Drawing.Point(655, 216)
        Me.gbxFreeGroupMembership.Name = "gbxFreeGroupMembership"
        Me.gbxFreeGroupMembership.Size = New System.Drawing.Size(200, 67)
        Me.gbxFreeGroupMembership.TabIndex = 66
        Me.gbxFreeGroupMembership.Text = "Free Membership"
        UltraToolTipInfo23.ToolTipTextFormatted = "Choose whether to bill by delivery of lessons, <br/> or by your schedule"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxFreeGroupMembership, UltraToolTipInfo23)
        Me.gbxFreeGroupMembership.Visible = False
        '
        'chkGroupFreeIfInCentreLesson
        '
        Me.chkGroupFreeIfInCentreLesson.Location = New System.Drawing.Point(6, 18)
        Me.chkGroupFreeIfInCentreLesson.Name = "chkGroupFreeIfInCentreLesson"
        Me.chkGroupFreeIfInCentreLesson.Size = New System.Drawing.Size(175, 20)
        Me.chkGroupFreeIfInCentreLesson.TabIndex = 64
        Me.chkGroupFreeIfInCentreLesson.Text = "If Pupil takes a Centre Lesson"
        UltraToolTipInfo24.ToolTipText = "Tick to Suppress All Discounts"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkGroupFreeIfInCentreLesson, UltraToolTipInfo24)
        '
        'chkGroupFreeIfInSchoolLesson
        '
        Me.chkGroupFreeIfInSchoolLesson.Location = New System.Drawing.Point(6, 41)
        Me.chkGroupFreeIfInSchoolLesson.Name = "chkGroupFreeIfInSchoolLesson"
        Me.chkGroupFreeIfInSchoolLesson.Size = New System.Drawing.Size(175, 20)
        Me.chkGroupFreeIfInSchoolLesson.TabIndex = 63
        Me.chkGroupFreeIfInSchoolLesson.TabStop = False
        Me.chkGroupFreeIfInSchoolLesson.Text = "If Pupil takes a School Lesson"
        UltraToolTipInfo25.ToolTipTextFormatted = "When using this Charge do the <br/>system will not apply any <br/>enrolment fee d" &
    "efined for the&edsp;&edsp;payer.<br/>"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkGroupFreeIfInSchoolLesson, UltraToolTipInfo25)
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.chkNoMultiDiscount)
        Me.UltraGroupBox1.Controls.Add(Me.chkNoSiblingDiscount)
        Me.UltraGroupBox1.Controls.Add(Me.chkNoActivityRemission)
        Me.UltraGroupBox1.Controls.Add(Me.chkSuppressAllDiscounts)
        Me.UltraGroupBox1.Controls.Add(Me.chkNoPayerRemission)
        Me.UltraGroupBox1.Controls.Add(Me.chkNoEnrolmentFee)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(755, 41)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(134, 169)
        Me.UltraGroupBox1.TabIndex = 65
        Me.UltraGroupBox1.Text = "Suppress Discounts"
        UltraToolTipInfo30.ToolTipTextFormatted = "If this charge is applied more than once <br/>(i.e. a pupil is in two lessons wher" &
    "e this<br/> charge applies), it can be discounted for <br/>the second lesson, and " &
    "subsequent lessons."
        UltraToolTipInfo30.ToolTipTitle = "Multi Discount"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraGroupBox1, UltraToolTipInfo30)
        '
        'chkNoMultiDiscount
        '
        Me.chkNoMultiDiscount.Location = New System.Drawing.Point(6, 141)
        Me.chkNoMultiDiscount.Name = "chkNoMultiDiscount"
        Me.chkNoMultiDiscount.Size = New System.Drawing.Size(119, 20)
        Me.chkNoMultiDiscount.TabIndex = 65
        Me.chkNoMultiDiscount.TabStop = False
        Me.chkNoMultiDiscount.Text = "Multi Discount"
        UltraToolTipInfo31.ToolTipText = "Suppress any Multi Discounts"
        UltraToolTipInfo31.ToolTipTextFormatted = "When using this Charge do the <br/>system will not apply any <br/>multi discount" &
    " defined for the pupil.<br/>"
        UltraToolTipInfo31.ToolTipTitle = "Suppress Multi Discount"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkNoMultiDiscount, UltraToolTipInfo31)
        '
        'chkNoSiblingDiscount
        '
        Me.chkNoSiblingDiscount.Location = New System.Drawing.Point(6, 117)
        Me.chkNoSiblingDiscount.Name = "chkNoSiblingDiscount"
        Me.chkNoSiblingDiscount.Size = New System.Drawing.Size(119, 20)
        Me.chkNoSiblingDiscount.TabIndex = 64
        Me.chkNoSiblingDiscount.TabStop = False
        Me.chkNoSiblingDiscount.Text = "Sibling Discount"
        UltraToolTipInfo32.ToolTipText = "Suppress any Sibling Discounts"
        UltraToolTipInfo32.ToolTipTextFormatted = "When using this Charge do the <br/>system will not apply any <br/>sibling discount" &
    " defined for the payer.<br/>"
        UltraToolTipInfo32.ToolTipTitle = "Suppress Sibling Discount"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkNoSiblingDiscount, UltraToolTipInfo32)
        '
        'chkNoActivityRemission
        '
        Me.chkNoActivityRemission.Location = New System.Drawing.Point(6, 93)
        Me.chkNoActivityRemission.Name = "chkNoActivityRemission"
        Me.chkNoActivityRemission.Size = New System.Drawing.Size(119, 20)
        Me.chkNoActivityRemission.TabIndex = 63
        Me.chkNoActivityRemission.TabStop = False
        Me.chkNoActivityRemission.Text = "Activity Remission"
        UltraToolTipInfo33.ToolTipText = "Suppress any Activity Remissions"
        UltraToolTipInfo33.ToolTipTextFormatted = "When using this Charge do the <br/>system will not apply any <br/>activity remissi" &
    "ons defined for the membership or tuition."
        UltraToolTipInfo33.ToolTipTitle = "Suppress Activity Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkNoActivityRemission, UltraToolTipInfo33)
        '
        'chkSuppressAllDiscounts
        '
        Me.chkSuppressAllDiscounts.Location = New System.Drawing.Point(6, 21)
        Me.chkSuppressAllDiscounts.Name = "chkSuppressAllDiscounts"
        Me.chkSuppressAllDiscounts.Size = New System.Drawing.Size(119, 20)
        Me.chkSuppressAllDiscounts.TabIndex = 62
        Me.chkSuppressAllDiscounts.Text = "All Discounts"
        UltraToolTipInfo35.ToolTipText = "Tick to Suppress All Discounts"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSuppressAllDiscounts, UltraToolTipInfo35)
        '
        'UltraLabel1
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance10
        Me.UltraLabel1.Location = New System.Drawing.Point(10, 293)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(52, 23)
        Me.UltraLabel1.TabIndex = 63
        Me.UltraLabel1.Text = "Notes:"
        UltraToolTipInfo36.ToolTipText = "Type a name for this Charge"
        UltraToolTipInfo36.ToolTipTitle = "Charge Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo36)
        '
        'txtActivityRateNotes
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtActivityRateNotes, Tortenix.CoreV4.EnableType.DataSourceAllows)
        Me.txtActivityRateNotes.Location = New System.Drawing.Point(68, 289)
        Me.txtActivityRateNotes.MaxLength = 512
        Me.txtActivityRateNotes.Name = "txtActivityRateNotes"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtActivityRateNotes, 2)
        Me.txtActivityRateNotes.Size = New System.Drawing.Size(772, 21)
        Me.txtActivityRateNotes.TabIndex = 64
        UltraToolTipInfo37.Enabled = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolTipInfo37.ToolTipText = "These notes will be displayed as a description of the charge in Live Parent."
        UltraToolTipInfo37.ToolTipTitle = "Charge Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtActivityRateNotes, UltraToolTipInfo37)
        '
        'chkTuitionCredit
        '
        Me.chkTuitionCredit.Location = New System.Drawing.Point(492, 251)
        Me.chkTuitionCredit.Name = "chkTuitionCredit"
        Me.chkTuitionCredit.Size = New System.Drawing.Size(160, 20)
        Me.chkTuitionCredit.TabIndex = 61
        Me.chkTuitionCredit.Text = "Apply to Tuition Credits"
        '
        'lblLedgerCode
        '
        Appearance39.TextHAlignAsString = "Right"
        Me.lblLedgerCode.Appearance = Appearance39
        Me.lblLedgerCode.Location = New System.Drawing.Point(630, 18)
        Me.lblLedgerCode.Name = "lblLedgerCode"
        Me.lblLedgerCode.Size = New System.Drawing.Size(76, 23)
        Me.lblLedgerCode.TabIndex = 59
        Me.lblLedgerCode.Text = "Ledger Code:"
        UltraToolTipInfo21.ToolTipText = "Assign a Ledgercode to this charge."
        UltraToolTipInfo21.ToolTipTitle = "Ledger Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLedgerCode, UltraToolTipInfo21)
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
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.cbxLedgerCode.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxLedgerCode.DisplayLayout.MaxRowScrollRegions = 1
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveCellAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.CardAreaAppearance = Appearance50
        Appearance51.BorderColor = System.Drawing.Color.Silver
        Appearance51.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxLedgerCode.DisplayLayout.Override.CellAppearance = Appearance51
        Me.cbxLedgerCode.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxLedgerCode.DisplayLayout.Override.CellPadding = 0
        Appearance52.BackColor = System.Drawing.SystemColors.Control
        Appearance52.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance52.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance52.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance52.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.GroupByRowAppearance = Appearance52
        Appearance53.TextHAlignAsString = "Left"
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderAppearance = Appearance53
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance54.BackColor = System.Drawing.SystemColors.Window
        Appearance54.BorderColor = System.Drawing.Color.Silver
        Me.cbxLedgerCode.DisplayLayout.Override.RowAppearance = Appearance54
        Me.cbxLedgerCode.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance55.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxLedgerCode.DisplayLayout.Override.TemplateAddRowAppearance = Appearance55
        Me.cbxLedgerCode.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxLedgerCode.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxLedgerCode.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxLedgerCode.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxLedgerCode.Location = New System.Drawing.Point(712, 13)
        Me.cbxLedgerCode.Name = "cbxLedgerCode"
        Me.cbxLedgerCode.Size = New System.Drawing.Size(161, 22)
        Me.cbxLedgerCode.TabIndex = 7
        UltraToolTipInfo22.ToolTipText = "Assign a Ledgercode to this charge."
        UltraToolTipInfo22.ToolTipTitle = "Ledger Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxLedgerCode, UltraToolTipInfo22)
        '
        'lblActivityRateShortDsc
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.lblActivityRateShortDsc.Appearance = Appearance12
        Me.lblActivityRateShortDsc.Location = New System.Drawing.Point(377, 18)
        Me.lblActivityRateShortDsc.Name = "lblActivityRateShortDsc"
        Me.lblActivityRateShortDsc.Size = New System.Drawing.Size(109, 23)
        Me.lblActivityRateShortDsc.TabIndex = 56
        Me.lblActivityRateShortDsc.Text = "Charge Short Name:"
        UltraToolTipInfo38.ToolTipTextFormatted = "Type a short name for this charge&edsp;<br/>For use in reporting"
        UltraToolTipInfo38.ToolTipTitle = "Charge Short Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblActivityRateShortDsc, UltraToolTipInfo38)
        '
        'txtActivityRateShortDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtActivityRateShortDsc, Tortenix.CoreV4.EnableType.DataSourceAllows)
        Me.txtActivityRateShortDsc.Location = New System.Drawing.Point(492, 14)
        Me.txtActivityRateShortDsc.MaxLength = 10
        Me.txtActivityRateShortDsc.Name = "txtActivityRateShortDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtActivityRateShortDsc, 2)
        Me.txtActivityRateShortDsc.Size = New System.Drawing.Size(130, 21)
        Me.txtActivityRateShortDsc.TabIndex = 6
        UltraToolTipInfo39.ToolTipText = "Type a short name for this charge&edsp;<br/>For use in reporting"
        UltraToolTipInfo39.ToolTipTitle = "Charge Short Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtActivityRateShortDsc, UltraToolTipInfo39)
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 501)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbActivityRateCharge
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1022, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 501)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbActivityRateCharge
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1022, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbActivityRateCharge
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 501)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1022, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbActivityRateCharge
        '
        'frmActivityRate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1022, 690)
        Me.MinimumSize = New System.Drawing.Size(100, 100)
        Me.Name = "frmActivityRate"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Charge"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtActivityRateDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxChargeType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxChargeType.ResumeLayout(False)
        CType(Me.optChargeType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxChargeFor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxChargeFor.ResumeLayout(False)
        CType(Me.optChargeFor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxBandingType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxBandingType.ResumeLayout(False)
        Me.gbxBandingType.PerformLayout()
        CType(Me.gbxMultiDiscount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxMultiDiscount.ResumeLayout(False)
        Me.gbxMultiDiscount.PerformLayout()
        CType(Me.txtMultiDiscPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMultiDiscValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optMultiDiscount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxBandingOption, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxBandingOption.ResumeLayout(False)
        CType(Me.optBandingOpt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxBillByMethod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxBillByMethod.ResumeLayout(False)
        CType(Me.OptBillByMethod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoAdjustcharge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxPupilDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPupilDetail.ResumeLayout(False)
        Me.gbxPupilDetail.PerformLayout()
        CType(Me.txtPupilGroupDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoPayerRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoEnrolmentFee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabRates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRates.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        CType(Me.tabCharges, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCharges.ResumeLayout(False)
        Me.TabSharedControlsPage1.ResumeLayout(False)
        CType(Me.dgActivityRateCharge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BSActivityRateCharge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxLessonType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxLessonType.ResumeLayout(False)
        CType(Me.optLessonType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbActivityRateCharge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmBase_Fill_Panel_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel_Fill_Panel.PerformLayout()
        CType(Me.gbxFreeGroupMembership, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxFreeGroupMembership.ResumeLayout(False)
        CType(Me.chkGroupFreeIfInCentreLesson, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroupFreeIfInSchoolLesson, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.chkNoMultiDiscount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoSiblingDiscount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoActivityRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSuppressAllDiscounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtActivityRateNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTuitionCredit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtActivityRateShortDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
