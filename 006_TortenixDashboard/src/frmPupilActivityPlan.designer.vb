Partial Class frmPupilActivityPlan
    Inherits Tortenix.CoreV4.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select whether the venue is a school or centre and select the relevant venue from " & _
                "the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Room", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Rooms", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblProvision", -1)
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionDsc")
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Provision")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlan")
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionPeriod")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EndDate")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MaxSessions")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilCount")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueRoom")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionCost")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiscountPercentage")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityPlan")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProvisionPeriod")
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblVenueRoom")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilProvisions")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchedules")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NoOfSessions", 0)
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderedDuration", 1)
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherDuration", 2)
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Teacher", 3)
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionDuration", 4)
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Unit", 5)
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDay", 6, 30944764)
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartTime", 7)
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(30944764)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to auto diarise the activity plan", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Select a Provision Type.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4444 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance485 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant billing type from the menu", Infragistics.Win.ToolTipImage.[Default], "Select a Provision Type.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Select a Provision Type.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant activity from the menu", Infragistics.Win.ToolTipImage.[Default], "Activity", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select an Activity.", Infragistics.Win.ToolTipImage.[Default], "Activity", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant provision type from the menu", Infragistics.Win.ToolTipImage.[Default], "Select a Provision Type.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick the box to include a coach trip and select the coach trip from the menus", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Subject", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click button to create a new direct debit", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2809 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Subject", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Subsidy", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Start Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Subsidy", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2708 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Start Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter relevant notes for the activity plan", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2807 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Subsidy", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPupilActivityPlan))
        Dim Appearance162 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Subsidy", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2806 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Start Assessment", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2805 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Start Assessment", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2804 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Find Payer...", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2799 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2803 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2802 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Find Pupil...", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10000 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2800 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance228 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2801 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2798 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Frequency", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2797 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the frequency of the activity plan", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20099 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Daily", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20101 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Bi-Weekly", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20100 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Weekly", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2796 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Monthly", Infragistics.Win.DefaultableBoolean.[Default])
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("File")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateAndClose")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateAndNew")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddSingleProvision")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteProvision")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateAndClose")
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Status As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("Status")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateAndNew")
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AddProvisionforEachTerm As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddProvisionforEachTerm")
        Dim AddSingleProvision As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddSingleProvision")
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DeleteProvision As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteProvision")
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AddProvisionForOneTerm As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("AddProvisionForOneTerm")
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.gbxVenue = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TortenixVenue1 = New TortenixVenue()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cbxCentreRoom = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.ChkCentreRoom = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dgProvision = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsProvision = New System.Windows.Forms.BindingSource(Me.components)
        Me.pnlActivity = New System.Windows.Forms.Panel()
        Me.chkAutoDiarise = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblProvisionType = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxActivity = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.tcVenue = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.cbxProvisionType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TortenixCoachRoute1 = New TortenixCoachRoute()
        Me.BorderLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnNewDirectDebit = New Infragistics.Win.Misc.UltraButton()
        Me.cbxSubject = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxDirectDebit = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblStartDate = New Infragistics.Win.Misc.UltraLabel()
        Me.chkDirectDebit = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dtpStartDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.txtNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxTuitionRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkTuitionRemission = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxSubsidy = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkSubsidy = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblActivityRate = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblAssessment = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxAssessment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.pnlPayer = New System.Windows.Forms.Panel()
        Me.btnFindPayer = New Infragistics.Win.Misc.UltraButton()
        Me.txtPayerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPayerAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnFindPupil = New Infragistics.Win.Misc.UltraButton()
        Me.txtPupilAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPupilName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.gbxFrequency = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel1 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.rdoDaily = New System.Windows.Forms.RadioButton()
        Me.rdoBiWeekly = New System.Windows.Forms.RadioButton()
        Me.rdoWeekly = New System.Windows.Forms.RadioButton()
        Me.rdoMonthly = New System.Windows.Forms.RadioButton()
        Me.lblTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel = New System.Windows.Forms.Panel()
        Me._frmActivityPlan_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmActivityPlan_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmActivityPlan_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.gbxVenue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxVenue.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.cbxCentreRoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkCentreRoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgProvision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsProvision, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlActivity.SuspendLayout()
        CType(Me.chkAutoDiarise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcVenue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcVenue.SuspendLayout()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDirectDebit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDirectDebit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTuitionRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTuitionRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAssessment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPayer.SuspendLayout()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxFrequency.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel1.SuspendLayout()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxTeacher
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxTeacher.DisplayLayout.Appearance = Appearance1
        Me.cbxTeacher.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxTeacher.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.cbxTeacher.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance2.BackColor2 = System.Drawing.SystemColors.Control
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.PromptAppearance = Appearance2
        Me.cbxTeacher.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxTeacher.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxTeacher.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance12.BackColor = System.Drawing.SystemColors.Highlight
        Appearance12.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxTeacher.DisplayLayout.Override.ActiveRowAppearance = Appearance12
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Appearance6.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxTeacher.DisplayLayout.Override.CellAppearance = Appearance6
        Me.cbxTeacher.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxTeacher.DisplayLayout.Override.CellPadding = 0
        Appearance8.BackColor = System.Drawing.SystemColors.Control
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.GroupByRowAppearance = Appearance8
        Appearance9.TextHAlignAsString = "Left"
        Me.cbxTeacher.DisplayLayout.Override.HeaderAppearance = Appearance9
        Me.cbxTeacher.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxTeacher.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Me.cbxTeacher.DisplayLayout.Override.RowAppearance = Appearance10
        Me.cbxTeacher.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxTeacher.DisplayLayout.Override.TemplateAddRowAppearance = Appearance11
        Me.cbxTeacher.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxTeacher.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxTeacher.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(574, 353)
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(184, 22)
        Me.cbxTeacher.TabIndex = 55
        Me.cbxTeacher.Visible = False
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.gbxVenue)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(353, 114)
        '
        'gbxVenue
        '
        Appearance13.BackColor = System.Drawing.Color.Transparent
        Me.gbxVenue.Appearance = Appearance13
        Me.gbxVenue.Controls.Add(Me.TortenixVenue1)
        Me.gbxVenue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxVenue.Location = New System.Drawing.Point(0, 0)
        Me.gbxVenue.Name = "gbxVenue"
        Me.gbxVenue.Size = New System.Drawing.Size(353, 114)
        Me.gbxVenue.TabIndex = 138
        Me.gbxVenue.Text = "Venue"
        '
        'TortenixVenue1
        '
        Me.TortenixVenue1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixVenue1.Location = New System.Drawing.Point(3, 16)
        Me.TortenixVenue1.Name = "TortenixVenue1"
        Me.TortenixVenue1.SelectedVenueDsc = ""
        Me.TortenixVenue1.SelectedVenueRoom = Nothing
        Me.TortenixVenue1.SelectedVenueType = "S"
        Me.TortenixVenue1.SelectedVenueTypeId = New System.Nullable(Of System.Guid)(New System.Guid("00000000-0000-0000-0000-000000000000"))
        Me.TortenixVenue1.Size = New System.Drawing.Size(347, 95)
        Me.TortenixVenue1.TabIndex = 18
        UltraToolTipInfo44.ToolTipText = "Select whether the venue is a school or centre and select the relevant venue from" & _
            " the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixVenue1, UltraToolTipInfo44)
        Me.TortenixVenue1.VenueOptional = False
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.cbxCentreRoom)
        Me.UltraTabPageControl2.Controls.Add(Me.ChkCentreRoom)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(353, 114)
        '
        'cbxCentreRoom
        '
        Me.cbxCentreRoom.LimitToList = True
        Me.cbxCentreRoom.Location = New System.Drawing.Point(87, 2)
        Me.cbxCentreRoom.Name = "cbxCentreRoom"
        Me.cbxCentreRoom.Size = New System.Drawing.Size(213, 22)
        Me.cbxCentreRoom.TabIndex = 174
        UltraToolTipInfo1.ToolTipTextFormatted = "If this lessons takes place in a specific Room, tick the box and select a room fr" & _
            "om the list."
        UltraToolTipInfo1.ToolTipTitle = "Room"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCentreRoom, UltraToolTipInfo1)
        Me.cbxCentreRoom.Visible = False
        '
        'ChkCentreRoom
        '
        Appearance68.TextHAlignAsString = "Right"
        Me.ChkCentreRoom.Appearance = Appearance68
        Me.ChkCentreRoom.BackColor = System.Drawing.Color.Transparent
        Me.ChkCentreRoom.BackColorInternal = System.Drawing.Color.Transparent
        Me.ChkCentreRoom.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCentreRoom.Location = New System.Drawing.Point(1, 6)
        Me.ChkCentreRoom.Name = "ChkCentreRoom"
        Me.ChkCentreRoom.Size = New System.Drawing.Size(80, 18)
        Me.ChkCentreRoom.TabIndex = 173
        Me.ChkCentreRoom.Text = "Room"
        UltraToolTipInfo2.ToolTipTextFormatted = "If this lessons takes place in a specific Room, tick the box and select a room fr" & _
            "om the list."
        UltraToolTipInfo2.ToolTipTitle = "Rooms"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChkCentreRoom, UltraToolTipInfo2)
        '
        'dgProvision
        '
        Me.dgProvision.DataSource = Me.bsProvision
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Appearance55.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgProvision.DisplayLayout.Appearance = Appearance55
        Me.dgProvision.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn6.Header.Caption = "Provision/Term"
        UltraGridColumn6.Header.VisiblePosition = 0
        UltraGridColumn1.Header.VisiblePosition = 4
        UltraGridColumn1.Hidden = True
        UltraGridColumn44.Header.VisiblePosition = 6
        UltraGridColumn44.Hidden = True
        UltraGridColumn54.Header.VisiblePosition = 8
        UltraGridColumn54.Hidden = True
        UltraGridColumn7.Header.Caption = "From Date"
        UltraGridColumn7.Header.VisiblePosition = 1
        UltraGridColumn10.Header.Caption = "To Date"
        UltraGridColumn10.Header.VisiblePosition = 2
        UltraGridColumn8.Header.VisiblePosition = 14
        UltraGridColumn8.Hidden = True
        UltraGridColumn11.Header.VisiblePosition = 16
        UltraGridColumn11.Hidden = True
        UltraGridColumn41.Header.VisiblePosition = 18
        UltraGridColumn41.Hidden = True
        UltraGridColumn49.Header.VisiblePosition = 19
        UltraGridColumn49.Hidden = True
        UltraGridColumn42.Header.VisiblePosition = 10
        UltraGridColumn53.Header.VisiblePosition = 11
        UltraGridColumn4.Header.VisiblePosition = 20
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.Header.VisiblePosition = 21
        UltraGridColumn5.Hidden = True
        UltraGridColumn57.Header.VisiblePosition = 22
        UltraGridColumn57.Hidden = True
        UltraGridColumn13.Header.VisiblePosition = 24
        UltraGridColumn45.Header.VisiblePosition = 25
        UltraGridColumn12.Header.VisiblePosition = 23
        UltraGridColumn12.Hidden = True
        UltraGridColumn29.DataType = GetType(Short)
        UltraGridColumn29.Header.Caption = "Ses"
        UltraGridColumn29.Header.VisiblePosition = 3
        UltraGridColumn29.MaskInput = "nnnnn"
        UltraGridColumn29.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.IntegerWithSpin
        UltraGridColumn29.Width = 36
        UltraGridColumn51.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        UltraGridColumn51.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn51.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn51.DataType = GetType(Integer)
        UltraGridColumn51.Header.Caption = "Tot Dur"
        UltraGridColumn51.Header.ToolTipText = "Ordered Duration"
        UltraGridColumn51.Header.VisiblePosition = 7
        UltraGridColumn51.MaskInput = "nnnnn"
        UltraGridColumn51.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        UltraGridColumn51.Width = 77
        UltraGridColumn26.DataType = GetType(Integer)
        UltraGridColumn26.Header.Caption = "Teacher Duration"
        UltraGridColumn26.Header.VisiblePosition = 9
        UltraGridColumn26.Hidden = True
        UltraGridColumn26.MaskInput = "nnnnn"
        UltraGridColumn26.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.IntegerWithSpin
        UltraGridColumn28.DataType = GetType(System.Guid)
        UltraGridColumn28.EditorComponent = Me.cbxTeacher
        UltraGridColumn28.Header.VisiblePosition = 17
        UltraGridColumn28.Width = 131
        UltraGridColumn24.DataType = GetType(Integer)
        UltraGridColumn24.Header.Caption = "Dur"
        UltraGridColumn24.Header.VisiblePosition = 5
        UltraGridColumn24.MaskInput = "nnnnn"
        UltraGridColumn24.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.IntegerWithSpin
        UltraGridColumn24.Width = 41
        UltraGridColumn9.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        UltraGridColumn9.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn9.Header.Caption = "Sales Unit"
        UltraGridColumn9.Header.VisiblePosition = 12
        UltraGridColumn9.Hidden = True
        UltraGridColumn9.Width = 61
        UltraGridColumn25.DataType = GetType(Byte)
        UltraGridColumn25.Header.Caption = "Day"
        UltraGridColumn25.Header.VisiblePosition = 13
        UltraGridColumn25.MaxValue = CType(7, Byte)
        UltraGridColumn25.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDown
        UltraGridColumn27.DataType = GetType(Date)
        UltraGridColumn27.Header.Caption = "Time"
        UltraGridColumn27.Header.VisiblePosition = 15
        UltraGridColumn27.MaskInput = "{time}"
        UltraGridColumn27.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
        UltraGridColumn27.Width = 48
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn6, UltraGridColumn1, UltraGridColumn44, UltraGridColumn54, UltraGridColumn7, UltraGridColumn10, UltraGridColumn8, UltraGridColumn11, UltraGridColumn41, UltraGridColumn49, UltraGridColumn42, UltraGridColumn53, UltraGridColumn4, UltraGridColumn5, UltraGridColumn57, UltraGridColumn13, UltraGridColumn45, UltraGridColumn12, UltraGridColumn29, UltraGridColumn51, UltraGridColumn26, UltraGridColumn28, UltraGridColumn24, UltraGridColumn9, UltraGridColumn25, UltraGridColumn27})
        Me.dgProvision.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgProvision.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgProvision.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.dgProvision.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgProvision.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.dgProvision.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgProvision.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.dgProvision.DisplayLayout.MaxBandDepth = 1
        Me.dgProvision.DisplayLayout.MaxColScrollRegions = 1
        Me.dgProvision.DisplayLayout.MaxRowScrollRegions = 1
        Me.dgProvision.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgProvision.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgProvision.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Me.dgProvision.DisplayLayout.Override.CardAreaAppearance = Appearance17
        Appearance18.BorderColor = System.Drawing.Color.Silver
        Appearance18.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgProvision.DisplayLayout.Override.CellAppearance = Appearance18
        Me.dgProvision.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgProvision.DisplayLayout.Override.CellPadding = 0
        Appearance19.BackColor = System.Drawing.SystemColors.Control
        Appearance19.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance19.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance19.BorderColor = System.Drawing.SystemColors.Window
        Me.dgProvision.DisplayLayout.Override.GroupByRowAppearance = Appearance19
        Appearance20.TextHAlignAsString = "Left"
        Me.dgProvision.DisplayLayout.Override.HeaderAppearance = Appearance20
        Me.dgProvision.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgProvision.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Me.dgProvision.DisplayLayout.Override.RowAppearance = Appearance21
        Me.dgProvision.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance22.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgProvision.DisplayLayout.Override.TemplateAddRowAppearance = Appearance22
        Me.dgProvision.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgProvision.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        ValueList1.Key = "vlWeekDays"
        ValueListItem1.DataValue = CType(1, Byte)
        ValueListItem1.DisplayText = "Sun"
        ValueListItem2.DataValue = CType(2, Byte)
        ValueListItem2.DisplayText = "Mon"
        ValueListItem3.DataValue = CType(3, Byte)
        ValueListItem3.DisplayText = "Tue"
        ValueListItem4.DataValue = CType(4, Byte)
        ValueListItem4.DisplayText = "Wed"
        ValueListItem5.DataValue = CType(5, Byte)
        ValueListItem5.DisplayText = "Thu"
        ValueListItem6.DataValue = CType(6, Byte)
        ValueListItem6.DisplayText = "Fri"
        ValueListItem7.DataValue = CType(7, Byte)
        ValueListItem7.DisplayText = "Sat"
        ValueListItem8.DataValue = CType(0, Byte)
        ValueListItem8.DisplayText = "---"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8})
        Me.dgProvision.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1})
        Me.dgProvision.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgProvision.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgProvision.Location = New System.Drawing.Point(0, 325)
        Me.dgProvision.Name = "dgProvision"
        Me.dgProvision.Size = New System.Drawing.Size(1024, 184)
        Me.dgProvision.TabIndex = 24
        Me.dgProvision.Text = "UltraGrid1"
        '
        'bsProvision
        '
        Me.bsProvision.DataSource = GetType(Tortenix.DataObject.Models.tblProvision)
        '
        'pnlActivity
        '
        Me.pnlActivity.Controls.Add(Me.chkAutoDiarise)
        Me.pnlActivity.Controls.Add(Me.UltraLabel2)
        Me.pnlActivity.Controls.Add(Me.cbxBillingType)
        Me.pnlActivity.Controls.Add(Me.lblProvisionType)
        Me.pnlActivity.Controls.Add(Me.cbxActivity)
        Me.pnlActivity.Controls.Add(Me.UltraLabel1)
        Me.pnlActivity.Controls.Add(Me.tcVenue)
        Me.pnlActivity.Controls.Add(Me.cbxProvisionType)
        Me.pnlActivity.Controls.Add(Me.TortenixCoachRoute1)
        Me.pnlActivity.Controls.Add(Me.BorderLabel13)
        Me.pnlActivity.Controls.Add(Me.btnNewDirectDebit)
        Me.pnlActivity.Controls.Add(Me.cbxSubject)
        Me.pnlActivity.Controls.Add(Me.cbxDirectDebit)
        Me.pnlActivity.Controls.Add(Me.lblStartDate)
        Me.pnlActivity.Controls.Add(Me.chkDirectDebit)
        Me.pnlActivity.Controls.Add(Me.dtpStartDate)
        Me.pnlActivity.Controls.Add(Me.txtNotes)
        Me.pnlActivity.Controls.Add(Me.UltraLabel3)
        Me.pnlActivity.Controls.Add(Me.cbxTuitionRemission)
        Me.pnlActivity.Controls.Add(Me.chkTuitionRemission)
        Me.pnlActivity.Controls.Add(Me.cbxSubsidy)
        Me.pnlActivity.Controls.Add(Me.chkSubsidy)
        Me.pnlActivity.Controls.Add(Me.lblActivityRate)
        Me.pnlActivity.Controls.Add(Me.cbxActivityRate)
        Me.pnlActivity.Controls.Add(Me.lblAssessment)
        Me.pnlActivity.Controls.Add(Me.cbxAssessment)
        Me.pnlActivity.Controls.Add(Me.pnlPayer)
        Me.pnlActivity.Controls.Add(Me.btnFindPupil)
        Me.pnlActivity.Controls.Add(Me.txtPupilAddress)
        Me.pnlActivity.Controls.Add(Me.txtPupilName)
        Me.pnlActivity.Controls.Add(Me.gbxFrequency)
        Me.pnlActivity.Controls.Add(Me.lblTitle)
        Me.pnlActivity.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlActivity.Location = New System.Drawing.Point(0, 0)
        Me.pnlActivity.Name = "pnlActivity"
        Me.pnlActivity.Size = New System.Drawing.Size(1024, 325)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlActivity, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlActivity.TabIndex = 52
        '
        'chkAutoDiarise
        '
        Appearance23.TextHAlignAsString = "Right"
        Me.chkAutoDiarise.Appearance = Appearance23
        Me.chkAutoDiarise.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAutoDiarise.Location = New System.Drawing.Point(557, 283)
        Me.chkAutoDiarise.Name = "chkAutoDiarise"
        Me.chkAutoDiarise.Size = New System.Drawing.Size(92, 20)
        Me.chkAutoDiarise.TabIndex = 19
        Me.chkAutoDiarise.Text = "Auto Diarise"
        UltraToolTipInfo31.ToolTipText = "Tick to auto diarise the activity plan"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAutoDiarise, UltraToolTipInfo31)
        '
        'UltraLabel2
        '
        Appearance36.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance36
        Me.UltraLabel2.Location = New System.Drawing.Point(208, 68)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(89, 23)
        Me.UltraLabel2.TabIndex = 204
        Me.UltraLabel2.Text = "Billing Type:"
        UltraToolTipInfo41.ToolTipTextFormatted = "Provision Type"
        UltraToolTipInfo41.ToolTipTitle = "Select a Provision Type."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel2, UltraToolTipInfo41)
        '
        'cbxBillingType
        '
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxBillingType.DisplayLayout.Appearance = Appearance30
        Me.cbxBillingType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxBillingType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance24.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance24.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.GroupByBox.Appearance = Appearance24
        Appearance25.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance25
        Me.cbxBillingType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4444.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4444.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4444.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4444.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingType.DisplayLayout.GroupByBox.PromptAppearance = Appearance4444
        Me.cbxBillingType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxBillingType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxBillingType.DisplayLayout.Override.ActiveCellAppearance = Appearance27
        Appearance28.BackColor = System.Drawing.SystemColors.Highlight
        Appearance28.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxBillingType.DisplayLayout.Override.ActiveRowAppearance = Appearance28
        Me.cbxBillingType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxBillingType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance485.BackColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.Override.CardAreaAppearance = Appearance485
        Appearance51.BorderColor = System.Drawing.Color.Silver
        Appearance51.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxBillingType.DisplayLayout.Override.CellAppearance = Appearance51
        Me.cbxBillingType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxBillingType.DisplayLayout.Override.CellPadding = 0
        Appearance26.BackColor = System.Drawing.SystemColors.Control
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.Override.GroupByRowAppearance = Appearance26
        Appearance107.TextHAlignAsString = "Left"
        Me.cbxBillingType.DisplayLayout.Override.HeaderAppearance = Appearance107
        Me.cbxBillingType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxBillingType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Appearance34.BorderColor = System.Drawing.Color.Silver
        Me.cbxBillingType.DisplayLayout.Override.RowAppearance = Appearance34
        Me.cbxBillingType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance113.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxBillingType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance113
        Me.cbxBillingType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxBillingType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxBillingType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxBillingType.LimitToList = True
        Me.cbxBillingType.Location = New System.Drawing.Point(303, 64)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(213, 22)
        Me.cbxBillingType.TabIndex = 4
        UltraToolTipInfo42.ToolTipText = "Select the relevant billing type from the menu"
        UltraToolTipInfo42.ToolTipTitle = "Select a Provision Type."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo42)
        '
        'lblProvisionType
        '
        Appearance108.TextHAlignAsString = "Right"
        Me.lblProvisionType.Appearance = Appearance108
        Me.lblProvisionType.Location = New System.Drawing.Point(208, 40)
        Me.lblProvisionType.Name = "lblProvisionType"
        Me.lblProvisionType.Size = New System.Drawing.Size(89, 23)
        Me.lblProvisionType.TabIndex = 58
        Me.lblProvisionType.Text = "Provision Type:"
        UltraToolTipInfo43.ToolTipTextFormatted = "Provision Type"
        UltraToolTipInfo43.ToolTipTitle = "Select a Provision Type."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblProvisionType, UltraToolTipInfo43)
        '
        'cbxActivity
        '
        Appearance62.BackColor = System.Drawing.SystemColors.Window
        Appearance62.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxActivity.DisplayLayout.Appearance = Appearance62
        Me.cbxActivity.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxActivity.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance29.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivity.DisplayLayout.GroupByBox.Appearance = Appearance29
        Appearance95.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivity.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance95
        Me.cbxActivity.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance114.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance114.BackColor2 = System.Drawing.SystemColors.Control
        Appearance114.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance114.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivity.DisplayLayout.GroupByBox.PromptAppearance = Appearance114
        Me.cbxActivity.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxActivity.DisplayLayout.MaxRowScrollRegions = 1
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Appearance40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxActivity.DisplayLayout.Override.ActiveCellAppearance = Appearance40
        Appearance11111.BackColor = System.Drawing.SystemColors.Highlight
        Appearance11111.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxActivity.DisplayLayout.Override.ActiveRowAppearance = Appearance11111
        Me.cbxActivity.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxActivity.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Me.cbxActivity.DisplayLayout.Override.CardAreaAppearance = Appearance43
        Appearance42.BorderColor = System.Drawing.Color.Silver
        Appearance42.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxActivity.DisplayLayout.Override.CellAppearance = Appearance42
        Me.cbxActivity.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxActivity.DisplayLayout.Override.CellPadding = 0
        Appearance41.BackColor = System.Drawing.SystemColors.Control
        Appearance41.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance41.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance41.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivity.DisplayLayout.Override.GroupByRowAppearance = Appearance41
        Appearance48.TextHAlignAsString = "Left"
        Me.cbxActivity.DisplayLayout.Override.HeaderAppearance = Appearance48
        Me.cbxActivity.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxActivity.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Me.cbxActivity.DisplayLayout.Override.RowAppearance = Appearance33
        Me.cbxActivity.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance49.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxActivity.DisplayLayout.Override.TemplateAddRowAppearance = Appearance49
        Me.cbxActivity.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxActivity.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxActivity.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxActivity.Location = New System.Drawing.Point(303, 91)
        Me.cbxActivity.Name = "cbxActivity"
        Me.cbxActivity.Size = New System.Drawing.Size(213, 22)
        Me.cbxActivity.TabIndex = 5
        UltraToolTipInfo34.ToolTipText = "Select the relevant activity from the menu"
        UltraToolTipInfo34.ToolTipTitle = "Activity"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivity, UltraToolTipInfo34)
        '
        'UltraLabel1
        '
        Appearance63.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance63
        Me.UltraLabel1.Location = New System.Drawing.Point(218, 93)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(79, 23)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Activity:"
        UltraToolTipInfo35.ToolTipText = "Select an Activity."
        UltraToolTipInfo35.ToolTipTitle = "Activity"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo35)
        '
        'tcVenue
        '
        Appearance64.BackColor = System.Drawing.Color.Transparent
        Appearance64.BackColor2 = System.Drawing.Color.Transparent
        Me.tcVenue.Appearance = Appearance64
        Me.tcVenue.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcVenue.Controls.Add(Me.UltraTabPageControl1)
        Me.tcVenue.Controls.Add(Me.UltraTabPageControl2)
        Me.tcVenue.Location = New System.Drawing.Point(568, 167)
        Me.tcVenue.Name = "tcVenue"
        Me.tcVenue.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcVenue.Size = New System.Drawing.Size(353, 114)
        Me.tcVenue.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio2005
        Me.tcVenue.TabIndex = 202
        UltraTab1.Key = "TeacherVenue"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "TeacherVenue"
        UltraTab2.Key = "CentreRoom"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "CentreRoom"
        Me.tcVenue.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tcVenue.UseAppStyling = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(353, 114)
        '
        'cbxProvisionType
        '
        Appearance87.BackColor = System.Drawing.SystemColors.Window
        Appearance87.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxProvisionType.DisplayLayout.Appearance = Appearance87
        Me.cbxProvisionType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxProvisionType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance46.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance46.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance46.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxProvisionType.DisplayLayout.GroupByBox.Appearance = Appearance46
        Appearance47.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxProvisionType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance47
        Me.cbxProvisionType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance65.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance65.BackColor2 = System.Drawing.SystemColors.Control
        Appearance65.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance65.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxProvisionType.DisplayLayout.GroupByBox.PromptAppearance = Appearance65
        Me.cbxProvisionType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxProvisionType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxProvisionType.DisplayLayout.Override.ActiveCellAppearance = Appearance39
        Appearance88.BackColor = System.Drawing.SystemColors.Highlight
        Appearance88.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxProvisionType.DisplayLayout.Override.ActiveRowAppearance = Appearance88
        Me.cbxProvisionType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxProvisionType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Me.cbxProvisionType.DisplayLayout.Override.CardAreaAppearance = Appearance38
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Appearance44.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxProvisionType.DisplayLayout.Override.CellAppearance = Appearance44
        Me.cbxProvisionType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxProvisionType.DisplayLayout.Override.CellPadding = 0
        Appearance45.BackColor = System.Drawing.SystemColors.Control
        Appearance45.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance45.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance45.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxProvisionType.DisplayLayout.Override.GroupByRowAppearance = Appearance45
        Appearance37.TextHAlignAsString = "Left"
        Me.cbxProvisionType.DisplayLayout.Override.HeaderAppearance = Appearance37
        Me.cbxProvisionType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxProvisionType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance66.BackColor = System.Drawing.SystemColors.Window
        Appearance66.BorderColor = System.Drawing.Color.Silver
        Me.cbxProvisionType.DisplayLayout.Override.RowAppearance = Appearance66
        Me.cbxProvisionType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance67.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxProvisionType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance67
        Me.cbxProvisionType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxProvisionType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxProvisionType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxProvisionType.LimitToList = True
        Me.cbxProvisionType.Location = New System.Drawing.Point(303, 36)
        Me.cbxProvisionType.Name = "cbxProvisionType"
        Me.cbxProvisionType.Size = New System.Drawing.Size(213, 22)
        Me.cbxProvisionType.TabIndex = 3
        UltraToolTipInfo39.ToolTipText = "Select the relevant provision type from the menu"
        UltraToolTipInfo39.ToolTipTitle = "Select a Provision Type."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxProvisionType, UltraToolTipInfo39)
        '
        'TortenixCoachRoute1
        '
        Me.TortenixCoachRoute1.Location = New System.Drawing.Point(539, 35)
        Me.TortenixCoachRoute1.Name = "TortenixCoachRoute1"
        Me.TortenixCoachRoute1.Size = New System.Drawing.Size(281, 53)
        Me.TortenixCoachRoute1.TabIndex = 16
        UltraToolTipInfo40.ToolTipText = "Tick the box to include a coach trip and select the coach trip from the menus"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixCoachRoute1, UltraToolTipInfo40)
        '
        'BorderLabel13
        '
        Appearance35.TextHAlignAsString = "Right"
        Me.BorderLabel13.Appearance = Appearance35
        Me.BorderLabel13.BackColorInternal = System.Drawing.Color.Transparent
        Me.BorderLabel13.Location = New System.Drawing.Point(225, 152)
        Me.BorderLabel13.Name = "BorderLabel13"
        Me.BorderLabel13.Size = New System.Drawing.Size(72, 16)
        Me.BorderLabel13.TabIndex = 178
        Me.BorderLabel13.Text = "Subject:"
        UltraToolTipInfo37.ToolTipTextFormatted = "The subject the pupil<br/>will be studying. (This<br/>is populated from your<br/>list of Subjects - under<br/>the Activities menu).<br/>"
        UltraToolTipInfo37.ToolTipTitle = "Subject"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BorderLabel13, UltraToolTipInfo37)
        '
        'btnNewDirectDebit
        '
        Me.btnNewDirectDebit.Location = New System.Drawing.Point(498, 287)
        Me.btnNewDirectDebit.Name = "btnNewDirectDebit"
        Me.btnNewDirectDebit.Size = New System.Drawing.Size(53, 23)
        Me.btnNewDirectDebit.TabIndex = 16
        Me.btnNewDirectDebit.Text = "New..."
        UltraToolTipInfo30.ToolTipText = "Click button to create a new direct debit"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnNewDirectDebit, UltraToolTipInfo30)
        Me.btnNewDirectDebit.Visible = False
        '
        'cbxSubject
        '
        Me.cbxSubject.LimitToList = True
        Me.cbxSubject.Location = New System.Drawing.Point(303, 146)
        Me.cbxSubject.Name = "cbxSubject"
        Me.cbxSubject.Size = New System.Drawing.Size(184, 22)
        Me.cbxSubject.TabIndex = 7
        UltraToolTipInfo2809.ToolTipTextFormatted = "The subject the pupil<br/>will be studying. (This<br/>is populated from your<br/>list of Subjects - under<br/>the Activities menu).<br/>"
        UltraToolTipInfo2809.ToolTipTitle = "Subject"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSubject, UltraToolTipInfo2809)
        '
        'cbxDirectDebit
        '
        Me.cbxDirectDebit.LimitToList = True
        Me.cbxDirectDebit.Location = New System.Drawing.Point(303, 287)
        Me.cbxDirectDebit.Name = "cbxDirectDebit"
        Me.cbxDirectDebit.Size = New System.Drawing.Size(189, 22)
        Me.cbxDirectDebit.TabIndex = 15
        UltraToolTipInfo3.ToolTipTextFormatted = "If this pupil is to use direct debit, <br/>tick the box<br/>and select a direct debit option<br/>from the list"
        UltraToolTipInfo3.ToolTipTitle = "Subsidy"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDirectDebit, UltraToolTipInfo3)
        Me.cbxDirectDebit.Visible = False
        '
        'lblStartDate
        '
        Appearance50.TextHAlignAsString = "Right"
        Me.lblStartDate.Appearance = Appearance50
        Me.lblStartDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblStartDate.Location = New System.Drawing.Point(225, 123)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(72, 16)
        Me.lblStartDate.TabIndex = 177
        Me.lblStartDate.Text = "Start Date:"
        UltraToolTipInfo36.ToolTipTextFormatted = "The date on which the<br/>pupil will begin lessons."
        UltraToolTipInfo36.ToolTipTitle = "Start Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblStartDate, UltraToolTipInfo36)
        '
        'chkDirectDebit
        '
        Appearance112.TextHAlignAsString = "Right"
        Me.chkDirectDebit.Appearance = Appearance112
        Me.chkDirectDebit.BackColor = System.Drawing.Color.Transparent
        Me.chkDirectDebit.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkDirectDebit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDirectDebit.Location = New System.Drawing.Point(216, 290)
        Me.chkDirectDebit.Name = "chkDirectDebit"
        Me.chkDirectDebit.Size = New System.Drawing.Size(81, 20)
        Me.chkDirectDebit.TabIndex = 14
        Me.chkDirectDebit.Text = "Direct Debit"
        UltraToolTipInfo15.ToolTipTextFormatted = "If this pupil is to use direct debit, <br/>tick the box<br/>and select a direct debit option<br/>from the list"
        UltraToolTipInfo15.ToolTipTitle = "Subsidy"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDirectDebit, UltraToolTipInfo15)
        Me.chkDirectDebit.Visible = False
        '
        'dtpStartDate
        '
        Me.dtpStartDate.Location = New System.Drawing.Point(303, 119)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(184, 21)
        Me.dtpStartDate.TabIndex = 6
        UltraToolTipInfo2708.ToolTipTextFormatted = "The date on which the<br/>pupil will begin lessons."
        UltraToolTipInfo2708.ToolTipTitle = "Start Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpStartDate, UltraToolTipInfo2708)
        '
        'txtNotes
        '
        Me.txtNotes.Location = New System.Drawing.Point(637, 94)
        Me.txtNotes.MaxLength = 4000
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(271, 67)
        Me.txtNotes.TabIndex = 17
        UltraToolTipInfo29.ToolTipText = "Enter relevant notes for the activity plan"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtNotes, UltraToolTipInfo29)
        '
        'UltraLabel3
        '
        Appearance109.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance109
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Location = New System.Drawing.Point(544, 94)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(87, 16)
        Me.UltraLabel3.TabIndex = 192
        Me.UltraLabel3.Text = "Notes:"
        UltraToolTipInfo38.ToolTipTextFormatted = "Select a Provision Type<br/>for this pupil's lesson.<br/>"
        UltraToolTipInfo38.ToolTipTitle = "Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel3, UltraToolTipInfo38)
        '
        'cbxTuitionRemission
        '
        Me.cbxTuitionRemission.LimitToList = True
        Me.cbxTuitionRemission.Location = New System.Drawing.Point(303, 231)
        Me.cbxTuitionRemission.Name = "cbxTuitionRemission"
        Me.cbxTuitionRemission.Size = New System.Drawing.Size(248, 22)
        Me.cbxTuitionRemission.TabIndex = 11
        UltraToolTipInfo33.ToolTipTextFormatted = "If this pupil is to receive<br/>a remission, tick the box<br/>and select a remisison<br/>fromt the list.<br/>"
        UltraToolTipInfo33.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTuitionRemission, UltraToolTipInfo33)
        Me.cbxTuitionRemission.Visible = False
        '
        'chkTuitionRemission
        '
        Appearance102.TextHAlignAsString = "Right"
        Me.chkTuitionRemission.Appearance = Appearance102
        Me.chkTuitionRemission.BackColor = System.Drawing.Color.Transparent
        Me.chkTuitionRemission.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTuitionRemission.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTuitionRemission.Location = New System.Drawing.Point(217, 235)
        Me.chkTuitionRemission.Name = "chkTuitionRemission"
        Me.chkTuitionRemission.Size = New System.Drawing.Size(80, 18)
        Me.chkTuitionRemission.TabIndex = 10
        Me.chkTuitionRemission.Text = "Remission"
        UltraToolTipInfo2807.ToolTipTextFormatted = "If this pupil is to receive<br/>a remission, tick the box<br/>and select a remisison<br/>fromt the list.<br/>"
        UltraToolTipInfo2807.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTuitionRemission, UltraToolTipInfo2807)
        '
        'cbxSubsidy
        '
        Me.cbxSubsidy.LimitToList = True
        Me.cbxSubsidy.Location = New System.Drawing.Point(303, 259)
        Me.cbxSubsidy.Name = "cbxSubsidy"
        Me.cbxSubsidy.Size = New System.Drawing.Size(248, 22)
        Me.cbxSubsidy.TabIndex = 13
        UltraToolTipInfo53.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo23.ToolTipTextFormatted")
        UltraToolTipInfo53.ToolTipTitle = "Subsidy"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSubsidy, UltraToolTipInfo53)
        Me.cbxSubsidy.Visible = False
        '
        'chkSubsidy
        '
        Appearance162.TextHAlignAsString = "Right"
        Me.chkSubsidy.Appearance = Appearance162
        Me.chkSubsidy.BackColor = System.Drawing.Color.Transparent
        Me.chkSubsidy.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSubsidy.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSubsidy.Location = New System.Drawing.Point(217, 261)
        Me.chkSubsidy.Name = "chkSubsidy"
        Me.chkSubsidy.Size = New System.Drawing.Size(80, 20)
        Me.chkSubsidy.TabIndex = 12
        Me.chkSubsidy.Text = "Subsidy"
        UltraToolTipInfo24.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo24.ToolTipTextFormatted")
        UltraToolTipInfo24.ToolTipTitle = "Subsidy"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSubsidy, UltraToolTipInfo24)
        '
        'lblActivityRate
        '
        Appearance103.TextHAlignAsString = "Right"
        Me.lblActivityRate.Appearance = Appearance103
        Me.lblActivityRate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblActivityRate.Location = New System.Drawing.Point(210, 208)
        Me.lblActivityRate.Name = "lblActivityRate"
        Me.lblActivityRate.Size = New System.Drawing.Size(87, 16)
        Me.lblActivityRate.TabIndex = 180
        Me.lblActivityRate.Text = "Charge:"
        UltraToolTipInfo32.ToolTipTextFormatted = "Select a charge."
        UltraToolTipInfo32.ToolTipTitle = "Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblActivityRate, UltraToolTipInfo32)
        '
        'cbxActivityRate
        '
        Me.cbxActivityRate.LimitToList = True
        Me.cbxActivityRate.Location = New System.Drawing.Point(303, 203)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(248, 22)
        Me.cbxActivityRate.TabIndex = 9
        UltraToolTipInfo2806.ToolTipTextFormatted = "Select a charge."
        UltraToolTipInfo2806.ToolTipTitle = "Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityRate, UltraToolTipInfo2806)
        '
        'lblAssessment
        '
        Appearance61.TextHAlignAsString = "Right"
        Me.lblAssessment.Appearance = Appearance61
        Me.lblAssessment.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAssessment.Location = New System.Drawing.Point(200, 180)
        Me.lblAssessment.Name = "lblAssessment"
        Me.lblAssessment.Size = New System.Drawing.Size(99, 16)
        Me.lblAssessment.TabIndex = 179
        Me.lblAssessment.Text = "Start Assessment:"
        UltraToolTipInfo25.ToolTipTextFormatted = "The current assessment <br/>level of the pupil.<br/>"
        UltraToolTipInfo25.ToolTipTitle = "Start Assessment"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblAssessment, UltraToolTipInfo25)
        '
        'cbxAssessment
        '
        Me.cbxAssessment.LimitToList = True
        Me.cbxAssessment.Location = New System.Drawing.Point(303, 174)
        Me.cbxAssessment.Name = "cbxAssessment"
        Me.cbxAssessment.Size = New System.Drawing.Size(184, 22)
        Me.cbxAssessment.TabIndex = 8
        UltraToolTipInfo2805.ToolTipTextFormatted = "The current assessment <br/>level of the pupil.<br/>"
        UltraToolTipInfo2805.ToolTipTitle = "Start Assessment"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxAssessment, UltraToolTipInfo2805)
        '
        'pnlPayer
        '
        Me.pnlPayer.Controls.Add(Me.btnFindPayer)
        Me.pnlPayer.Controls.Add(Me.txtPayerName)
        Me.pnlPayer.Controls.Add(Me.txtPayerAddress)
        Me.pnlPayer.Location = New System.Drawing.Point(6, 157)
        Me.pnlPayer.Name = "pnlPayer"
        Me.pnlPayer.Size = New System.Drawing.Size(204, 163)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlPayer, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlPayer.TabIndex = 2
        '
        'btnFindPayer
        '
        Me.btnFindPayer.Location = New System.Drawing.Point(9, 5)
        Me.btnFindPayer.Name = "btnFindPayer"
        Me.btnFindPayer.Size = New System.Drawing.Size(184, 23)
        Me.btnFindPayer.TabIndex = 2
        Me.btnFindPayer.Text = "Find Payer..."
        UltraToolTipInfo2804.ToolTipTextFormatted = "Click this button to<br/>open the payer&edsp;<br/>search window.<br/>"
        UltraToolTipInfo2804.ToolTipTitle = "Find Payer..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPayer, UltraToolTipInfo2804)
        '
        'txtPayerName
        '
        Appearance71.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Appearance = Appearance71
        Me.txtPayerName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Location = New System.Drawing.Point(9, 29)
        Me.txtPayerName.Name = "txtPayerName"
        Me.txtPayerName.ReadOnly = True
        Me.txtPayerName.Size = New System.Drawing.Size(184, 21)
        Me.txtPayerName.TabIndex = 22
        Me.txtPayerName.TabStop = False
        UltraToolTipInfo2799.ToolTipTextFormatted = "Name and address of<br/>selected payer.<br/>"
        UltraToolTipInfo2799.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerName, UltraToolTipInfo2799)
        '
        'txtPayerAddress
        '
        Appearance70.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Appearance = Appearance70
        Me.txtPayerAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Location = New System.Drawing.Point(9, 50)
        Me.txtPayerAddress.Multiline = True
        Me.txtPayerAddress.Name = "txtPayerAddress"
        Me.txtPayerAddress.ReadOnly = True
        Me.txtPayerAddress.Size = New System.Drawing.Size(184, 96)
        Me.txtPayerAddress.TabIndex = 23
        Me.txtPayerAddress.TabStop = False
        UltraToolTipInfo2803.ToolTipTextFormatted = "Name and address of<br/>selected payer.<br/>"
        UltraToolTipInfo2803.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerAddress, UltraToolTipInfo2803)
        '
        'btnFindPupil
        '
        Me.btnFindPupil.Location = New System.Drawing.Point(15, 6)
        Me.btnFindPupil.Name = "btnFindPupil"
        Me.btnFindPupil.Size = New System.Drawing.Size(184, 23)
        Me.btnFindPupil.TabIndex = 1
        Me.btnFindPupil.Text = "Find Pupil..."
        UltraToolTipInfo2802.ToolTipTextFormatted = "Click this button to<br/>open the pupil search<br/>window.<br/>"
        UltraToolTipInfo2802.ToolTipTitle = "Find Pupil..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPupil, UltraToolTipInfo2802)
        '
        'txtPupilAddress
        '
        Appearance10000.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Appearance = Appearance10000
        Me.txtPupilAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Location = New System.Drawing.Point(15, 51)
        Me.txtPupilAddress.Multiline = True
        Me.txtPupilAddress.Name = "txtPupilAddress"
        Me.txtPupilAddress.ReadOnly = True
        Me.txtPupilAddress.Size = New System.Drawing.Size(184, 96)
        Me.txtPupilAddress.TabIndex = 135
        Me.txtPupilAddress.TabStop = False
        UltraToolTipInfo2800.ToolTipTextFormatted = "Name and address<br/>of selected pupil."
        UltraToolTipInfo2800.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilAddress, UltraToolTipInfo2800)
        '
        'txtPupilName
        '
        Appearance228.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Appearance = Appearance228
        Me.txtPupilName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Location = New System.Drawing.Point(15, 30)
        Me.txtPupilName.Name = "txtPupilName"
        Me.txtPupilName.ReadOnly = True
        Me.txtPupilName.Size = New System.Drawing.Size(184, 21)
        Me.txtPupilName.TabIndex = 134
        Me.txtPupilName.TabStop = False
        UltraToolTipInfo2801.ToolTipTextFormatted = "Name and address<br/>of selected pupil."
        UltraToolTipInfo2801.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilName, UltraToolTipInfo2801)
        '
        'gbxFrequency
        '
        Me.gbxFrequency.Controls.Add(Me.UltraExpandableGroupBoxPanel1)
        Me.gbxFrequency.ExpandedSize = New System.Drawing.Size(167, 75)
        Me.gbxFrequency.Location = New System.Drawing.Point(834, 14)
        Me.gbxFrequency.Name = "gbxFrequency"
        Me.gbxFrequency.Size = New System.Drawing.Size(167, 75)
        Me.gbxFrequency.TabIndex = 20
        Me.gbxFrequency.Text = "Frequency : Weekly"
        UltraToolTipInfo2798.ToolTipTextFormatted = "This activity is 'weekly'<br/>by default. Use this&edsp;<br/>control to change the<br/>frequency.<br/>"
        UltraToolTipInfo2798.ToolTipTitle = "Frequency"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxFrequency, UltraToolTipInfo2798)
        '
        'UltraExpandableGroupBoxPanel1
        '
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.rdoDaily)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.rdoBiWeekly)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.rdoWeekly)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.rdoMonthly)
        Me.UltraExpandableGroupBoxPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel1.Location = New System.Drawing.Point(3, 19)
        Me.UltraExpandableGroupBoxPanel1.Name = "UltraExpandableGroupBoxPanel1"
        Me.UltraExpandableGroupBoxPanel1.Size = New System.Drawing.Size(161, 53)
        Me.UltraExpandableGroupBoxPanel1.TabIndex = 0
        UltraToolTipInfo2797.ToolTipText = "Select the frequency of the activity plan"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraExpandableGroupBoxPanel1, UltraToolTipInfo2797)
        '
        'rdoDaily
        '
        Me.rdoDaily.AutoSize = True
        Me.rdoDaily.Location = New System.Drawing.Point(14, 3)
        Me.rdoDaily.Name = "rdoDaily"
        Me.rdoDaily.Size = New System.Drawing.Size(48, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDaily, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoDaily.TabIndex = 20
        Me.rdoDaily.Text = "Daily"
        UltraToolTipInfo20099.ToolTipTextFormatted = "Set this activity to <br/>be scheduled daily."
        UltraToolTipInfo20099.ToolTipTitle = "Daily"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoDaily, UltraToolTipInfo20099)
        Me.rdoDaily.UseVisualStyleBackColor = True
        '
        'rdoBiWeekly
        '
        Me.rdoBiWeekly.AutoSize = True
        Me.rdoBiWeekly.Location = New System.Drawing.Point(79, 3)
        Me.rdoBiWeekly.Name = "rdoBiWeekly"
        Me.rdoBiWeekly.Size = New System.Drawing.Size(73, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoBiWeekly, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoBiWeekly.TabIndex = 22
        Me.rdoBiWeekly.Text = "Bi-Weekly"
        UltraToolTipInfo20101.ToolTipTextFormatted = "Set this activity to be<br/>scheduled bi-weekly."
        UltraToolTipInfo20101.ToolTipTitle = "Bi-Weekly"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoBiWeekly, UltraToolTipInfo20101)
        Me.rdoBiWeekly.UseVisualStyleBackColor = True
        '
        'rdoWeekly
        '
        Me.rdoWeekly.AutoSize = True
        Me.rdoWeekly.Checked = True
        Me.rdoWeekly.Location = New System.Drawing.Point(14, 23)
        Me.rdoWeekly.Name = "rdoWeekly"
        Me.rdoWeekly.Size = New System.Drawing.Size(61, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoWeekly, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoWeekly.TabIndex = 21
        Me.rdoWeekly.TabStop = True
        Me.rdoWeekly.Text = "Weekly"
        UltraToolTipInfo20100.ToolTipTextFormatted = "Set this activity to <br/>be scheduled weekly."
        UltraToolTipInfo20100.ToolTipTitle = "Weekly"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoWeekly, UltraToolTipInfo20100)
        Me.rdoWeekly.UseVisualStyleBackColor = True
        '
        'rdoMonthly
        '
        Me.rdoMonthly.AutoSize = True
        Me.rdoMonthly.Location = New System.Drawing.Point(79, 23)
        Me.rdoMonthly.Name = "rdoMonthly"
        Me.rdoMonthly.Size = New System.Drawing.Size(62, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoMonthly, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoMonthly.TabIndex = 23
        Me.rdoMonthly.Text = "Monthly"
        UltraToolTipInfo2796.ToolTipTextFormatted = "Set this activity to be<br/>scheduled monthly.<br/>"
        UltraToolTipInfo2796.ToolTipTitle = "Monthly"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoMonthly, UltraToolTipInfo2796)
        Me.rdoMonthly.UseVisualStyleBackColor = True
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(220, 7)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(690, 23)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Activity Details"
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.BackColor = System.Drawing.Color.Transparent
        Me.frmBase_Fill_Panel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgProvision)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlActivity)
        Me.frmBase_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.frmBase_Fill_Panel.Name = "frmBase_Fill_Panel"
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1024, 509)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.TabIndex = 0
        '
        '_frmActivityPlan_Toolbars_Dock_Area_Left
        '
        Me._frmActivityPlan_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmActivityPlan_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmActivityPlan_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmActivityPlan_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmActivityPlan_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmActivityPlan_Toolbars_Dock_Area_Left.Name = "_frmActivityPlan_Toolbars_Dock_Area_Left"
        Me._frmActivityPlan_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 509)
        Me._frmActivityPlan_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        RibbonTab1.Caption = "File"
        RibbonGroup1.Caption = "File"
        ButtonTool7.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool3, ButtonTool4, ButtonTool6})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance72.Image = My.Resources.Resources.DocumentCheck32
        ButtonTool1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance72
        Appearance73.Image = My.Resources.Resources.DocumentCheck16
        ButtonTool1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance73
        ButtonTool1.SharedPropsInternal.Caption = "Create and Close"
        Status.SharedPropsInternal.Width = 141
        Status.VerticalDisplayStyle = Infragistics.Win.UltraWinToolbars.VerticalDisplayStyle.Hide
        Appearance74.Image = My.Resources.Resources.New32
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance74
        Appearance75.Image = My.Resources.Resources.New16
        ButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance75
        ButtonTool2.SharedPropsInternal.Caption = "Create and New"
        AddProvisionforEachTerm.SharedPropsInternal.Caption = "Add Provision For Each Period"
        Appearance76.Image = My.Resources.Resources.AddProvision32
        AddSingleProvision.SharedPropsInternal.AppearancesLarge.Appearance = Appearance76
        AddSingleProvision.SharedPropsInternal.Caption = "Add Single Provision"
        Appearance77.Image = My.Resources.Resources.Delete32
        DeleteProvision.SharedPropsInternal.AppearancesLarge.Appearance = Appearance77
        Appearance78.Image = My.Resources.Resources.Delete16
        DeleteProvision.SharedPropsInternal.AppearancesSmall.Appearance = Appearance78
        DeleteProvision.SharedPropsInternal.Caption = "Delete Provision"
        DeleteProvision.SharedPropsInternal.Enabled = False
        AddProvisionForOneTerm.SharedPropsInternal.Caption = "Add Provision For One Period"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, Status, ButtonTool2, AddProvisionforEachTerm, AddSingleProvision, DeleteProvision, AddProvisionForOneTerm})
        '
        '_frmActivityPlan_Toolbars_Dock_Area_Right
        '
        Me._frmActivityPlan_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmActivityPlan_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmActivityPlan_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmActivityPlan_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmActivityPlan_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1024, 162)
        Me._frmActivityPlan_Toolbars_Dock_Area_Right.Name = "_frmActivityPlan_Toolbars_Dock_Area_Right"
        Me._frmActivityPlan_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 509)
        Me._frmActivityPlan_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_frmActivityPlan_Toolbars_Dock_Area_Top
        '
        Me._frmActivityPlan_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmActivityPlan_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmActivityPlan_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmActivityPlan_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmActivityPlan_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmActivityPlan_Toolbars_Dock_Area_Top.Name = "_frmActivityPlan_Toolbars_Dock_Area_Top"
        Me._frmActivityPlan_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1024, 162)
        Me._frmActivityPlan_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmActivityPlan_Toolbars_Dock_Area_Bottom
        '
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 671)
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom.Name = "_frmActivityPlan_Toolbars_Dock_Area_Bottom"
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1024, 0)
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'frmPupilActivityPlan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1024, 671)
        Me.Controls.Add(Me.frmBase_Fill_Panel)
        Me.Controls.Add(Me._frmActivityPlan_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmActivityPlan_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmActivityPlan_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmActivityPlan_Toolbars_Dock_Area_Top)
        Me.Name = "frmPupilActivityPlan"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Activity Plan"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.gbxVenue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxVenue.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.cbxCentreRoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkCentreRoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgProvision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsProvision, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlActivity.ResumeLayout(False)
        Me.pnlActivity.PerformLayout()
        CType(Me.chkAutoDiarise, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcVenue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcVenue.ResumeLayout(False)
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDirectDebit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDirectDebit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTuitionRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTuitionRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAssessment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPayer.ResumeLayout(False)
        Me.pnlPayer.PerformLayout()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxFrequency.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.PerformLayout()
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
