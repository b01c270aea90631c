Partial Class frmDatabaseSetupWizard
    Inherits Tortenix.CoreV4.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatabaseSetupWizard))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Are you a Teacher?", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Town/City", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "County", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Post Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Country", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Post Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Country", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "County", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Town/City", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Email Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Telephone Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Email Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Telephone Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Title", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Business Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Business Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Last Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Middle Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "First Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Last Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Middle Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Title", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "First Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblProvisionPeriod", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionPeriod")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionPeriodDsc")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionType")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PeriodYear")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PeriodNo")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FromDate")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BreakFromDate")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BreakToDate")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ToDate")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DefaultSessions")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DefaultMaxSessions")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProvisions")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProvisionType")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(22428124)
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(22601176)
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Term Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Term Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Starting Month", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Starting Month", Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Consent Date 1 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Consent Date 1 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Your Footer Image used on such documents as your Invoices", Infragistics.Win.ToolTipImage.[Default], "Photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Add Photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Delete photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Your Header Logo used on such documents as your Invoices", Infragistics.Win.ToolTipImage.[Default], "Photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Add Photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Delete photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab12 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab13 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab14 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab15 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Finish")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Finish")
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkOngoing = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSchoolTerms = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraTabPageControl13 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.rdoSchoolTerms = New System.Windows.Forms.RadioButton()
        Me.rdoOngoing = New System.Windows.Forms.RadioButton()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lbl1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel21 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl16 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraLabel25 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel24 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblWelcome = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraPanel2 = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraLabel26 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel27 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtTown = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtAddressLine2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtAddressLine1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtCounty = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPostCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtCountry = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblPostCode = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCountry = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEMailAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTelNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblEMailAddress = New Infragistics.Win.Misc.UltraLabel()
        Me.lblHomeTelNo = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxTitle = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtBusinessName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label5 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label4 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label3 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtLastName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtMiddleName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.txtFirstName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraPanel3 = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraLabel28 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel29 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.tcProvisionType = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.dgProvisionPeriods = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bstblProvisionPeriod = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblNumberOfTerms = New Infragistics.Win.Misc.UltraLabel()
        Me.txtNumberOfTerms = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboAcademicYearStart = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraPanel4 = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraLabel30 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel31 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.txtActivity4 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtActivity3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtActivity2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtActivity1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraPanel5 = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraLabel32 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel33 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox5 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.ubChargeSchool = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSchoolFee = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.optSchoolCharge = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.chkChargeSchools = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ubChargePupils = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblPupilFee = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPupilFee = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.optPupilCharge = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkChargePupils = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraPanel6 = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraLabel34 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel35 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox6 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkInstruments = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraTabPageControl14 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraPanel7 = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraLabel36 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel37 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox7 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.pbxFooterLogo = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraLabel23 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnFooterLogo = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeleteFooterLogo = New Infragistics.Win.Misc.UltraButton()
        Me.pbxHeaderLogo = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnHeaderLogo = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeleteHeaderLogo = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabPageControl15 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkDrama = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkDance = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkMusic = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel42 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPanel9 = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraLabel40 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel41 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox9 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraPanel8 = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraLabel38 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel39 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox8 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.lblPleaseWait = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel20 = New Infragistics.Win.Misc.UltraLabel()
        Me.tcNotes = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.frmInitialSettings_Fill_Panel = New System.Windows.Forms.Panel()
        Me.TabControl = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me._frmInitialSettings_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmInitialSettings_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmInitialSettings_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmInitialSettings_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl12.SuspendLayout()
        CType(Me.chkOngoing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchoolTerms, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl13.SuspendLayout()
        Me.UltraTabPageControl8.SuspendLayout()
        Me.UltraTabPageControl9.SuspendLayout()
        Me.UltraTabPageControl10.SuspendLayout()
        Me.UltraTabPageControl11.SuspendLayout()
        Me.UltraTabPageControl16.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraPanel2.ClientArea.SuspendLayout()
        Me.UltraPanel2.SuspendLayout()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddressLine2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddressLine1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCounty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEMailAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBusinessName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLastName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMiddleName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraPanel3.ClientArea.SuspendLayout()
        Me.UltraPanel3.SuspendLayout()
        CType(Me.tcProvisionType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcProvisionType.SuspendLayout()
        CType(Me.dgProvisionPeriods, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bstblProvisionPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNumberOfTerms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAcademicYearStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl6.SuspendLayout()
        Me.UltraPanel4.ClientArea.SuspendLayout()
        Me.UltraPanel4.SuspendLayout()
        CType(Me.txtActivity4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtActivity3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtActivity2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtActivity1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl7.SuspendLayout()
        Me.UltraPanel5.ClientArea.SuspendLayout()
        Me.UltraPanel5.SuspendLayout()
        CType(Me.ubChargeSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ubChargeSchool.SuspendLayout()
        CType(Me.txtSchoolFee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSchoolCharge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChargeSchools, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ubChargePupils, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ubChargePupils.SuspendLayout()
        CType(Me.txtPupilFee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPupilCharge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChargePupils, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraPanel6.ClientArea.SuspendLayout()
        Me.UltraPanel6.SuspendLayout()
        CType(Me.chkInstruments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl14.SuspendLayout()
        Me.UltraPanel7.ClientArea.SuspendLayout()
        Me.UltraPanel7.SuspendLayout()
        Me.UltraTabPageControl15.SuspendLayout()
        CType(Me.chkDrama, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMusic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel9.ClientArea.SuspendLayout()
        Me.UltraPanel9.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.UltraPanel8.ClientArea.SuspendLayout()
        Me.UltraPanel8.SuspendLayout()
        CType(Me.tcNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcNotes.SuspendLayout()
        Me.frmInitialSettings_Fill_Panel.SuspendLayout()
        CType(Me.TabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl.SuspendLayout()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Controls.Add(Me.chkOngoing)
        Me.UltraTabPageControl12.Controls.Add(Me.chkSchoolTerms)
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(588, 81)
        '
        'chkOngoing
        '
        Me.chkOngoing.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkOngoing.Location = New System.Drawing.Point(18, 0)
        Me.chkOngoing.Name = "chkOngoing"
        Me.chkOngoing.Size = New System.Drawing.Size(570, 38)
        Me.chkOngoing.TabIndex = 44
        Me.chkOngoing.Text = resources.GetString("chkOngoing.Text")
        '
        'chkSchoolTerms
        '
        Me.chkSchoolTerms.Location = New System.Drawing.Point(18, 48)
        Me.chkSchoolTerms.Name = "chkSchoolTerms"
        Me.chkSchoolTerms.Size = New System.Drawing.Size(574, 20)
        Me.chkSchoolTerms.TabIndex = 43
        Me.chkSchoolTerms.Text = "Do you provide any tuition on a termly basis for example lessons that roughly fol" &
    "low school terms."
        '
        'UltraTabPageControl13
        '
        Me.UltraTabPageControl13.Controls.Add(Me.rdoSchoolTerms)
        Me.UltraTabPageControl13.Controls.Add(Me.rdoOngoing)
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(588, 81)
        '
        'rdoSchoolTerms
        '
        Me.rdoSchoolTerms.AutoSize = True
        Me.rdoSchoolTerms.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rdoSchoolTerms.Location = New System.Drawing.Point(18, 55)
        Me.rdoSchoolTerms.Name = "rdoSchoolTerms"
        Me.rdoSchoolTerms.Size = New System.Drawing.Size(477, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSchoolTerms, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSchoolTerms.TabIndex = 1
        Me.rdoSchoolTerms.Text = "Do you provide any tuition on a termly basis for example lessons that roughly fol" &
    "low school terms."
        Me.rdoSchoolTerms.UseVisualStyleBackColor = True
        '
        'rdoOngoing
        '
        Me.rdoOngoing.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rdoOngoing.Checked = True
        Me.rdoOngoing.Location = New System.Drawing.Point(18, 7)
        Me.rdoOngoing.Name = "rdoOngoing"
        Me.rdoOngoing.Size = New System.Drawing.Size(564, 46)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoOngoing, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoOngoing.TabIndex = 0
        Me.rdoOngoing.TabStop = True
        Me.rdoOngoing.Text = resources.GetString("rdoOngoing.Text")
        Me.rdoOngoing.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.lbl1)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(592, 201)
        '
        'lbl1
        '
        Me.lbl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1.Location = New System.Drawing.Point(3, 0)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(589, 198)
        Me.lbl1.TabIndex = 0
        Me.lbl1.Text = resources.GetString("lbl1.Text")
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.UltraLabel21)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(592, 201)
        '
        'UltraLabel21
        '
        Me.UltraLabel21.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel21.Location = New System.Drawing.Point(1, 1)
        Me.UltraLabel21.Name = "UltraLabel21"
        Me.UltraLabel21.Size = New System.Drawing.Size(591, 198)
        Me.UltraLabel21.TabIndex = 1
        Me.UltraLabel21.Text = resources.GetString("UltraLabel21.Text")
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.UltraLabel22)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(592, 201)
        '
        'UltraLabel22
        '
        Me.UltraLabel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel22.Location = New System.Drawing.Point(1, 1)
        Me.UltraLabel22.Name = "UltraLabel22"
        Me.UltraLabel22.Size = New System.Drawing.Size(591, 198)
        Me.UltraLabel22.TabIndex = 2
        Me.UltraLabel22.Text = resources.GetString("UltraLabel22.Text")
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel19)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(592, 201)
        '
        'UltraLabel19
        '
        Me.UltraLabel19.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel19.Location = New System.Drawing.Point(3, 0)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(589, 198)
        Me.UltraLabel19.TabIndex = 1
        Me.UltraLabel19.Text = resources.GetString("UltraLabel19.Text")
        '
        'UltraTabPageControl16
        '
        Me.UltraTabPageControl16.Controls.Add(Me.Label1)
        Me.UltraTabPageControl16.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl16.Name = "UltraTabPageControl16"
        Me.UltraTabPageControl16.Size = New System.Drawing.Size(592, 201)
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(592, 201)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraPanel1)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel3)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraTabPageControl1.Controls.Add(Me.lblWelcome)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(874, 418)
        '
        'UltraPanel1
        '
        Me.UltraPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance1.BackColor2 = System.Drawing.Color.White
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Me.UltraPanel1.Appearance = Appearance1
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraLabel25)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraLabel24)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraPictureBox1)
        Me.UltraPanel1.Location = New System.Drawing.Point(655, 27)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(217, 384)
        Me.UltraPanel1.TabIndex = 4
        '
        'UltraLabel25
        '
        Me.UltraLabel25.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel25.Appearance = Appearance2
        Me.UltraLabel25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel25.Location = New System.Drawing.Point(20, 75)
        Me.UltraLabel25.Name = "UltraLabel25"
        Me.UltraLabel25.Size = New System.Drawing.Size(175, 292)
        Me.UltraLabel25.TabIndex = 3
        Me.UltraLabel25.Text = resources.GetString("UltraLabel25.Text")
        '
        'UltraLabel24
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Appearance3.ForeColor = System.Drawing.Color.Navy
        Appearance3.TextVAlignAsString = "Middle"
        Me.UltraLabel24.Appearance = Appearance3
        Me.UltraLabel24.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel24.Location = New System.Drawing.Point(71, 4)
        Me.UltraLabel24.Name = "UltraLabel24"
        Me.UltraLabel24.Size = New System.Drawing.Size(130, 65)
        Me.UltraLabel24.TabIndex = 2
        Me.UltraLabel24.Text = "Hint!"
        '
        'UltraPictureBox1
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance4
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(6, 4)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(65, 65)
        Me.UltraPictureBox1.TabIndex = 1
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.UltraLabel3.Location = New System.Drawing.Point(25, 156)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(421, 52)
        Me.UltraLabel3.TabIndex = 2
        Me.UltraLabel3.Text = "When you have finished entering your details click on the Finish button."
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.UltraLabel2.Location = New System.Drawing.Point(25, 67)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(576, 83)
        Me.UltraLabel2.TabIndex = 1
        Me.UltraLabel2.Text = "Before you can use the software there are a few basic settings that need to be de" &
    "fined.  Simply enter the details and use the Next and Previous buttons to move t" &
    "hough the pages."
        '
        'lblWelcome
        '
        Me.lblWelcome.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!)
        Me.lblWelcome.Location = New System.Drawing.Point(25, 27)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.Size = New System.Drawing.Size(711, 34)
        Me.lblWelcome.TabIndex = 0
        Me.lblWelcome.Text = "Welcome to Tortenix ."
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.UltraPanel2)
        Me.UltraTabPageControl2.Controls.Add(Me.chkTeacher)
        Me.UltraTabPageControl2.Controls.Add(Me.txtTown)
        Me.UltraTabPageControl2.Controls.Add(Me.txtAddressLine2)
        Me.UltraTabPageControl2.Controls.Add(Me.txtAddressLine1)
        Me.UltraTabPageControl2.Controls.Add(Me.txtCounty)
        Me.UltraTabPageControl2.Controls.Add(Me.txtPostCode)
        Me.UltraTabPageControl2.Controls.Add(Me.txtCountry)
        Me.UltraTabPageControl2.Controls.Add(Me.lblPostCode)
        Me.UltraTabPageControl2.Controls.Add(Me.lblCountry)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel6)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel7)
        Me.UltraTabPageControl2.Controls.Add(Me.Label2)
        Me.UltraTabPageControl2.Controls.Add(Me.txtEMailAddress)
        Me.UltraTabPageControl2.Controls.Add(Me.txtTelNo)
        Me.UltraTabPageControl2.Controls.Add(Me.lblEMailAddress)
        Me.UltraTabPageControl2.Controls.Add(Me.lblHomeTelNo)
        Me.UltraTabPageControl2.Controls.Add(Me.cbxTitle)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel9)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel4)
        Me.UltraTabPageControl2.Controls.Add(Me.txtBusinessName)
        Me.UltraTabPageControl2.Controls.Add(Me.Label5)
        Me.UltraTabPageControl2.Controls.Add(Me.Label4)
        Me.UltraTabPageControl2.Controls.Add(Me.Label3)
        Me.UltraTabPageControl2.Controls.Add(Me.txtLastName)
        Me.UltraTabPageControl2.Controls.Add(Me.txtMiddleName)
        Me.UltraTabPageControl2.Controls.Add(Me.lblTitle)
        Me.UltraTabPageControl2.Controls.Add(Me.txtFirstName)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(858, 410)
        '
        'UltraPanel2
        '
        Me.UltraPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance5.BackColor2 = System.Drawing.Color.White
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Me.UltraPanel2.Appearance = Appearance5
        '
        'UltraPanel2.ClientArea
        '
        Me.UltraPanel2.ClientArea.Controls.Add(Me.UltraLabel26)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.UltraLabel27)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.UltraPictureBox2)
        Me.UltraPanel2.Location = New System.Drawing.Point(640, 27)
        Me.UltraPanel2.Name = "UltraPanel2"
        Me.UltraPanel2.Size = New System.Drawing.Size(212, 376)
        Me.UltraPanel2.TabIndex = 64
        '
        'UltraLabel26
        '
        Me.UltraLabel26.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel26.Appearance = Appearance6
        Me.UltraLabel26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel26.Location = New System.Drawing.Point(17, 75)
        Me.UltraLabel26.Name = "UltraLabel26"
        Me.UltraLabel26.Size = New System.Drawing.Size(174, 284)
        Me.UltraLabel26.TabIndex = 3
        Me.UltraLabel26.Text = resources.GetString("UltraLabel26.Text")
        '
        'UltraLabel27
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Appearance7.ForeColor = System.Drawing.Color.Navy
        Appearance7.TextVAlignAsString = "Middle"
        Me.UltraLabel27.Appearance = Appearance7
        Me.UltraLabel27.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel27.Location = New System.Drawing.Point(71, 4)
        Me.UltraLabel27.Name = "UltraLabel27"
        Me.UltraLabel27.Size = New System.Drawing.Size(130, 65)
        Me.UltraLabel27.TabIndex = 2
        Me.UltraLabel27.Text = "Hint!"
        '
        'UltraPictureBox2
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.Appearance = Appearance8
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(6, 4)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(65, 65)
        Me.UltraPictureBox2.TabIndex = 1
        '
        'chkTeacher
        '
        Me.chkTeacher.Location = New System.Drawing.Point(417, 319)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.Size = New System.Drawing.Size(176, 20)
        Me.chkTeacher.TabIndex = 63
        Me.chkTeacher.Text = "Are you a Teacher"
        UltraToolTipInfo1.ToolTipTextFormatted = "Tick this box if you are also a Teacher."
        UltraToolTipInfo1.ToolTipTitle = "Are you a Teacher?"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo1)
        '
        'txtTown
        '
        Me.txtTown.Location = New System.Drawing.Point(417, 179)
        Me.txtTown.Name = "txtTown"
        Me.txtTown.Size = New System.Drawing.Size(141, 21)
        Me.txtTown.TabIndex = 53
        UltraToolTipInfo2.ToolTipTextFormatted = "Enter your Studio's Address."
        UltraToolTipInfo2.ToolTipTitle = "Town/City"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTown, UltraToolTipInfo2)
        '
        'txtAddressLine2
        '
        Me.txtAddressLine2.Location = New System.Drawing.Point(417, 153)
        Me.txtAddressLine2.Name = "txtAddressLine2"
        Me.txtAddressLine2.Size = New System.Drawing.Size(141, 21)
        Me.txtAddressLine2.TabIndex = 52
        UltraToolTipInfo3.ToolTipTextFormatted = "Enter your Studio's Address."
        UltraToolTipInfo3.ToolTipTitle = "Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAddressLine2, UltraToolTipInfo3)
        '
        'txtAddressLine1
        '
        Me.txtAddressLine1.Location = New System.Drawing.Point(417, 127)
        Me.txtAddressLine1.Name = "txtAddressLine1"
        Me.txtAddressLine1.Size = New System.Drawing.Size(141, 21)
        Me.txtAddressLine1.TabIndex = 51
        UltraToolTipInfo4.ToolTipTextFormatted = "Enter your Studio's Address."
        UltraToolTipInfo4.ToolTipTitle = "Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAddressLine1, UltraToolTipInfo4)
        '
        'txtCounty
        '
        Me.txtCounty.Location = New System.Drawing.Point(417, 205)
        Me.txtCounty.Name = "txtCounty"
        Me.txtCounty.Size = New System.Drawing.Size(141, 21)
        Me.txtCounty.TabIndex = 54
        UltraToolTipInfo5.ToolTipTextFormatted = "Enter your Studio's Address."
        UltraToolTipInfo5.ToolTipTitle = "County"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtCounty, UltraToolTipInfo5)
        '
        'txtPostCode
        '
        Me.txtPostCode.Location = New System.Drawing.Point(417, 257)
        Me.txtPostCode.Name = "txtPostCode"
        Me.txtPostCode.Size = New System.Drawing.Size(64, 21)
        Me.txtPostCode.TabIndex = 56
        UltraToolTipInfo6.ToolTipTextFormatted = "Enter your Studio's Address."
        UltraToolTipInfo6.ToolTipTitle = "Post Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPostCode, UltraToolTipInfo6)
        '
        'txtCountry
        '
        Me.txtCountry.Location = New System.Drawing.Point(417, 231)
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(141, 21)
        Me.txtCountry.TabIndex = 55
        UltraToolTipInfo7.ToolTipTextFormatted = "Enter your Studio's Address."
        UltraToolTipInfo7.ToolTipTitle = "Country"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtCountry, UltraToolTipInfo7)
        '
        'lblPostCode
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.lblPostCode.Appearance = Appearance9
        Me.lblPostCode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPostCode.Location = New System.Drawing.Point(331, 260)
        Me.lblPostCode.Name = "lblPostCode"
        Me.lblPostCode.Size = New System.Drawing.Size(80, 24)
        Me.lblPostCode.TabIndex = 62
        Me.lblPostCode.Text = "Post Code:"
        UltraToolTipInfo8.ToolTipTextFormatted = "Enter your Studio's Address."
        UltraToolTipInfo8.ToolTipTitle = "Post Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblPostCode, UltraToolTipInfo8)
        '
        'lblCountry
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.lblCountry.Appearance = Appearance10
        Me.lblCountry.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCountry.Location = New System.Drawing.Point(331, 234)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(80, 24)
        Me.lblCountry.TabIndex = 61
        Me.lblCountry.Text = "Country:"
        UltraToolTipInfo9.ToolTipTextFormatted = "Enter your Studio's Address."
        UltraToolTipInfo9.ToolTipTitle = "Country"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblCountry, UltraToolTipInfo9)
        '
        'UltraLabel5
        '
        Appearance11.TextHAlignAsString = "Right"
        Me.UltraLabel5.Appearance = Appearance11
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Location = New System.Drawing.Point(331, 208)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(80, 24)
        Me.UltraLabel5.TabIndex = 60
        Me.UltraLabel5.Text = "County:"
        UltraToolTipInfo10.ToolTipTextFormatted = "Enter your Studio's Address."
        UltraToolTipInfo10.ToolTipTitle = "County"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel5, UltraToolTipInfo10)
        '
        'UltraLabel6
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.UltraLabel6.Appearance = Appearance12
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel6.Location = New System.Drawing.Point(331, 182)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(80, 24)
        Me.UltraLabel6.TabIndex = 59
        Me.UltraLabel6.Text = "Town/City:"
        UltraToolTipInfo11.ToolTipTextFormatted = "Enter your Studio's Address."
        UltraToolTipInfo11.ToolTipTitle = "Town/City"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel6, UltraToolTipInfo11)
        '
        'UltraLabel7
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.UltraLabel7.Appearance = Appearance13
        Me.UltraLabel7.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel7.Location = New System.Drawing.Point(323, 156)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(88, 24)
        Me.UltraLabel7.TabIndex = 58
        Me.UltraLabel7.Text = "Address Line 2:"
        UltraToolTipInfo12.ToolTipTextFormatted = "Enter your Studio's Address."
        UltraToolTipInfo12.ToolTipTitle = "Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel7, UltraToolTipInfo12)
        '
        'Label2
        '
        Appearance14.TextHAlignAsString = "Right"
        Me.Label2.Appearance = Appearance14
        Me.Label2.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(323, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 24)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Address Line 1:"
        UltraToolTipInfo13.ToolTipTextFormatted = "Enter your Studio's Address."
        UltraToolTipInfo13.ToolTipTitle = "Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label2, UltraToolTipInfo13)
        '
        'txtEMailAddress
        '
        Me.txtEMailAddress.Location = New System.Drawing.Point(127, 284)
        Me.txtEMailAddress.MaxLength = 150
        Me.txtEMailAddress.Name = "txtEMailAddress"
        Me.txtEMailAddress.Size = New System.Drawing.Size(248, 21)
        Me.txtEMailAddress.TabIndex = 48
        UltraToolTipInfo14.ToolTipTextFormatted = "Enter your Email Address."
        UltraToolTipInfo14.ToolTipTitle = "Email Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEMailAddress, UltraToolTipInfo14)
        '
        'txtTelNo
        '
        Me.txtTelNo.Location = New System.Drawing.Point(127, 257)
        Me.txtTelNo.MaxLength = 20
        Me.txtTelNo.Name = "txtTelNo"
        Me.txtTelNo.Size = New System.Drawing.Size(140, 21)
        Me.txtTelNo.TabIndex = 47
        UltraToolTipInfo15.ToolTipTextFormatted = "Enter your Telephone Number."
        UltraToolTipInfo15.ToolTipTitle = "Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTelNo, UltraToolTipInfo15)
        '
        'lblEMailAddress
        '
        Appearance15.BackColor = System.Drawing.Color.Transparent
        Appearance15.TextHAlignAsString = "Right"
        Me.lblEMailAddress.Appearance = Appearance15
        Me.lblEMailAddress.Location = New System.Drawing.Point(20, 284)
        Me.lblEMailAddress.Name = "lblEMailAddress"
        Me.lblEMailAddress.Size = New System.Drawing.Size(100, 23)
        Me.lblEMailAddress.TabIndex = 49
        Me.lblEMailAddress.Text = "Email Address:"
        UltraToolTipInfo16.ToolTipTextFormatted = "Enter your Email Address."
        UltraToolTipInfo16.ToolTipTitle = "Email Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblEMailAddress, UltraToolTipInfo16)
        '
        'lblHomeTelNo
        '
        Appearance16.TextHAlignAsString = "Right"
        Me.lblHomeTelNo.Appearance = Appearance16
        Me.lblHomeTelNo.Location = New System.Drawing.Point(39, 257)
        Me.lblHomeTelNo.Name = "lblHomeTelNo"
        Me.lblHomeTelNo.Size = New System.Drawing.Size(81, 23)
        Me.lblHomeTelNo.TabIndex = 50
        Me.lblHomeTelNo.Text = "Tel No:"
        UltraToolTipInfo17.ToolTipTextFormatted = "Enter your Telephone Number."
        UltraToolTipInfo17.ToolTipTitle = "Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblHomeTelNo, UltraToolTipInfo17)
        '
        'cbxTitle
        '
        Me.cbxTitle.LimitToList = True
        Me.cbxTitle.Location = New System.Drawing.Point(127, 132)
        Me.cbxTitle.Name = "cbxTitle"
        Me.cbxTitle.Size = New System.Drawing.Size(64, 22)
        Me.cbxTitle.TabIndex = 6
        UltraToolTipInfo18.ToolTipTextFormatted = "Enter your Title."
        UltraToolTipInfo18.ToolTipTitle = "Title"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTitle, UltraToolTipInfo18)
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.UltraLabel9.Location = New System.Drawing.Point(31, 25)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(156, 23)
        Me.UltraLabel9.TabIndex = 42
        Me.UltraLabel9.Text = "Contact Details"
        '
        'UltraLabel4
        '
        Appearance17.TextHAlignAsString = "Right"
        Appearance17.TextVAlignAsString = "Middle"
        Me.UltraLabel4.Appearance = Appearance17
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Location = New System.Drawing.Point(31, 75)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(88, 24)
        Me.UltraLabel4.TabIndex = 11
        Me.UltraLabel4.Text = "Business Name:"
        UltraToolTipInfo19.ToolTipTextFormatted = "Enter the name of your Business."
        UltraToolTipInfo19.ToolTipTitle = "Business Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel4, UltraToolTipInfo19)
        '
        'txtBusinessName
        '
        Me.txtBusinessName.Location = New System.Drawing.Point(127, 75)
        Me.txtBusinessName.Name = "txtBusinessName"
        Me.txtBusinessName.Size = New System.Drawing.Size(284, 21)
        Me.txtBusinessName.TabIndex = 5
        UltraToolTipInfo20.ToolTipTextFormatted = "Enter the name of your Business."
        UltraToolTipInfo20.ToolTipTitle = "Business Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBusinessName, UltraToolTipInfo20)
        '
        'Label5
        '
        Appearance18.TextHAlignAsString = "Right"
        Appearance18.TextVAlignAsString = "Middle"
        Me.Label5.Appearance = Appearance18
        Me.Label5.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(31, 211)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 24)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Last Name:"
        UltraToolTipInfo21.ToolTipTextFormatted = "Enter your Last Name."
        UltraToolTipInfo21.ToolTipTitle = "Last Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label5, UltraToolTipInfo21)
        '
        'Label4
        '
        Appearance19.TextHAlignAsString = "Right"
        Appearance19.TextVAlignAsString = "Middle"
        Me.Label4.Appearance = Appearance19
        Me.Label4.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(31, 185)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 24)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Middle Name:"
        UltraToolTipInfo22.ToolTipTextFormatted = "Enter your Middle Name."
        UltraToolTipInfo22.ToolTipTitle = "Middle Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label4, UltraToolTipInfo22)
        '
        'Label3
        '
        Appearance20.TextHAlignAsString = "Right"
        Appearance20.TextVAlignAsString = "Middle"
        Me.Label3.Appearance = Appearance20
        Me.Label3.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(31, 158)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 24)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "First Name:"
        UltraToolTipInfo23.ToolTipTextFormatted = "Enter your First Name."
        UltraToolTipInfo23.ToolTipTitle = "First Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label3, UltraToolTipInfo23)
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(127, 211)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(140, 21)
        Me.txtLastName.TabIndex = 9
        UltraToolTipInfo24.ToolTipTextFormatted = "Enter your Last Name."
        UltraToolTipInfo24.ToolTipTitle = "Last Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLastName, UltraToolTipInfo24)
        '
        'txtMiddleName
        '
        Me.txtMiddleName.Location = New System.Drawing.Point(127, 185)
        Me.txtMiddleName.Name = "txtMiddleName"
        Me.txtMiddleName.Size = New System.Drawing.Size(140, 21)
        Me.txtMiddleName.TabIndex = 8
        UltraToolTipInfo25.ToolTipTextFormatted = "Enter your Middle Name."
        UltraToolTipInfo25.ToolTipTitle = "Middle Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMiddleName, UltraToolTipInfo25)
        '
        'lblTitle
        '
        Appearance21.TextHAlignAsString = "Right"
        Appearance21.TextVAlignAsString = "Middle"
        Me.lblTitle.Appearance = Appearance21
        Me.lblTitle.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitle.Location = New System.Drawing.Point(31, 132)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(88, 24)
        Me.lblTitle.TabIndex = 3
        Me.lblTitle.Text = "Title:"
        UltraToolTipInfo26.ToolTipTextFormatted = "Enter your Title."
        UltraToolTipInfo26.ToolTipTitle = "Title"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblTitle, UltraToolTipInfo26)
        '
        'txtFirstName
        '
        Me.txtFirstName.Location = New System.Drawing.Point(127, 159)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(140, 21)
        Me.txtFirstName.TabIndex = 7
        UltraToolTipInfo27.ToolTipTextFormatted = "Enter your First Name."
        UltraToolTipInfo27.ToolTipTitle = "First Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFirstName, UltraToolTipInfo27)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.UltraPanel3)
        Me.UltraTabPageControl3.Controls.Add(Me.tcProvisionType)
        Me.UltraTabPageControl3.Controls.Add(Me.dgProvisionPeriods)
        Me.UltraTabPageControl3.Controls.Add(Me.lblNumberOfTerms)
        Me.UltraTabPageControl3.Controls.Add(Me.txtNumberOfTerms)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl3.Controls.Add(Me.cboAcademicYearStart)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraLabel8)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(858, 410)
        '
        'UltraPanel3
        '
        Me.UltraPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance22.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance22.BackColor2 = System.Drawing.Color.White
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Me.UltraPanel3.Appearance = Appearance22
        '
        'UltraPanel3.ClientArea
        '
        Me.UltraPanel3.ClientArea.Controls.Add(Me.UltraLabel28)
        Me.UltraPanel3.ClientArea.Controls.Add(Me.UltraLabel29)
        Me.UltraPanel3.ClientArea.Controls.Add(Me.UltraPictureBox3)
        Me.UltraPanel3.Location = New System.Drawing.Point(650, 27)
        Me.UltraPanel3.Name = "UltraPanel3"
        Me.UltraPanel3.Size = New System.Drawing.Size(212, 397)
        Me.UltraPanel3.TabIndex = 71
        '
        'UltraLabel28
        '
        Me.UltraLabel28.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance23.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel28.Appearance = Appearance23
        Me.UltraLabel28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel28.Location = New System.Drawing.Point(19, 75)
        Me.UltraLabel28.Name = "UltraLabel28"
        Me.UltraLabel28.Size = New System.Drawing.Size(118, 231)
        Me.UltraLabel28.TabIndex = 3
        Me.UltraLabel28.Text = resources.GetString("UltraLabel28.Text")
        '
        'UltraLabel29
        '
        Appearance24.BackColor = System.Drawing.Color.Transparent
        Appearance24.ForeColor = System.Drawing.Color.Navy
        Appearance24.TextVAlignAsString = "Middle"
        Me.UltraLabel29.Appearance = Appearance24
        Me.UltraLabel29.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel29.Location = New System.Drawing.Point(71, 4)
        Me.UltraLabel29.Name = "UltraLabel29"
        Me.UltraLabel29.Size = New System.Drawing.Size(130, 65)
        Me.UltraLabel29.TabIndex = 2
        Me.UltraLabel29.Text = "Hint!"
        '
        'UltraPictureBox3
        '
        Appearance25.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox3.Appearance = Appearance25
        Me.UltraPictureBox3.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox3.Image = CType(resources.GetObject("UltraPictureBox3.Image"), Object)
        Me.UltraPictureBox3.Location = New System.Drawing.Point(6, 4)
        Me.UltraPictureBox3.Name = "UltraPictureBox3"
        Me.UltraPictureBox3.Size = New System.Drawing.Size(65, 65)
        Me.UltraPictureBox3.TabIndex = 1
        '
        'tcProvisionType
        '
        Appearance26.BackColor = System.Drawing.Color.Transparent
        Me.tcProvisionType.Appearance = Appearance26
        Me.tcProvisionType.Controls.Add(Me.UltraTabSharedControlsPage3)
        Me.tcProvisionType.Controls.Add(Me.UltraTabPageControl12)
        Me.tcProvisionType.Controls.Add(Me.UltraTabPageControl13)
        Me.tcProvisionType.Location = New System.Drawing.Point(15, 98)
        Me.tcProvisionType.Name = "tcProvisionType"
        Me.tcProvisionType.SharedControlsPage = Me.UltraTabSharedControlsPage3
        Me.tcProvisionType.Size = New System.Drawing.Size(588, 81)
        Me.tcProvisionType.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        Me.tcProvisionType.TabIndex = 70
        UltraTab1.TabPage = Me.UltraTabPageControl12
        UltraTab1.Text = "tab1"
        UltraTab2.TabPage = Me.UltraTabPageControl13
        UltraTab2.Text = "tab2"
        Me.tcProvisionType.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tcProvisionType.UseAppStyling = False
        '
        'UltraTabSharedControlsPage3
        '
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(588, 81)
        '
        'dgProvisionPeriods
        '
        Me.dgProvisionPeriods.DataSource = Me.bstblProvisionPeriod
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.Caption = "Description"
        UltraGridColumn2.Header.VisiblePosition = 2
        UltraGridColumn2.Width = 121
        UltraGridColumn3.Header.VisiblePosition = 1
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.Header.Caption = "Year"
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Width = 56
        UltraGridColumn5.Header.Caption = "Term No"
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.Width = 53
        UltraGridColumn6.Header.Caption = "Term Starts"
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Width = 62
        UltraGridColumn7.Header.Caption = "Half Term Starts"
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.Width = 62
        UltraGridColumn8.Header.Caption = "Half Term Ends"
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridColumn8.Width = 64
        UltraGridColumn9.Header.Caption = "Term Ends"
        UltraGridColumn9.Header.VisiblePosition = 8
        UltraGridColumn9.Width = 63
        UltraGridColumn10.Header.Caption = "No of Sessions"
        UltraGridColumn10.Header.VisiblePosition = 9
        UltraGridColumn10.Width = 85
        UltraGridColumn11.Header.Caption = "Max Sessions"
        UltraGridColumn11.Header.VisiblePosition = 10
        UltraGridColumn11.Hidden = True
        UltraGridColumn11.Width = 102
        UltraGridColumn12.Header.VisiblePosition = 13
        UltraGridColumn13.Header.VisiblePosition = 11
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.Header.VisiblePosition = 12
        UltraGridColumn14.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14})
        Me.dgProvisionPeriods.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgProvisionPeriods.DisplayLayout.MaxBandDepth = 1
        Me.dgProvisionPeriods.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgProvisionPeriods.DisplayLayout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.None
        ValueList1.Key = "PeriodYears"
        ValueList2.Key = "ProvisionPeriods"
        Me.dgProvisionPeriods.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1, ValueList2})
        Me.dgProvisionPeriods.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgProvisionPeriods.Location = New System.Drawing.Point(33, 221)
        Me.dgProvisionPeriods.Name = "dgProvisionPeriods"
        Me.dgProvisionPeriods.Size = New System.Drawing.Size(606, 180)
        Me.dgProvisionPeriods.TabIndex = 69
        Me.dgProvisionPeriods.Visible = False
        '
        'bstblProvisionPeriod
        '
        Me.bstblProvisionPeriod.DataSource = GetType(Tortenix.DataObject.Models.tblProvisionPeriod)
        '
        'lblNumberOfTerms
        '
        Appearance27.TextHAlignAsString = "Left"
        Me.lblNumberOfTerms.Appearance = Appearance27
        Me.lblNumberOfTerms.Location = New System.Drawing.Point(33, 187)
        Me.lblNumberOfTerms.Name = "lblNumberOfTerms"
        Me.lblNumberOfTerms.Size = New System.Drawing.Size(97, 19)
        Me.lblNumberOfTerms.TabIndex = 68
        Me.lblNumberOfTerms.Text = "Number of Terms:"
        UltraToolTipInfo28.ToolTipTextFormatted = "How many Terms are in your<br/>Academic Year."
        UltraToolTipInfo28.ToolTipTitle = "Term Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblNumberOfTerms, UltraToolTipInfo28)
        Me.lblNumberOfTerms.Visible = False
        '
        'txtNumberOfTerms
        '
        Me.txtNumberOfTerms.FormatString = "3"
        Me.txtNumberOfTerms.Location = New System.Drawing.Point(136, 185)
        Me.txtNumberOfTerms.MaxValue = 12
        Me.txtNumberOfTerms.MinValue = 1
        Me.txtNumberOfTerms.Name = "txtNumberOfTerms"
        Me.txtNumberOfTerms.Size = New System.Drawing.Size(46, 21)
        Me.txtNumberOfTerms.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtNumberOfTerms.SpinIncrement = 1
        Me.txtNumberOfTerms.TabIndex = 67
        UltraToolTipInfo29.ToolTipTextFormatted = "How many Terms are in your<br/>Academic Year."
        UltraToolTipInfo29.ToolTipTitle = "Term Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtNumberOfTerms, UltraToolTipInfo29)
        Me.txtNumberOfTerms.Value = 3
        Me.txtNumberOfTerms.Visible = False
        '
        'UltraLabel1
        '
        Appearance28.TextHAlignAsString = "Left"
        Me.UltraLabel1.Appearance = Appearance28
        Me.UltraLabel1.Location = New System.Drawing.Point(32, 65)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(156, 19)
        Me.UltraLabel1.TabIndex = 66
        Me.UltraLabel1.Text = "First Month of Academic Year:"
        UltraToolTipInfo30.ToolTipTextFormatted = "What is the Starting Month<br/>for your Academic Year."
        UltraToolTipInfo30.ToolTipTitle = "Starting Month"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo30)
        '
        'cboAcademicYearStart
        '
        Me.cboAcademicYearStart.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Me.cboAcademicYearStart.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        ValueListItem1.DataValue = CType(1, Byte)
        ValueListItem1.DisplayText = "Jan"
        ValueListItem2.DataValue = CType(2, Byte)
        ValueListItem2.DisplayText = "Feb"
        ValueListItem3.DataValue = CType(3, Byte)
        ValueListItem3.DisplayText = "Mar"
        ValueListItem4.DataValue = CType(4, Byte)
        ValueListItem4.DisplayText = "Apr"
        ValueListItem5.DataValue = CType(5, Byte)
        ValueListItem5.DisplayText = "May"
        ValueListItem6.DataValue = CType(6, Byte)
        ValueListItem6.DisplayText = "Jun"
        ValueListItem7.DataValue = CType(7, Byte)
        ValueListItem7.DisplayText = "Jul"
        ValueListItem8.DataValue = CType(8, Byte)
        ValueListItem8.DisplayText = "Aug"
        ValueListItem9.DataValue = CType(9, Byte)
        ValueListItem9.DisplayText = "Sep"
        ValueListItem10.DataValue = CType(10, Byte)
        ValueListItem10.DisplayText = "Oct"
        ValueListItem11.DataValue = CType(11, Byte)
        ValueListItem11.DisplayText = "Nov"
        ValueListItem12.DataValue = CType(12, Byte)
        ValueListItem12.DisplayText = "Dec"
        Me.cboAcademicYearStart.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10, ValueListItem11, ValueListItem12})
        Me.cboAcademicYearStart.Location = New System.Drawing.Point(194, 62)
        Me.cboAcademicYearStart.Name = "cboAcademicYearStart"
        Me.cboAcademicYearStart.Size = New System.Drawing.Size(87, 21)
        Me.cboAcademicYearStart.TabIndex = 65
        UltraToolTipInfo31.ToolTipTextFormatted = "What is the Starting Month<br/>for your Academic Year."
        UltraToolTipInfo31.ToolTipTitle = "Starting Month"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cboAcademicYearStart, UltraToolTipInfo31)
        '
        'UltraLabel8
        '
        Me.UltraLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.UltraLabel8.Location = New System.Drawing.Point(31, 25)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(156, 23)
        Me.UltraLabel8.TabIndex = 41
        Me.UltraLabel8.Text = "Business Details"
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.UltraPanel4)
        Me.UltraTabPageControl6.Controls.Add(Me.txtActivity4)
        Me.UltraTabPageControl6.Controls.Add(Me.txtActivity3)
        Me.UltraTabPageControl6.Controls.Add(Me.txtActivity2)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel14)
        Me.UltraTabPageControl6.Controls.Add(Me.txtActivity1)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel13)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(858, 410)
        '
        'UltraPanel4
        '
        Me.UltraPanel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance29.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance29.BackColor2 = System.Drawing.Color.White
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Me.UltraPanel4.Appearance = Appearance29
        '
        'UltraPanel4.ClientArea
        '
        Me.UltraPanel4.ClientArea.Controls.Add(Me.UltraLabel30)
        Me.UltraPanel4.ClientArea.Controls.Add(Me.UltraLabel31)
        Me.UltraPanel4.ClientArea.Controls.Add(Me.UltraPictureBox4)
        Me.UltraPanel4.Location = New System.Drawing.Point(650, 27)
        Me.UltraPanel4.Name = "UltraPanel4"
        Me.UltraPanel4.Size = New System.Drawing.Size(212, 397)
        Me.UltraPanel4.TabIndex = 49
        '
        'UltraLabel30
        '
        Me.UltraLabel30.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance30.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel30.Appearance = Appearance30
        Me.UltraLabel30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel30.Location = New System.Drawing.Point(19, 75)
        Me.UltraLabel30.Name = "UltraLabel30"
        Me.UltraLabel30.Size = New System.Drawing.Size(118, 231)
        Me.UltraLabel30.TabIndex = 3
        Me.UltraLabel30.Text = "The system will allow you to set up as many different lessons or activities as yo" &
    "u want." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Use this page to enter " &
    " the first few of these."
        '
        'UltraLabel31
        '
        Appearance31.BackColor = System.Drawing.Color.Transparent
        Appearance31.ForeColor = System.Drawing.Color.Navy
        Appearance31.TextVAlignAsString = "Middle"
        Me.UltraLabel31.Appearance = Appearance31
        Me.UltraLabel31.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel31.Location = New System.Drawing.Point(71, 4)
        Me.UltraLabel31.Name = "UltraLabel31"
        Me.UltraLabel31.Size = New System.Drawing.Size(130, 65)
        Me.UltraLabel31.TabIndex = 2
        Me.UltraLabel31.Text = "Hint!"
        '
        'UltraPictureBox4
        '
        Appearance32.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.Appearance = Appearance32
        Me.UltraPictureBox4.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox4.Image = CType(resources.GetObject("UltraPictureBox4.Image"), Object)
        Me.UltraPictureBox4.Location = New System.Drawing.Point(6, 4)
        Me.UltraPictureBox4.Name = "UltraPictureBox4"
        Me.UltraPictureBox4.Size = New System.Drawing.Size(65, 65)
        Me.UltraPictureBox4.TabIndex = 1
        '
        'txtActivity4
        '
        Me.txtActivity4.Location = New System.Drawing.Point(97, 213)
        Me.txtActivity4.Name = "txtActivity4"
        Me.txtActivity4.Size = New System.Drawing.Size(168, 21)
        Me.txtActivity4.TabIndex = 48
        '
        'txtActivity3
        '
        Me.txtActivity3.Location = New System.Drawing.Point(97, 186)
        Me.txtActivity3.Name = "txtActivity3"
        Me.txtActivity3.Size = New System.Drawing.Size(168, 21)
        Me.txtActivity3.TabIndex = 47
        '
        'txtActivity2
        '
        Me.txtActivity2.Location = New System.Drawing.Point(97, 159)
        Me.txtActivity2.Name = "txtActivity2"
        Me.txtActivity2.Size = New System.Drawing.Size(168, 21)
        Me.txtActivity2.TabIndex = 46
        '
        'UltraLabel14
        '
        Appearance33.TextHAlignAsString = "Left"
        Appearance33.TextVAlignAsString = "Middle"
        Me.UltraLabel14.Appearance = Appearance33
        Me.UltraLabel14.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel14.Location = New System.Drawing.Point(97, 74)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(508, 52)
        Me.UltraLabel14.TabIndex = 44
        Me.UltraLabel14.Text = resources.GetString("UltraLabel14.Text")
        '
        'txtActivity1
        '
        Me.txtActivity1.Location = New System.Drawing.Point(97, 132)
        Me.txtActivity1.Name = "txtActivity1"
        Me.txtActivity1.Size = New System.Drawing.Size(168, 21)
        Me.txtActivity1.TabIndex = 45
        '
        'UltraLabel13
        '
        Me.UltraLabel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.UltraLabel13.Location = New System.Drawing.Point(33, 25)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(156, 23)
        Me.UltraLabel13.TabIndex = 43
        Me.UltraLabel13.Text = "Lessons"
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.UltraPanel5)
        Me.UltraTabPageControl7.Controls.Add(Me.ubChargeSchool)
        Me.UltraTabPageControl7.Controls.Add(Me.chkChargeSchools)
        Me.UltraTabPageControl7.Controls.Add(Me.ubChargePupils)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraLabel16)
        Me.UltraTabPageControl7.Controls.Add(Me.chkChargePupils)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraLabel15)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(858, 410)
        '
        'UltraPanel5
        '
        Me.UltraPanel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance34.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance34.BackColor2 = System.Drawing.Color.White
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Me.UltraPanel5.Appearance = Appearance34
        '
        'UltraPanel5.ClientArea
        '
        Me.UltraPanel5.ClientArea.Controls.Add(Me.UltraLabel32)
        Me.UltraPanel5.ClientArea.Controls.Add(Me.UltraLabel33)
        Me.UltraPanel5.ClientArea.Controls.Add(Me.UltraPictureBox5)
        Me.UltraPanel5.Location = New System.Drawing.Point(641, 27)
        Me.UltraPanel5.Name = "UltraPanel5"
        Me.UltraPanel5.Size = New System.Drawing.Size(212, 393)
        Me.UltraPanel5.TabIndex = 50
        '
        'UltraLabel32
        '
        Me.UltraLabel32.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance35.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel32.Appearance = Appearance35
        Me.UltraLabel32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel32.Location = New System.Drawing.Point(18, 75)
        Me.UltraLabel32.Name = "UltraLabel32"
        Me.UltraLabel32.Size = New System.Drawing.Size(119, 228)
        Me.UltraLabel32.TabIndex = 3
        Me.UltraLabel32.Text = resources.GetString("UltraLabel32.Text")
        '
        'UltraLabel33
        '
        Appearance36.BackColor = System.Drawing.Color.Transparent
        Appearance36.ForeColor = System.Drawing.Color.Navy
        Appearance36.TextVAlignAsString = "Middle"
        Me.UltraLabel33.Appearance = Appearance36
        Me.UltraLabel33.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel33.Location = New System.Drawing.Point(71, 4)
        Me.UltraLabel33.Name = "UltraLabel33"
        Me.UltraLabel33.Size = New System.Drawing.Size(130, 65)
        Me.UltraLabel33.TabIndex = 2
        Me.UltraLabel33.Text = "Hint!"
        '
        'UltraPictureBox5
        '
        Appearance37.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox5.Appearance = Appearance37
        Me.UltraPictureBox5.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox5.Image = CType(resources.GetObject("UltraPictureBox5.Image"), Object)
        Me.UltraPictureBox5.Location = New System.Drawing.Point(6, 4)
        Me.UltraPictureBox5.Name = "UltraPictureBox5"
        Me.UltraPictureBox5.Size = New System.Drawing.Size(65, 65)
        Me.UltraPictureBox5.TabIndex = 1
        '
        'ubChargeSchool
        '
        Me.ubChargeSchool.Controls.Add(Me.UltraLabel18)
        Me.ubChargeSchool.Controls.Add(Me.txtSchoolFee)
        Me.ubChargeSchool.Controls.Add(Me.optSchoolCharge)
        Me.ubChargeSchool.Location = New System.Drawing.Point(102, 294)
        Me.ubChargeSchool.Name = "ubChargeSchool"
        Me.ubChargeSchool.Size = New System.Drawing.Size(473, 110)
        Me.ubChargeSchool.TabIndex = 49
        Me.ubChargeSchool.Text = "School Charges"
        Me.ubChargeSchool.Visible = False
        '
        'UltraLabel18
        '
        Appearance38.TextHAlignAsString = "Right"
        Me.UltraLabel18.Appearance = Appearance38
        Me.UltraLabel18.Location = New System.Drawing.Point(356, 51)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(37, 19)
        Me.UltraLabel18.TabIndex = 69
        Me.UltraLabel18.Text = "Fee:"
        UltraToolTipInfo32.ToolTipTextFormatted = "Type a description for <br/>the first consent date <br/>box on a pupil record."
        UltraToolTipInfo32.ToolTipTitle = "Consent Date 1 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel18, UltraToolTipInfo32)
        Me.UltraLabel18.Visible = False
        '
        'txtSchoolFee
        '
        Me.txtSchoolFee.Location = New System.Drawing.Point(399, 49)
        Me.txtSchoolFee.Name = "txtSchoolFee"
        Me.txtSchoolFee.Size = New System.Drawing.Size(62, 21)
        Me.txtSchoolFee.TabIndex = 46
        Me.txtSchoolFee.Text = "0.00"
        '
        'optSchoolCharge
        '
        Me.optSchoolCharge.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optSchoolCharge.CheckedIndex = 2
        ValueListItem13.DataValue = "H"
        ValueListItem13.DisplayText = "Charge by Time (Enter charge per hour)"
        ValueListItem14.DataValue = "S"
        ValueListItem14.DisplayText = "Charge by Session (Enter charge for the session)"
        ValueListItem15.DataValue = "P"
        ValueListItem15.DisplayText = "Charge for the Provision (Enter total charge for the set of lessons)"
        Me.optSchoolCharge.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem13, ValueListItem14, ValueListItem15})
        Me.optSchoolCharge.ItemSpacingVertical = 10
        Me.optSchoolCharge.Location = New System.Drawing.Point(7, 27)
        Me.optSchoolCharge.Name = "optSchoolCharge"
        Me.optSchoolCharge.Size = New System.Drawing.Size(386, 77)
        Me.optSchoolCharge.TabIndex = 0
        Me.optSchoolCharge.Text = "Charge for the Provision (Enter total charge for the set of lessons)"
        '
        'chkChargeSchools
        '
        Me.chkChargeSchools.Location = New System.Drawing.Point(79, 268)
        Me.chkChargeSchools.Name = "chkChargeSchools"
        Me.chkChargeSchools.Size = New System.Drawing.Size(506, 20)
        Me.chkChargeSchools.TabIndex = 48
        Me.chkChargeSchools.Text = "Do you charge schools for your time i.e. you provide teaching time to schools and" &
    " charge for this."
        '
        'ubChargePupils
        '
        Me.ubChargePupils.Controls.Add(Me.lblPupilFee)
        Me.ubChargePupils.Controls.Add(Me.txtPupilFee)
        Me.ubChargePupils.Controls.Add(Me.optPupilCharge)
        Me.ubChargePupils.Location = New System.Drawing.Point(102, 152)
        Me.ubChargePupils.Name = "ubChargePupils"
        Me.ubChargePupils.Size = New System.Drawing.Size(473, 110)
        Me.ubChargePupils.TabIndex = 47
        Me.ubChargePupils.Text = "Pupil Charges"
        Me.ubChargePupils.Visible = False
        '
        'lblPupilFee
        '
        Appearance39.TextHAlignAsString = "Right"
        Me.lblPupilFee.Appearance = Appearance39
        Me.lblPupilFee.Location = New System.Drawing.Point(356, 78)
        Me.lblPupilFee.Name = "lblPupilFee"
        Me.lblPupilFee.Size = New System.Drawing.Size(37, 19)
        Me.lblPupilFee.TabIndex = 69
        Me.lblPupilFee.Text = "Fee:"
        UltraToolTipInfo33.ToolTipTextFormatted = "Type a description for <br/>the first consent date <br/>box on a pupil record."
        UltraToolTipInfo33.ToolTipTitle = "Consent Date 1 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblPupilFee, UltraToolTipInfo33)
        Me.lblPupilFee.Visible = False
        '
        'txtPupilFee
        '
        Me.txtPupilFee.Location = New System.Drawing.Point(399, 76)
        Me.txtPupilFee.Name = "txtPupilFee"
        Me.txtPupilFee.Size = New System.Drawing.Size(62, 21)
        Me.txtPupilFee.TabIndex = 46
        Me.txtPupilFee.Text = "0.00"
        '
        'optPupilCharge
        '
        Me.optPupilCharge.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optPupilCharge.CheckedIndex = 2
        ValueListItem16.DataValue = "H"
        ValueListItem16.DisplayText = "Charge by Time (Enter charge per hour)"
        ValueListItem17.DataValue = "S"
        ValueListItem17.DisplayText = "Charge by Session (Enter charge per session)"
        ValueListItem18.DataValue = "P"
        ValueListItem18.DisplayText = "Charge for the Provision (Enter total charge for the set of lessons)"
        Me.optPupilCharge.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem16, ValueListItem17, ValueListItem18})
        Me.optPupilCharge.ItemSpacingVertical = 10
        Me.optPupilCharge.Location = New System.Drawing.Point(7, 27)
        Me.optPupilCharge.Name = "optPupilCharge"
        Me.optPupilCharge.Size = New System.Drawing.Size(386, 77)
        Me.optPupilCharge.TabIndex = 0
        Me.optPupilCharge.Text = "Charge for the Provision (Enter total charge for the set of lessons)"
        UltraToolTipInfo34.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo34.ToolTipTextFormatted")
        UltraToolTipInfo34.ToolTipTitle = "Charge Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optPupilCharge, UltraToolTipInfo34)
        '
        'UltraLabel16
        '
        Appearance40.TextHAlignAsString = "Left"
        Appearance40.TextVAlignAsString = "Middle"
        Me.UltraLabel16.Appearance = Appearance40
        Me.UltraLabel16.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel16.Location = New System.Drawing.Point(79, 59)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(526, 45)
        Me.UltraLabel16.TabIndex = 46
        Me.UltraLabel16.Text = resources.GetString("UltraLabel16.Text")
        '
        'chkChargePupils
        '
        Me.chkChargePupils.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkChargePupils.Location = New System.Drawing.Point(79, 121)
        Me.chkChargePupils.Name = "chkChargePupils"
        Me.chkChargePupils.Size = New System.Drawing.Size(496, 25)
        Me.chkChargePupils.TabIndex = 45
        Me.chkChargePupils.Text = "Do you charge your pupils i.e. Do you charge the pupil/parent directly either for" &
    " the time you teach, each lesson for for a set of lessons."
        '
        'UltraLabel15
        '
        Me.UltraLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.UltraLabel15.Location = New System.Drawing.Point(33, 25)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(156, 28)
        Me.UltraLabel15.TabIndex = 44
        Me.UltraLabel15.Text = "Charges"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraPanel6)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel10)
        Me.UltraTabPageControl4.Controls.Add(Me.chkInstruments)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(858, 410)
        '
        'UltraPanel6
        '
        Me.UltraPanel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance41.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance41.BackColor2 = System.Drawing.Color.White
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Me.UltraPanel6.Appearance = Appearance41
        '
        'UltraPanel6.ClientArea
        '
        Me.UltraPanel6.ClientArea.Controls.Add(Me.UltraLabel34)
        Me.UltraPanel6.ClientArea.Controls.Add(Me.UltraLabel35)
        Me.UltraPanel6.ClientArea.Controls.Add(Me.UltraPictureBox6)
        Me.UltraPanel6.Location = New System.Drawing.Point(641, 27)
        Me.UltraPanel6.Name = "UltraPanel6"
        Me.UltraPanel6.Size = New System.Drawing.Size(212, 393)
        Me.UltraPanel6.TabIndex = 43
        '
        'UltraLabel34
        '
        Me.UltraLabel34.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance42.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel34.Appearance = Appearance42
        Me.UltraLabel34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel34.Location = New System.Drawing.Point(17, 75)
        Me.UltraLabel34.Name = "UltraLabel34"
        Me.UltraLabel34.Size = New System.Drawing.Size(121, 228)
        Me.UltraLabel34.TabIndex = 3
        Me.UltraLabel34.Text = "If you hold a stock of instruments that you want to keep a track of then tick this" &
    " box."
        '
        'UltraLabel35
        '
        Appearance43.BackColor = System.Drawing.Color.Transparent
        Appearance43.ForeColor = System.Drawing.Color.Navy
        Appearance43.TextVAlignAsString = "Middle"
        Me.UltraLabel35.Appearance = Appearance43
        Me.UltraLabel35.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel35.Location = New System.Drawing.Point(71, 4)
        Me.UltraLabel35.Name = "UltraLabel35"
        Me.UltraLabel35.Size = New System.Drawing.Size(130, 65)
        Me.UltraLabel35.TabIndex = 2
        Me.UltraLabel35.Text = "Hint!"
        '
        'UltraPictureBox6
        '
        Appearance44.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox6.Appearance = Appearance44
        Me.UltraPictureBox6.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox6.Image = CType(resources.GetObject("UltraPictureBox6.Image"), Object)
        Me.UltraPictureBox6.Location = New System.Drawing.Point(6, 4)
        Me.UltraPictureBox6.Name = "UltraPictureBox6"
        Me.UltraPictureBox6.Size = New System.Drawing.Size(65, 65)
        Me.UltraPictureBox6.TabIndex = 1
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.UltraLabel10.Location = New System.Drawing.Point(31, 25)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(156, 23)
        Me.UltraLabel10.TabIndex = 42
        Me.UltraLabel10.Text = "Instruments"
        '
        'chkInstruments
        '
        Me.chkInstruments.Location = New System.Drawing.Point(102, 93)
        Me.chkInstruments.Name = "chkInstruments"
        Me.chkInstruments.Size = New System.Drawing.Size(461, 20)
        Me.chkInstruments.TabIndex = 42
        Me.chkInstruments.Text = "Do you hold a stock of instruments to loan or hire to students"
        '
        'UltraTabPageControl14
        '
        Me.UltraTabPageControl14.Controls.Add(Me.UltraPanel7)
        Me.UltraTabPageControl14.Controls.Add(Me.pbxFooterLogo)
        Me.UltraTabPageControl14.Controls.Add(Me.UltraLabel23)
        Me.UltraTabPageControl14.Controls.Add(Me.btnFooterLogo)
        Me.UltraTabPageControl14.Controls.Add(Me.btnDeleteFooterLogo)
        Me.UltraTabPageControl14.Controls.Add(Me.pbxHeaderLogo)
        Me.UltraTabPageControl14.Controls.Add(Me.UltraLabel17)
        Me.UltraTabPageControl14.Controls.Add(Me.btnHeaderLogo)
        Me.UltraTabPageControl14.Controls.Add(Me.btnDeleteHeaderLogo)
        Me.UltraTabPageControl14.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl14.Name = "UltraTabPageControl14"
        Me.UltraTabPageControl14.Size = New System.Drawing.Size(858, 410)
        '
        'UltraPanel7
        '
        Me.UltraPanel7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance45.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance45.BackColor2 = System.Drawing.Color.White
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Me.UltraPanel7.Appearance = Appearance45
        '
        'UltraPanel7.ClientArea
        '
        Me.UltraPanel7.ClientArea.Controls.Add(Me.UltraLabel36)
        Me.UltraPanel7.ClientArea.Controls.Add(Me.UltraLabel37)
        Me.UltraPanel7.ClientArea.Controls.Add(Me.UltraPictureBox7)
        Me.UltraPanel7.Location = New System.Drawing.Point(641, 27)
        Me.UltraPanel7.Name = "UltraPanel7"
        Me.UltraPanel7.Size = New System.Drawing.Size(212, 393)
        Me.UltraPanel7.TabIndex = 116
        '
        'UltraLabel36
        '
        Me.UltraLabel36.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance46.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel36.Appearance = Appearance46
        Me.UltraLabel36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel36.Location = New System.Drawing.Point(19, 75)
        Me.UltraLabel36.Name = "UltraLabel36"
        Me.UltraLabel36.Size = New System.Drawing.Size(118, 228)
        Me.UltraLabel36.TabIndex = 3
        Me.UltraLabel36.Text = resources.GetString("UltraLabel36.Text")
        '
        'UltraLabel37
        '
        Appearance47.BackColor = System.Drawing.Color.Transparent
        Appearance47.ForeColor = System.Drawing.Color.Navy
        Appearance47.TextVAlignAsString = "Middle"
        Me.UltraLabel37.Appearance = Appearance47
        Me.UltraLabel37.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel37.Location = New System.Drawing.Point(71, 4)
        Me.UltraLabel37.Name = "UltraLabel37"
        Me.UltraLabel37.Size = New System.Drawing.Size(130, 65)
        Me.UltraLabel37.TabIndex = 2
        Me.UltraLabel37.Text = "Hint!"
        '
        'UltraPictureBox7
        '
        Appearance48.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox7.Appearance = Appearance48
        Me.UltraPictureBox7.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox7.Image = CType(resources.GetObject("UltraPictureBox7.Image"), Object)
        Me.UltraPictureBox7.Location = New System.Drawing.Point(6, 4)
        Me.UltraPictureBox7.Name = "UltraPictureBox7"
        Me.UltraPictureBox7.Size = New System.Drawing.Size(65, 65)
        Me.UltraPictureBox7.TabIndex = 1
        '
        'pbxFooterLogo
        '
        Me.pbxFooterLogo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbxFooterLogo.BackColor = System.Drawing.Color.Transparent
        Me.pbxFooterLogo.BorderShadowColor = System.Drawing.Color.Empty
        Me.pbxFooterLogo.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.pbxFooterLogo.Location = New System.Drawing.Point(7, 236)
        Me.pbxFooterLogo.Name = "pbxFooterLogo"
        Me.pbxFooterLogo.Size = New System.Drawing.Size(592, 169)
        Me.pbxFooterLogo.TabIndex = 112
        UltraToolTipInfo35.ToolTipText = "Your Footer Image used on such documents as your Invoices"
        UltraToolTipInfo35.ToolTipTitle = "Photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.pbxFooterLogo, UltraToolTipInfo35)
        '
        'UltraLabel23
        '
        Me.UltraLabel23.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.UltraLabel23.Location = New System.Drawing.Point(9, 210)
        Me.UltraLabel23.Name = "UltraLabel23"
        Me.UltraLabel23.Size = New System.Drawing.Size(156, 31)
        Me.UltraLabel23.TabIndex = 115
        Me.UltraLabel23.Text = "Footer Logo"
        '
        'btnFooterLogo
        '
        Me.btnFooterLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFooterLogo.Location = New System.Drawing.Point(605, 236)
        Me.btnFooterLogo.Name = "btnFooterLogo"
        Me.btnFooterLogo.Size = New System.Drawing.Size(29, 23)
        Me.btnFooterLogo.TabIndex = 113
        Me.btnFooterLogo.Text = "...."
        UltraToolTipInfo36.ToolTipTextFormatted = "Click this button to<br/>browse to and import<br/>a stored image."
        UltraToolTipInfo36.ToolTipTitle = "Add Photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFooterLogo, UltraToolTipInfo36)
        '
        'btnDeleteFooterLogo
        '
        Me.btnDeleteFooterLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance49.Image = CType(resources.GetObject("Appearance49.Image"), Object)
        Appearance49.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance49.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnDeleteFooterLogo.Appearance = Appearance49
        Me.btnDeleteFooterLogo.Location = New System.Drawing.Point(607, 265)
        Me.btnDeleteFooterLogo.Name = "btnDeleteFooterLogo"
        Me.btnDeleteFooterLogo.Size = New System.Drawing.Size(28, 23)
        Me.btnDeleteFooterLogo.TabIndex = 114
        UltraToolTipInfo37.ToolTipTextFormatted = "Remove this image."
        UltraToolTipInfo37.ToolTipTitle = "Delete photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnDeleteFooterLogo, UltraToolTipInfo37)
        '
        'pbxHeaderLogo
        '
        Me.pbxHeaderLogo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbxHeaderLogo.BackColor = System.Drawing.Color.Transparent
        Me.pbxHeaderLogo.BorderShadowColor = System.Drawing.Color.Empty
        Me.pbxHeaderLogo.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.pbxHeaderLogo.Location = New System.Drawing.Point(9, 53)
        Me.pbxHeaderLogo.Name = "pbxHeaderLogo"
        Me.pbxHeaderLogo.Size = New System.Drawing.Size(590, 169)
        Me.pbxHeaderLogo.TabIndex = 108
        UltraToolTipInfo38.ToolTipText = "Your Header Logo used on such documents as your Invoices"
        UltraToolTipInfo38.ToolTipTitle = "Photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.pbxHeaderLogo, UltraToolTipInfo38)
        '
        'UltraLabel17
        '
        Me.UltraLabel17.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.UltraLabel17.Location = New System.Drawing.Point(9, 24)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(156, 31)
        Me.UltraLabel17.TabIndex = 111
        Me.UltraLabel17.Text = "Header Logo"
        '
        'btnHeaderLogo
        '
        Me.btnHeaderLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHeaderLogo.Location = New System.Drawing.Point(604, 53)
        Me.btnHeaderLogo.Name = "btnHeaderLogo"
        Me.btnHeaderLogo.Size = New System.Drawing.Size(29, 23)
        Me.btnHeaderLogo.TabIndex = 109
        Me.btnHeaderLogo.Text = "...."
        UltraToolTipInfo39.ToolTipTextFormatted = "Click this button to<br/>browse to and import<br/>a stored image.<br/>"
        UltraToolTipInfo39.ToolTipTitle = "Add Photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnHeaderLogo, UltraToolTipInfo39)
        '
        'btnDeleteHeaderLogo
        '
        Me.btnDeleteHeaderLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance50.Image = CType(resources.GetObject("Appearance50.Image"), Object)
        Appearance50.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance50.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnDeleteHeaderLogo.Appearance = Appearance50
        Me.btnDeleteHeaderLogo.Location = New System.Drawing.Point(605, 82)
        Me.btnDeleteHeaderLogo.Name = "btnDeleteHeaderLogo"
        Me.btnDeleteHeaderLogo.Size = New System.Drawing.Size(28, 23)
        Me.btnDeleteHeaderLogo.TabIndex = 110
        UltraToolTipInfo40.ToolTipTextFormatted = "Remove this image."
        UltraToolTipInfo40.ToolTipTitle = "Delete photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnDeleteHeaderLogo, UltraToolTipInfo40)
        '
        'UltraTabPageControl15
        '
        Me.UltraTabPageControl15.Controls.Add(Me.chkDrama)
        Me.UltraTabPageControl15.Controls.Add(Me.chkDance)
        Me.UltraTabPageControl15.Controls.Add(Me.chkMusic)
        Me.UltraTabPageControl15.Controls.Add(Me.UltraLabel42)
        Me.UltraTabPageControl15.Controls.Add(Me.UltraPanel9)
        Me.UltraTabPageControl15.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl15.Name = "UltraTabPageControl15"
        Me.UltraTabPageControl15.Size = New System.Drawing.Size(858, 410)
        '
        'chkDrama
        '
        Me.chkDrama.Checked = True
        Me.chkDrama.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDrama.Location = New System.Drawing.Point(89, 178)
        Me.chkDrama.Name = "chkDrama"
        Me.chkDrama.Size = New System.Drawing.Size(120, 20)
        Me.chkDrama.TabIndex = 115
        Me.chkDrama.Text = "Drama"
        '
        'chkDance
        '
        Me.chkDance.Checked = True
        Me.chkDance.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDance.Location = New System.Drawing.Point(89, 138)
        Me.chkDance.Name = "chkDance"
        Me.chkDance.Size = New System.Drawing.Size(120, 20)
        Me.chkDance.TabIndex = 114
        Me.chkDance.Text = "Dance"
        '
        'chkMusic
        '
        Me.chkMusic.Checked = True
        Me.chkMusic.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMusic.Location = New System.Drawing.Point(89, 102)
        Me.chkMusic.Name = "chkMusic"
        Me.chkMusic.Size = New System.Drawing.Size(120, 20)
        Me.chkMusic.TabIndex = 113
        Me.chkMusic.Text = "Music"
        '
        'UltraLabel42
        '
        Me.UltraLabel42.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.UltraLabel42.Location = New System.Drawing.Point(19, 31)
        Me.UltraLabel42.Name = "UltraLabel42"
        Me.UltraLabel42.Size = New System.Drawing.Size(418, 31)
        Me.UltraLabel42.TabIndex = 112
        Me.UltraLabel42.Text = "Type of Business"
        '
        'UltraPanel9
        '
        Me.UltraPanel9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance51.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance51.BackColor2 = System.Drawing.Color.White
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Me.UltraPanel9.Appearance = Appearance51
        '
        'UltraPanel9.ClientArea
        '
        Me.UltraPanel9.ClientArea.Controls.Add(Me.UltraLabel40)
        Me.UltraPanel9.ClientArea.Controls.Add(Me.UltraLabel41)
        Me.UltraPanel9.ClientArea.Controls.Add(Me.UltraPictureBox9)
        Me.UltraPanel9.Location = New System.Drawing.Point(640, 27)
        Me.UltraPanel9.Name = "UltraPanel9"
        Me.UltraPanel9.Size = New System.Drawing.Size(212, 377)
        Me.UltraPanel9.TabIndex = 48
        '
        'UltraLabel40
        '
        Me.UltraLabel40.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance52.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel40.Appearance = Appearance52
        Me.UltraLabel40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel40.Location = New System.Drawing.Point(16, 75)
        Me.UltraLabel40.Name = "UltraLabel40"
        Me.UltraLabel40.Size = New System.Drawing.Size(192, 298)
        Me.UltraLabel40.TabIndex = 3
        Me.UltraLabel40.Text = resources.GetString("UltraLabel40.Text")
        '
        'UltraLabel41
        '
        Appearance53.BackColor = System.Drawing.Color.Transparent
        Appearance53.ForeColor = System.Drawing.Color.Navy
        Appearance53.TextVAlignAsString = "Middle"
        Me.UltraLabel41.Appearance = Appearance53
        Me.UltraLabel41.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel41.Location = New System.Drawing.Point(71, 4)
        Me.UltraLabel41.Name = "UltraLabel41"
        Me.UltraLabel41.Size = New System.Drawing.Size(130, 65)
        Me.UltraLabel41.TabIndex = 2
        Me.UltraLabel41.Text = "Hint!"
        '
        'UltraPictureBox9
        '
        Appearance54.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox9.Appearance = Appearance54
        Me.UltraPictureBox9.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox9.Image = CType(resources.GetObject("UltraPictureBox9.Image"), Object)
        Me.UltraPictureBox9.Location = New System.Drawing.Point(6, 4)
        Me.UltraPictureBox9.Name = "UltraPictureBox9"
        Me.UltraPictureBox9.Size = New System.Drawing.Size(65, 65)
        Me.UltraPictureBox9.TabIndex = 1
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.UltraPanel8)
        Me.UltraTabPageControl5.Controls.Add(Me.lblPleaseWait)
        Me.UltraTabPageControl5.Controls.Add(Me.UltraLabel20)
        Me.UltraTabPageControl5.Controls.Add(Me.tcNotes)
        Me.UltraTabPageControl5.Controls.Add(Me.UltraLabel12)
        Me.UltraTabPageControl5.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(858, 410)
        '
        'UltraPanel8
        '
        Me.UltraPanel8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance55.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance55.BackColor2 = System.Drawing.Color.White
        Appearance55.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Me.UltraPanel8.Appearance = Appearance55
        '
        'UltraPanel8.ClientArea
        '
        Me.UltraPanel8.ClientArea.Controls.Add(Me.UltraLabel38)
        Me.UltraPanel8.ClientArea.Controls.Add(Me.UltraLabel39)
        Me.UltraPanel8.ClientArea.Controls.Add(Me.UltraPictureBox8)
        Me.UltraPanel8.Location = New System.Drawing.Point(640, 27)
        Me.UltraPanel8.Name = "UltraPanel8"
        Me.UltraPanel8.Size = New System.Drawing.Size(212, 377)
        Me.UltraPanel8.TabIndex = 47
        '
        'UltraLabel38
        '
        Me.UltraLabel38.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance56.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel38.Appearance = Appearance56
        Me.UltraLabel38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel38.Location = New System.Drawing.Point(17, 75)
        Me.UltraLabel38.Name = "UltraLabel38"
        Me.UltraLabel38.Size = New System.Drawing.Size(191, 298)
        Me.UltraLabel38.TabIndex = 3
        Me.UltraLabel38.Text = resources.GetString("UltraLabel38.Text")
        '
        'UltraLabel39
        '
        Appearance57.BackColor = System.Drawing.Color.Transparent
        Appearance57.ForeColor = System.Drawing.Color.Navy
        Appearance57.TextVAlignAsString = "Middle"
        Me.UltraLabel39.Appearance = Appearance57
        Me.UltraLabel39.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel39.Location = New System.Drawing.Point(71, 4)
        Me.UltraLabel39.Name = "UltraLabel39"
        Me.UltraLabel39.Size = New System.Drawing.Size(130, 65)
        Me.UltraLabel39.TabIndex = 2
        Me.UltraLabel39.Text = "Hint!"
        '
        'UltraPictureBox8
        '
        Appearance58.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox8.Appearance = Appearance58
        Me.UltraPictureBox8.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox8.Image = CType(resources.GetObject("UltraPictureBox8.Image"), Object)
        Me.UltraPictureBox8.Location = New System.Drawing.Point(6, 4)
        Me.UltraPictureBox8.Name = "UltraPictureBox8"
        Me.UltraPictureBox8.Size = New System.Drawing.Size(65, 65)
        Me.UltraPictureBox8.TabIndex = 1
        '
        'lblPleaseWait
        '
        Me.lblPleaseWait.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblPleaseWait.Location = New System.Drawing.Point(35, 365)
        Me.lblPleaseWait.Name = "lblPleaseWait"
        Me.lblPleaseWait.Size = New System.Drawing.Size(649, 23)
        Me.lblPleaseWait.TabIndex = 46
        Me.lblPleaseWait.Text = "Please wait while your database is configured..........."
        Me.lblPleaseWait.Visible = False
        '
        'UltraLabel20
        '
        Me.UltraLabel20.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.UltraLabel20.Location = New System.Drawing.Point(34, 129)
        Me.UltraLabel20.Name = "UltraLabel20"
        Me.UltraLabel20.Size = New System.Drawing.Size(156, 23)
        Me.UltraLabel20.TabIndex = 44
        Me.UltraLabel20.Text = "Notes"
        '
        'tcNotes
        '
        Appearance59.BackColor = System.Drawing.Color.Transparent
        Me.tcNotes.Appearance = Appearance59
        Me.tcNotes.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tcNotes.Controls.Add(Me.UltraTabPageControl8)
        Me.tcNotes.Controls.Add(Me.UltraTabPageControl9)
        Me.tcNotes.Controls.Add(Me.UltraTabPageControl10)
        Me.tcNotes.Controls.Add(Me.UltraTabPageControl11)
        Me.tcNotes.Controls.Add(Me.UltraTabPageControl16)
        Me.tcNotes.Location = New System.Drawing.Point(32, 158)
        Me.tcNotes.Name = "tcNotes"
        Me.tcNotes.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tcNotes.Size = New System.Drawing.Size(592, 201)
        Me.tcNotes.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        Me.tcNotes.TabIndex = 45
        UltraTab3.TabPage = Me.UltraTabPageControl8
        UltraTab3.Text = "tab1"
        UltraTab4.TabPage = Me.UltraTabPageControl9
        UltraTab4.Text = "tab2"
        UltraTab5.TabPage = Me.UltraTabPageControl10
        UltraTab5.Text = "tab3"
        UltraTab6.TabPage = Me.UltraTabPageControl11
        UltraTab6.Text = "tab4"
        UltraTab7.TabPage = Me.UltraTabPageControl16
        UltraTab7.Text = "tab5"
        Me.tcNotes.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab7})
        Me.tcNotes.UseAppStyling = False
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(592, 201)
        '
        'UltraLabel12
        '
        Me.UltraLabel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.UltraLabel12.Location = New System.Drawing.Point(32, 70)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(421, 51)
        Me.UltraLabel12.TabIndex = 44
        Me.UltraLabel12.Text = "You have now completed the entry of your initial settings.  Please click on the f" &
    "inish button to continue."
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.UltraLabel11.Location = New System.Drawing.Point(32, 25)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(156, 23)
        Me.UltraLabel11.TabIndex = 43
        Me.UltraLabel11.Text = "Finish"
        '
        'frmInitialSettings_Fill_Panel
        '
        Me.frmInitialSettings_Fill_Panel.Controls.Add(Me.TabControl)
        Me.frmInitialSettings_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmInitialSettings_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmInitialSettings_Fill_Panel.Location = New System.Drawing.Point(0, 158)
        Me.frmInitialSettings_Fill_Panel.Name = "frmInitialSettings_Fill_Panel"
        Me.frmInitialSettings_Fill_Panel.Size = New System.Drawing.Size(874, 418)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmInitialSettings_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmInitialSettings_Fill_Panel.TabIndex = 0
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.TabControl.Controls.Add(Me.UltraTabPageControl1)
        Me.TabControl.Controls.Add(Me.UltraTabPageControl2)
        Me.TabControl.Controls.Add(Me.UltraTabPageControl3)
        Me.TabControl.Controls.Add(Me.UltraTabPageControl4)
        Me.TabControl.Controls.Add(Me.UltraTabPageControl5)
        Me.TabControl.Controls.Add(Me.UltraTabPageControl6)
        Me.TabControl.Controls.Add(Me.UltraTabPageControl7)
        Me.TabControl.Controls.Add(Me.UltraTabPageControl14)
        Me.TabControl.Controls.Add(Me.UltraTabPageControl15)
        Me.TabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl.Location = New System.Drawing.Point(0, 0)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.TabControl.Size = New System.Drawing.Size(874, 418)
        Me.TabControl.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        Me.TabControl.TabIndex = 0
        UltraTab8.TabPage = Me.UltraTabPageControl1
        UltraTab8.Text = "tab1"
        UltraTab9.TabPage = Me.UltraTabPageControl2
        UltraTab9.Text = "tab2"
        UltraTab10.TabPage = Me.UltraTabPageControl3
        UltraTab10.Text = "tab3"
        UltraTab11.TabPage = Me.UltraTabPageControl6
        UltraTab11.Text = "tab6"
        UltraTab12.TabPage = Me.UltraTabPageControl7
        UltraTab12.Text = "tab7"
        UltraTab13.TabPage = Me.UltraTabPageControl4
        UltraTab13.Text = "tab4"
        UltraTab14.TabPage = Me.UltraTabPageControl14
        UltraTab14.Text = "tab8"
        UltraTab15.TabPage = Me.UltraTabPageControl15
        UltraTab15.Text = "tab9"
        UltraTab16.TabPage = Me.UltraTabPageControl5
        UltraTab16.Text = "tab5"
        Me.TabControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab8, UltraTab9, UltraTab10, UltraTab11, UltraTab12, UltraTab13, UltraTab14, UltraTab15, UltraTab16})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(874, 418)
        '
        '_frmInitialSettings_Toolbars_Dock_Area_Left
        '
        Me._frmInitialSettings_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmInitialSettings_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmInitialSettings_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmInitialSettings_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmInitialSettings_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 158)
        Me._frmInitialSettings_Toolbars_Dock_Area_Left.Name = "_frmInitialSettings_Toolbars_Dock_Area_Left"
        Me._frmInitialSettings_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 418)
        Me._frmInitialSettings_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "File"
        ButtonTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.IsFirstInGroup = True
        ButtonTool3.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Appearance60.Image = CType(resources.GetObject("Appearance60.Image"), Object)
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance60
        ButtonTool5.SharedPropsInternal.Caption = "Finish"
        Appearance61.Image = CType(resources.GetObject("Appearance61.Image"), Object)
        ButtonTool6.SharedPropsInternal.AppearancesLarge.Appearance = Appearance61
        ButtonTool6.SharedPropsInternal.Caption = "Quit"
        Appearance62.Image = CType(resources.GetObject("Appearance62.Image"), Object)
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance62
        ButtonTool7.SharedPropsInternal.Caption = "Previous"
        Appearance63.Image = CType(resources.GetObject("Appearance63.Image"), Object)
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance63
        ButtonTool8.SharedPropsInternal.Caption = "Next"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8})
        '
        '_frmInitialSettings_Toolbars_Dock_Area_Right
        '
        Me._frmInitialSettings_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmInitialSettings_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmInitialSettings_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmInitialSettings_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmInitialSettings_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(874, 158)
        Me._frmInitialSettings_Toolbars_Dock_Area_Right.Name = "_frmInitialSettings_Toolbars_Dock_Area_Right"
        Me._frmInitialSettings_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 418)
        Me._frmInitialSettings_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_frmInitialSettings_Toolbars_Dock_Area_Top
        '
        Me._frmInitialSettings_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmInitialSettings_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmInitialSettings_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmInitialSettings_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmInitialSettings_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmInitialSettings_Toolbars_Dock_Area_Top.Name = "_frmInitialSettings_Toolbars_Dock_Area_Top"
        Me._frmInitialSettings_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(874, 158)
        Me._frmInitialSettings_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmInitialSettings_Toolbars_Dock_Area_Bottom
        '
        Me._frmInitialSettings_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmInitialSettings_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmInitialSettings_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmInitialSettings_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmInitialSettings_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 576)
        Me._frmInitialSettings_Toolbars_Dock_Area_Bottom.Name = "_frmInitialSettings_Toolbars_Dock_Area_Bottom"
        Me._frmInitialSettings_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(874, 0)
        Me._frmInitialSettings_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'frmDatabaseSetupWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(874, 576)
        Me.ControlBox = False
        Me.Controls.Add(Me.frmInitialSettings_Fill_Panel)
        Me.Controls.Add(Me._frmInitialSettings_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmInitialSettings_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmInitialSettings_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmInitialSettings_Toolbars_Dock_Area_Top)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmDatabaseSetupWizard"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Initial Settings"
        Me.Controls.SetChildIndex(Me._frmInitialSettings_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._frmInitialSettings_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmInitialSettings_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmInitialSettings_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmInitialSettings_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl12.ResumeLayout(False)
        CType(Me.chkOngoing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchoolTerms, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl13.ResumeLayout(False)
        Me.UltraTabPageControl13.PerformLayout()
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.UltraTabPageControl10.ResumeLayout(False)
        Me.UltraTabPageControl11.ResumeLayout(False)
        Me.UltraTabPageControl16.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        Me.UltraPanel2.ClientArea.ResumeLayout(False)
        Me.UltraPanel2.ResumeLayout(False)
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddressLine2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddressLine1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCounty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCountry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEMailAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBusinessName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLastName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMiddleName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFirstName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        Me.UltraPanel3.ClientArea.ResumeLayout(False)
        Me.UltraPanel3.ResumeLayout(False)
        CType(Me.tcProvisionType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcProvisionType.ResumeLayout(False)
        CType(Me.dgProvisionPeriods, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bstblProvisionPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNumberOfTerms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAcademicYearStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        Me.UltraPanel4.ClientArea.ResumeLayout(False)
        Me.UltraPanel4.ResumeLayout(False)
        CType(Me.txtActivity4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtActivity3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtActivity2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtActivity1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl7.ResumeLayout(False)
        Me.UltraPanel5.ClientArea.ResumeLayout(False)
        Me.UltraPanel5.ResumeLayout(False)
        CType(Me.ubChargeSchool, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ubChargeSchool.ResumeLayout(False)
        Me.ubChargeSchool.PerformLayout()
        CType(Me.txtSchoolFee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSchoolCharge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChargeSchools, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ubChargePupils, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ubChargePupils.ResumeLayout(False)
        Me.ubChargePupils.PerformLayout()
        CType(Me.txtPupilFee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPupilCharge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChargePupils, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraPanel6.ClientArea.ResumeLayout(False)
        Me.UltraPanel6.ResumeLayout(False)
        CType(Me.chkInstruments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl14.ResumeLayout(False)
        Me.UltraPanel7.ClientArea.ResumeLayout(False)
        Me.UltraPanel7.ResumeLayout(False)
        Me.UltraTabPageControl15.ResumeLayout(False)
        CType(Me.chkDrama, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMusic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel9.ClientArea.ResumeLayout(False)
        Me.UltraPanel9.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraPanel8.ClientArea.ResumeLayout(False)
        Me.UltraPanel8.ResumeLayout(False)
        CType(Me.tcNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcNotes.ResumeLayout(False)
        Me.frmInitialSettings_Fill_Panel.ResumeLayout(False)
        CType(Me.TabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl.ResumeLayout(False)
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
