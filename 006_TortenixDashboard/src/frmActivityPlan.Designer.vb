Partial Class frmActivityPlan
    Inherits Tortenix.CoreV4.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblProvision", -1)
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionDsc")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Provision")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlan")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionPeriod")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EndDate")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MaxSessions")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilCount")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueRoom")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionCost")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiscountPercentage")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityPlan")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProvisionPeriod")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblVenueRoom")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilProvisions")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchedules")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NoOfSessions", 0)
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderedDuration", 1)
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherDuration", 2)
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Teacher", 3)
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionDuration", 4)
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Unit", 5)
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDay", 6, 30944764)
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartTime", 7)
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(30944764)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Agreed Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Frequency", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Daily", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Bi-Weekly", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Weekly", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Monthly", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Customer", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance126 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Customer", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Provision Notes", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Agreed Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance135 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Agreed By", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance136 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Agreed Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance137 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Customer Reference Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance138 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance139 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance140 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance141 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance142 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance143 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance144 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance145 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance146 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance147 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance148 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance149 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Agreed By", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Customer Reference Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance150 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select an Activity.", Infragistics.Win.ToolTipImage.[Default], "Activity", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Status", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance151 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance152 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance153 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance154 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance155 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance156 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance157 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance158 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance159 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance160 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance161 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance162 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select an Activity.", Infragistics.Win.ToolTipImage.[Default], "Activity", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance163 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmActivityPlan))
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge by Pupil", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance164 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance165 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance166 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance167 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance168 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance169 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance170 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance171 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance172 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance173 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance174 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance175 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge by Pupil", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge by time", Infragistics.Win.DefaultableBoolean.[Default])
        Dim RibbonTab8 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("File")
        Dim RibbonGroup13 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateAndClose")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateAndNew")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddSingleProvision")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteProvision")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateAndClose")
        Dim Appearance176 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("Status")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateAndNew")
        Dim Appearance177 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddProvisionforEachTerm")
        Dim Appearance178 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddSingleProvision")
        Dim Appearance179 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteProvision")
        Dim Appearance180 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance181 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("AddProvisionForOneTerm")
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dgProvision = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsProvision = New System.Windows.Forms.BindingSource(Me.components)
        Me.pnlActivity = New System.Windows.Forms.Panel()
        Me.dtpEndDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkEndDate = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkAutoDiarise = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblCourse = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxCourse = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblModule = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxModule = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.gbxFrequency = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel1 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.rdoDaily = New System.Windows.Forms.RadioButton()
        Me.rdoBiWeekly = New System.Windows.Forms.RadioButton()
        Me.rdoWeekly = New System.Windows.Forms.RadioButton()
        Me.rdoMonthly = New System.Windows.Forms.RadioButton()
        Me.lblVenue = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxVenue = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.gbxVenue = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel2 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TortenixVenue1 = New Tortenix.Dashboard.TortenixVenue()
        Me.gbxProvisionNotes = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel3 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.txtProvisionNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.pnlAgreement = New System.Windows.Forms.Panel()
        Me.dtpAgreedDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblAgreedBy = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxServiceRep = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtCustomerOrderNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxStatus = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rdoContractSent = New System.Windows.Forms.RadioButton()
        Me.rdoProvisional = New System.Windows.Forms.RadioButton()
        Me.rdoPending = New System.Windows.Forms.RadioButton()
        Me.rdoDraft = New System.Windows.Forms.RadioButton()
        Me.rdoConfirmed = New System.Windows.Forms.RadioButton()
        Me.cbxActivity = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlSchoolActivityType = New System.Windows.Forms.Panel()
        Me.rdoByPupilPayer = New System.Windows.Forms.RadioButton()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoByPupil = New System.Windows.Forms.RadioButton()
        Me.rdoByTime = New System.Windows.Forms.RadioButton()
        Me.lblTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel = New System.Windows.Forms.Panel()
        Me._frmActivityPlan_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmActivityPlan_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmActivityPlan_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgProvision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsProvision, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlActivity.SuspendLayout()
        CType(Me.dtpEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoDiarise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCourse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxModule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxFrequency.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel1.SuspendLayout()
        CType(Me.cbxVenue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxVenue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxVenue.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel2.SuspendLayout()
        CType(Me.gbxProvisionNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxProvisionNotes.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel3.SuspendLayout()
        CType(Me.txtProvisionNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAgreement.SuspendLayout()
        CType(Me.dtpAgreedDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxServiceRep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCustomerOrderNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxStatus.SuspendLayout()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSchoolActivityType.SuspendLayout()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxTeacher
        '
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxTeacher.DisplayLayout.Appearance = Appearance39
        Me.cbxTeacher.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxTeacher.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance40.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance40.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance40.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.GroupByBox.Appearance = Appearance40
        Appearance41.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance41
        Me.cbxTeacher.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance42.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance42.BackColor2 = System.Drawing.SystemColors.Control
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.PromptAppearance = Appearance42
        Me.cbxTeacher.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxTeacher.DisplayLayout.MaxRowScrollRegions = 1
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxTeacher.DisplayLayout.Override.ActiveCellAppearance = Appearance43
        Appearance46.BackColor = System.Drawing.SystemColors.Highlight
        Appearance46.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxTeacher.DisplayLayout.Override.ActiveRowAppearance = Appearance46
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.CardAreaAppearance = Appearance47
        Appearance48.BorderColor = System.Drawing.Color.Silver
        Appearance48.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxTeacher.DisplayLayout.Override.CellAppearance = Appearance48
        Me.cbxTeacher.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxTeacher.DisplayLayout.Override.CellPadding = 0
        Appearance49.BackColor = System.Drawing.SystemColors.Control
        Appearance49.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance49.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance49.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance49.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.GroupByRowAppearance = Appearance49
        Appearance50.TextHAlignAsString = "Left"
        Me.cbxTeacher.DisplayLayout.Override.HeaderAppearance = Appearance50
        Me.cbxTeacher.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxTeacher.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.BorderColor = System.Drawing.Color.Silver
        Me.cbxTeacher.DisplayLayout.Override.RowAppearance = Appearance51
        Me.cbxTeacher.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance52.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxTeacher.DisplayLayout.Override.TemplateAddRowAppearance = Appearance52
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
        'dgProvision
        '
        Me.dgProvision.DataSource = Me.bsProvision
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgProvision.DisplayLayout.Appearance = Appearance53
        Me.dgProvision.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn5.Header.Caption = "Provision/Term"
        UltraGridColumn5.Header.VisiblePosition = 2
        UltraGridColumn5.Width = 104
        UltraGridColumn6.Header.Caption = "Provision1"
        UltraGridColumn6.Header.VisiblePosition = 1
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.Header.VisiblePosition = 0
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.VisiblePosition = 3
        UltraGridColumn8.Hidden = True
        UltraGridColumn9.Header.Caption = "From Date"
        UltraGridColumn9.Header.VisiblePosition = 4
        UltraGridColumn9.Width = 76
        UltraGridColumn10.Header.Caption = "To Date"
        UltraGridColumn10.Header.VisiblePosition = 5
        UltraGridColumn10.Width = 71
        UltraGridColumn11.Header.VisiblePosition = 14
        UltraGridColumn11.Hidden = True
        UltraGridColumn14.Header.Caption = "Max Sessions"
        UltraGridColumn14.Header.VisiblePosition = 17
        UltraGridColumn14.Width = 82
        UltraGridColumn16.Header.Caption = "Pupil Count"
        UltraGridColumn16.Header.VisiblePosition = 19
        UltraGridColumn18.Header.VisiblePosition = 9
        UltraGridColumn18.Hidden = True
        UltraGridColumn19.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn19.Header.Caption = "Cost"
        UltraGridColumn19.Header.VisiblePosition = 10
        UltraGridColumn19.Width = 69
        UltraGridColumn20.Header.VisiblePosition = 11
        UltraGridColumn20.Hidden = True
        UltraGridColumn21.Header.VisiblePosition = 6
        UltraGridColumn21.Hidden = True
        UltraGridColumn22.Header.VisiblePosition = 15
        UltraGridColumn22.Hidden = True
        UltraGridColumn23.Header.VisiblePosition = 16
        UltraGridColumn23.Hidden = True
        UltraGridColumn24.Header.VisiblePosition = 24
        UltraGridColumn25.Header.VisiblePosition = 25
        UltraGridColumn26.Header.VisiblePosition = 7
        UltraGridColumn26.Hidden = True
        UltraGridColumn27.DataType = GetType(Short)
        UltraGridColumn27.Header.Caption = "Sessions"
        UltraGridColumn27.Header.VisiblePosition = 8
        UltraGridColumn27.MaskInput = "nnnnn"
        UltraGridColumn27.Style = CType(32, Infragistics.Win.UltraWinGrid.ColumnStyle)
        UltraGridColumn27.Width = 56
        UltraGridColumn28.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        UltraGridColumn28.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn28.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn28.DataType = GetType(Integer)
        UltraGridColumn28.Header.Caption = "Total Duration"
        UltraGridColumn28.Header.ToolTipText = "Ordered Duration"
        UltraGridColumn28.Header.VisiblePosition = 13
        UltraGridColumn28.MaskInput = "nnnnn"
        UltraGridColumn28.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        UltraGridColumn28.Width = 82
        UltraGridColumn29.DataType = GetType(Integer)
        UltraGridColumn29.Header.Caption = "Teacher Duration"
        UltraGridColumn29.Header.VisiblePosition = 18
        UltraGridColumn29.Hidden = True
        UltraGridColumn29.MaskInput = "nnnnn"
        UltraGridColumn29.Style = CType(32, Infragistics.Win.UltraWinGrid.ColumnStyle)
        UltraGridColumn30.DataType = GetType(System.Guid)
        UltraGridColumn30.EditorComponent = Me.cbxTeacher
        UltraGridColumn30.Header.VisiblePosition = 23
        UltraGridColumn30.Width = 131
        UltraGridColumn31.DataType = GetType(Integer)
        UltraGridColumn31.Header.Caption = "Duration"
        UltraGridColumn31.Header.VisiblePosition = 12
        UltraGridColumn31.MaskInput = "nnnnn"
        UltraGridColumn31.Style = CType(32, Infragistics.Win.UltraWinGrid.ColumnStyle)
        UltraGridColumn31.Width = 59
        UltraGridColumn32.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        UltraGridColumn32.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn32.Header.Caption = "Sales Unit"
        UltraGridColumn32.Header.VisiblePosition = 20
        UltraGridColumn32.Hidden = True
        UltraGridColumn32.Width = 61
        UltraGridColumn33.DataType = GetType(Byte)
        UltraGridColumn33.Header.Caption = "Day"
        UltraGridColumn33.Header.VisiblePosition = 21
        UltraGridColumn33.MaxValue = CType(7, Byte)
        UltraGridColumn33.Style = CType(5, Infragistics.Win.UltraWinGrid.ColumnStyle)
        UltraGridColumn17.DataType = GetType(Date)
        UltraGridColumn17.Header.Caption = "Time"
        UltraGridColumn17.Header.VisiblePosition = 22
        UltraGridColumn17.MaskInput = "{time}"
        UltraGridColumn17.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
        UltraGridColumn17.Width = 48
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn14, UltraGridColumn16, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn17})
        Me.dgProvision.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.dgProvision.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgProvision.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance58.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance58.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance58.BorderColor = System.Drawing.SystemColors.Window
        Me.dgProvision.DisplayLayout.GroupByBox.Appearance = Appearance58
        Appearance59.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgProvision.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance59
        Me.dgProvision.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance60.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance60.BackColor2 = System.Drawing.SystemColors.Control
        Appearance60.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance60.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgProvision.DisplayLayout.GroupByBox.PromptAppearance = Appearance60
        Me.dgProvision.DisplayLayout.MaxBandDepth = 1
        Me.dgProvision.DisplayLayout.MaxColScrollRegions = 1
        Me.dgProvision.DisplayLayout.MaxRowScrollRegions = 1
        Me.dgProvision.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgProvision.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgProvision.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Me.dgProvision.DisplayLayout.Override.CardAreaAppearance = Appearance61
        Appearance62.BorderColor = System.Drawing.Color.Silver
        Appearance62.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgProvision.DisplayLayout.Override.CellAppearance = Appearance62
        Me.dgProvision.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgProvision.DisplayLayout.Override.CellPadding = 0
        Appearance63.BackColor = System.Drawing.SystemColors.Control
        Appearance63.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance63.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance63.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance63.BorderColor = System.Drawing.SystemColors.Window
        Me.dgProvision.DisplayLayout.Override.GroupByRowAppearance = Appearance63
        Appearance64.TextHAlignAsString = "Left"
        Me.dgProvision.DisplayLayout.Override.HeaderAppearance = Appearance64
        Me.dgProvision.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgProvision.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Appearance65.BorderColor = System.Drawing.Color.Silver
        Me.dgProvision.DisplayLayout.Override.RowAppearance = Appearance65
        Me.dgProvision.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance66.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgProvision.DisplayLayout.Override.TemplateAddRowAppearance = Appearance66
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
        Me.dgProvision.Location = New System.Drawing.Point(0, 312)
        Me.dgProvision.Name = "dgProvision"
        Me.dgProvision.Size = New System.Drawing.Size(985, 147)
        Me.dgProvision.TabIndex = 54
        Me.dgProvision.Text = "UltraGrid1"
        '
        'bsProvision
        '
        Me.bsProvision.DataSource = GetType(Tortenix.DataObject.Models.tblProvision)
        '
        'pnlActivity
        '
        Me.pnlActivity.Controls.Add(Me.dtpEndDate)
        Me.pnlActivity.Controls.Add(Me.chkEndDate)
        Me.pnlActivity.Controls.Add(Me.chkAutoDiarise)
        Me.pnlActivity.Controls.Add(Me.lblCourse)
        Me.pnlActivity.Controls.Add(Me.cbxCourse)
        Me.pnlActivity.Controls.Add(Me.lblModule)
        Me.pnlActivity.Controls.Add(Me.cbxModule)
        Me.pnlActivity.Controls.Add(Me.lblBillingType)
        Me.pnlActivity.Controls.Add(Me.cbxBillingType)
        Me.pnlActivity.Controls.Add(Me.gbxFrequency)
        Me.pnlActivity.Controls.Add(Me.lblVenue)
        Me.pnlActivity.Controls.Add(Me.cbxVenue)
        Me.pnlActivity.Controls.Add(Me.gbxVenue)
        Me.pnlActivity.Controls.Add(Me.gbxProvisionNotes)
        Me.pnlActivity.Controls.Add(Me.pnlAgreement)
        Me.pnlActivity.Controls.Add(Me.UltraLabel1)
        Me.pnlActivity.Controls.Add(Me.gbxStatus)
        Me.pnlActivity.Controls.Add(Me.cbxActivity)
        Me.pnlActivity.Controls.Add(Me.txtDescription)
        Me.pnlActivity.Controls.Add(Me.UltraLabel2)
        Me.pnlActivity.Controls.Add(Me.pnlSchoolActivityType)
        Me.pnlActivity.Controls.Add(Me.lblTitle)
        Me.pnlActivity.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlActivity.Location = New System.Drawing.Point(0, 0)
        Me.pnlActivity.Name = "pnlActivity"
        Me.pnlActivity.Size = New System.Drawing.Size(985, 312)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlActivity, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlActivity.TabIndex = 52
        '
        'dtpEndDate
        '
        Me.dtpEndDate.DateTime = New Date(2009, 8, 4, 0, 0, 0, 0)
        Me.dtpEndDate.Location = New System.Drawing.Point(780, 270)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.Size = New System.Drawing.Size(152, 21)
        Me.dtpEndDate.TabIndex = 101
        UltraToolTipInfo1.ToolTipTextFormatted = "Set the date on which<br/>this Activity was agreed<br/>with the customer."
        UltraToolTipInfo1.ToolTipTitle = "Agreed Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpEndDate, UltraToolTipInfo1)
        Me.dtpEndDate.Value = New Date(2009, 8, 4, 0, 0, 0, 0)
        Me.dtpEndDate.Visible = False
        '
        'chkEndDate
        '
        Appearance54.TextHAlignAsString = "Right"
        Me.chkEndDate.Appearance = Appearance54
        Me.chkEndDate.BackColor = System.Drawing.Color.Transparent
        Me.chkEndDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEndDate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEndDate.Location = New System.Drawing.Point(694, 269)
        Me.chkEndDate.Name = "chkEndDate"
        Me.chkEndDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEndDate.Size = New System.Drawing.Size(68, 24)
        Me.chkEndDate.TabIndex = 100
        Me.chkEndDate.Text = "End date"
        UltraToolTipInfo2.ToolTipTextFormatted = "To print registers for<br/>one teacher only, tick<br/>the box and select a&edsp;<br/>teacher from the list.<br/>"
        UltraToolTipInfo2.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkEndDate, UltraToolTipInfo2)
        '
        'chkAutoDiarise
        '
        Me.chkAutoDiarise.Location = New System.Drawing.Point(699, 243)
        Me.chkAutoDiarise.Name = "chkAutoDiarise"
        Me.chkAutoDiarise.Size = New System.Drawing.Size(120, 20)
        Me.chkAutoDiarise.TabIndex = 70
        Me.chkAutoDiarise.Text = "Auto Diarise"
        '
        'lblCourse
        '
        Appearance75.TextHAlignAsString = "Right"
        Appearance75.TextVAlignAsString = "Middle"
        Me.lblCourse.Appearance = Appearance75
        Me.lblCourse.Location = New System.Drawing.Point(19, 184)
        Me.lblCourse.Name = "lblCourse"
        Me.lblCourse.Size = New System.Drawing.Size(79, 23)
        Me.lblCourse.TabIndex = 69
        Me.lblCourse.Text = "Course:"
        '
        'cbxCourse
        '
        Appearance76.BackColor = System.Drawing.SystemColors.Window
        Appearance76.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxCourse.DisplayLayout.Appearance = Appearance76
        Me.cbxCourse.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxCourse.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance77.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance77.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance77.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance77.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCourse.DisplayLayout.GroupByBox.Appearance = Appearance77
        Appearance78.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCourse.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance78
        Me.cbxCourse.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance79.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance79.BackColor2 = System.Drawing.SystemColors.Control
        Appearance79.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance79.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCourse.DisplayLayout.GroupByBox.PromptAppearance = Appearance79
        Me.cbxCourse.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxCourse.DisplayLayout.MaxRowScrollRegions = 1
        Appearance80.BackColor = System.Drawing.SystemColors.Window
        Appearance80.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxCourse.DisplayLayout.Override.ActiveCellAppearance = Appearance80
        Appearance81.BackColor = System.Drawing.SystemColors.Highlight
        Appearance81.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxCourse.DisplayLayout.Override.ActiveRowAppearance = Appearance81
        Me.cbxCourse.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxCourse.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance82.BackColor = System.Drawing.SystemColors.Window
        Me.cbxCourse.DisplayLayout.Override.CardAreaAppearance = Appearance82
        Appearance83.BorderColor = System.Drawing.Color.Silver
        Appearance83.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxCourse.DisplayLayout.Override.CellAppearance = Appearance83
        Me.cbxCourse.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxCourse.DisplayLayout.Override.CellPadding = 0
        Appearance84.BackColor = System.Drawing.SystemColors.Control
        Appearance84.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance84.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance84.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance84.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCourse.DisplayLayout.Override.GroupByRowAppearance = Appearance84
        Appearance85.TextHAlignAsString = "Left"
        Me.cbxCourse.DisplayLayout.Override.HeaderAppearance = Appearance85
        Me.cbxCourse.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxCourse.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance86.BackColor = System.Drawing.SystemColors.Window
        Appearance86.BorderColor = System.Drawing.Color.Silver
        Me.cbxCourse.DisplayLayout.Override.RowAppearance = Appearance86
        Me.cbxCourse.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance87.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxCourse.DisplayLayout.Override.TemplateAddRowAppearance = Appearance87
        Me.cbxCourse.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxCourse.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxCourse.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxCourse.Location = New System.Drawing.Point(104, 185)
        Me.cbxCourse.Name = "cbxCourse"
        Me.cbxCourse.Size = New System.Drawing.Size(213, 22)
        Me.cbxCourse.TabIndex = 68
        '
        'lblModule
        '
        Appearance88.TextHAlignAsString = "Right"
        Appearance88.TextVAlignAsString = "Middle"
        Me.lblModule.Appearance = Appearance88
        Me.lblModule.Location = New System.Drawing.Point(19, 156)
        Me.lblModule.Name = "lblModule"
        Me.lblModule.Size = New System.Drawing.Size(79, 23)
        Me.lblModule.TabIndex = 67
        Me.lblModule.Text = "Module:"
        '
        'cbxModule
        '
        Appearance89.BackColor = System.Drawing.SystemColors.Window
        Appearance89.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxModule.DisplayLayout.Appearance = Appearance89
        Me.cbxModule.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxModule.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance90.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance90.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance90.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance90.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxModule.DisplayLayout.GroupByBox.Appearance = Appearance90
        Appearance91.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxModule.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance91
        Me.cbxModule.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance92.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance92.BackColor2 = System.Drawing.SystemColors.Control
        Appearance92.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance92.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxModule.DisplayLayout.GroupByBox.PromptAppearance = Appearance92
        Me.cbxModule.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxModule.DisplayLayout.MaxRowScrollRegions = 1
        Appearance93.BackColor = System.Drawing.SystemColors.Window
        Appearance93.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxModule.DisplayLayout.Override.ActiveCellAppearance = Appearance93
        Appearance94.BackColor = System.Drawing.SystemColors.Highlight
        Appearance94.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxModule.DisplayLayout.Override.ActiveRowAppearance = Appearance94
        Me.cbxModule.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxModule.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance95.BackColor = System.Drawing.SystemColors.Window
        Me.cbxModule.DisplayLayout.Override.CardAreaAppearance = Appearance95
        Appearance96.BorderColor = System.Drawing.Color.Silver
        Appearance96.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxModule.DisplayLayout.Override.CellAppearance = Appearance96
        Me.cbxModule.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxModule.DisplayLayout.Override.CellPadding = 0
        Appearance97.BackColor = System.Drawing.SystemColors.Control
        Appearance97.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance97.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance97.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance97.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxModule.DisplayLayout.Override.GroupByRowAppearance = Appearance97
        Appearance98.TextHAlignAsString = "Left"
        Me.cbxModule.DisplayLayout.Override.HeaderAppearance = Appearance98
        Me.cbxModule.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxModule.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance99.BackColor = System.Drawing.SystemColors.Window
        Appearance99.BorderColor = System.Drawing.Color.Silver
        Me.cbxModule.DisplayLayout.Override.RowAppearance = Appearance99
        Me.cbxModule.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance100.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxModule.DisplayLayout.Override.TemplateAddRowAppearance = Appearance100
        Me.cbxModule.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxModule.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxModule.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxModule.LimitToList = True
        Me.cbxModule.Location = New System.Drawing.Point(104, 157)
        Me.cbxModule.Name = "cbxModule"
        Me.cbxModule.Size = New System.Drawing.Size(213, 22)
        Me.cbxModule.TabIndex = 66
        '
        'lblBillingType
        '
        Appearance101.TextHAlignAsString = "Right"
        Appearance101.TextVAlignAsString = "Middle"
        Me.lblBillingType.Appearance = Appearance101
        Me.lblBillingType.Location = New System.Drawing.Point(19, 128)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(79, 23)
        Me.lblBillingType.TabIndex = 65
        Me.lblBillingType.Text = "Billing Type:"
        '
        'cbxBillingType
        '
        Appearance112.BackColor = System.Drawing.SystemColors.Window
        Appearance112.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxBillingType.DisplayLayout.Appearance = Appearance112
        Me.cbxBillingType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxBillingType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance113.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance113.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance113.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance113.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.GroupByBox.Appearance = Appearance113
        Appearance114.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance114
        Me.cbxBillingType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance115.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance115.BackColor2 = System.Drawing.SystemColors.Control
        Appearance115.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance115.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingType.DisplayLayout.GroupByBox.PromptAppearance = Appearance115
        Me.cbxBillingType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxBillingType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance116.BackColor = System.Drawing.SystemColors.Window
        Appearance116.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxBillingType.DisplayLayout.Override.ActiveCellAppearance = Appearance116
        Appearance117.BackColor = System.Drawing.SystemColors.Highlight
        Appearance117.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxBillingType.DisplayLayout.Override.ActiveRowAppearance = Appearance117
        Me.cbxBillingType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxBillingType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance118.BackColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.Override.CardAreaAppearance = Appearance118
        Appearance119.BorderColor = System.Drawing.Color.Silver
        Appearance119.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxBillingType.DisplayLayout.Override.CellAppearance = Appearance119
        Me.cbxBillingType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxBillingType.DisplayLayout.Override.CellPadding = 0
        Appearance120.BackColor = System.Drawing.SystemColors.Control
        Appearance120.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance120.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance120.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance120.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.Override.GroupByRowAppearance = Appearance120
        Appearance121.TextHAlignAsString = "Left"
        Me.cbxBillingType.DisplayLayout.Override.HeaderAppearance = Appearance121
        Me.cbxBillingType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxBillingType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance122.BackColor = System.Drawing.SystemColors.Window
        Appearance122.BorderColor = System.Drawing.Color.Silver
        Me.cbxBillingType.DisplayLayout.Override.RowAppearance = Appearance122
        Me.cbxBillingType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance123.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxBillingType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance123
        Me.cbxBillingType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxBillingType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxBillingType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxBillingType.Location = New System.Drawing.Point(104, 129)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(213, 22)
        Me.cbxBillingType.TabIndex = 64
        '
        'gbxFrequency
        '
        Me.gbxFrequency.Controls.Add(Me.UltraExpandableGroupBoxPanel1)
        Me.gbxFrequency.Expanded = False
        Me.gbxFrequency.ExpandedSize = New System.Drawing.Size(361, 65)
        Me.gbxFrequency.Location = New System.Drawing.Point(328, 50)
        Me.gbxFrequency.Name = "gbxFrequency"
        Me.gbxFrequency.Size = New System.Drawing.Size(361, 21)
        Me.gbxFrequency.TabIndex = 51
        Me.gbxFrequency.Text = "Frequency : Weekly"
        UltraToolTipInfo3.ToolTipTextFormatted = "This activity is 'weekly'<br/>by default. Use this&edsp;<br/>control to change the<br/>freq" &
    "uency.<br/>"
        UltraToolTipInfo3.ToolTipTitle = "Frequency"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxFrequency, UltraToolTipInfo3)
        '
        'UltraExpandableGroupBoxPanel1
        '
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.rdoDaily)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.rdoBiWeekly)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.rdoWeekly)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.rdoMonthly)
        Me.UltraExpandableGroupBoxPanel1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExpandableGroupBoxPanel1.Name = "UltraExpandableGroupBoxPanel1"
        Me.UltraExpandableGroupBoxPanel1.Size = New System.Drawing.Size(355, 43)
        Me.UltraExpandableGroupBoxPanel1.TabIndex = 0
        Me.UltraExpandableGroupBoxPanel1.Visible = False
        '
        'rdoDaily
        '
        Me.rdoDaily.AutoSize = True
        Me.rdoDaily.Location = New System.Drawing.Point(10, 0)
        Me.rdoDaily.Name = "rdoDaily"
        Me.rdoDaily.Size = New System.Drawing.Size(48, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDaily, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoDaily.TabIndex = 8
        Me.rdoDaily.Text = "Daily"
        UltraToolTipInfo4.ToolTipTextFormatted = "Set this activity to <br/>be scheduled daily."
        UltraToolTipInfo4.ToolTipTitle = "Daily"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoDaily, UltraToolTipInfo4)
        Me.rdoDaily.UseVisualStyleBackColor = True
        '
        'rdoBiWeekly
        '
        Me.rdoBiWeekly.AutoSize = True
        Me.rdoBiWeekly.Location = New System.Drawing.Point(75, 0)
        Me.rdoBiWeekly.Name = "rdoBiWeekly"
        Me.rdoBiWeekly.Size = New System.Drawing.Size(73, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoBiWeekly, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoBiWeekly.TabIndex = 5
        Me.rdoBiWeekly.Text = "Bi-Weekly"
        UltraToolTipInfo5.ToolTipTextFormatted = "Set this activity to be<br/>scheduled bi-weekly."
        UltraToolTipInfo5.ToolTipTitle = "Bi-Weekly"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoBiWeekly, UltraToolTipInfo5)
        Me.rdoBiWeekly.UseVisualStyleBackColor = True
        '
        'rdoWeekly
        '
        Me.rdoWeekly.AutoSize = True
        Me.rdoWeekly.Checked = True
        Me.rdoWeekly.Location = New System.Drawing.Point(10, 20)
        Me.rdoWeekly.Name = "rdoWeekly"
        Me.rdoWeekly.Size = New System.Drawing.Size(61, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoWeekly, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoWeekly.TabIndex = 4
        Me.rdoWeekly.TabStop = True
        Me.rdoWeekly.Text = "Weekly"
        UltraToolTipInfo6.ToolTipTextFormatted = "Set this activity to <br/>be scheduled weekly."
        UltraToolTipInfo6.ToolTipTitle = "Weekly"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoWeekly, UltraToolTipInfo6)
        Me.rdoWeekly.UseVisualStyleBackColor = True
        '
        'rdoMonthly
        '
        Me.rdoMonthly.AutoSize = True
        Me.rdoMonthly.Location = New System.Drawing.Point(75, 20)
        Me.rdoMonthly.Name = "rdoMonthly"
        Me.rdoMonthly.Size = New System.Drawing.Size(62, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoMonthly, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoMonthly.TabIndex = 6
        Me.rdoMonthly.Text = "Monthly"
        UltraToolTipInfo7.ToolTipTextFormatted = "Set this activity to be<br/>scheduled monthly.<br/>"
        UltraToolTipInfo7.ToolTipTitle = "Monthly"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoMonthly, UltraToolTipInfo7)
        Me.rdoMonthly.UseVisualStyleBackColor = True
        '
        'lblVenue
        '
        Appearance102.TextHAlignAsString = "Right"
        Me.lblVenue.Appearance = Appearance102
        Me.lblVenue.Location = New System.Drawing.Point(19, 54)
        Me.lblVenue.Name = "lblVenue"
        Me.lblVenue.Size = New System.Drawing.Size(79, 23)
        Me.lblVenue.TabIndex = 60
        Me.lblVenue.Text = "Customer:"
        UltraToolTipInfo8.ToolTipTextFormatted = "Select a Customer."
        UltraToolTipInfo8.ToolTipTitle = "Customer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblVenue, UltraToolTipInfo8)
        '
        'cbxVenue
        '
        Appearance103.BackColor = System.Drawing.SystemColors.Window
        Appearance103.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxVenue.DisplayLayout.Appearance = Appearance103
        Me.cbxVenue.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxVenue.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance104.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance104.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance104.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance104.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxVenue.DisplayLayout.GroupByBox.Appearance = Appearance104
        Appearance105.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxVenue.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance105
        Me.cbxVenue.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance106.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance106.BackColor2 = System.Drawing.SystemColors.Control
        Appearance106.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance106.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxVenue.DisplayLayout.GroupByBox.PromptAppearance = Appearance106
        Me.cbxVenue.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxVenue.DisplayLayout.MaxRowScrollRegions = 1
        Appearance107.BackColor = System.Drawing.SystemColors.Window
        Appearance107.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxVenue.DisplayLayout.Override.ActiveCellAppearance = Appearance107
        Appearance108.BackColor = System.Drawing.SystemColors.Highlight
        Appearance108.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxVenue.DisplayLayout.Override.ActiveRowAppearance = Appearance108
        Me.cbxVenue.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxVenue.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance109.BackColor = System.Drawing.SystemColors.Window
        Me.cbxVenue.DisplayLayout.Override.CardAreaAppearance = Appearance109
        Appearance110.BorderColor = System.Drawing.Color.Silver
        Appearance110.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxVenue.DisplayLayout.Override.CellAppearance = Appearance110
        Me.cbxVenue.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxVenue.DisplayLayout.Override.CellPadding = 0
        Appearance111.BackColor = System.Drawing.SystemColors.Control
        Appearance111.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance111.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance111.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance111.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxVenue.DisplayLayout.Override.GroupByRowAppearance = Appearance111
        Appearance124.TextHAlignAsString = "Left"
        Me.cbxVenue.DisplayLayout.Override.HeaderAppearance = Appearance124
        Me.cbxVenue.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxVenue.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance125.BackColor = System.Drawing.SystemColors.Window
        Appearance125.BorderColor = System.Drawing.Color.Silver
        Me.cbxVenue.DisplayLayout.Override.RowAppearance = Appearance125
        Me.cbxVenue.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance126.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxVenue.DisplayLayout.Override.TemplateAddRowAppearance = Appearance126
        Me.cbxVenue.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxVenue.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxVenue.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxVenue.LimitToList = True
        Me.cbxVenue.Location = New System.Drawing.Point(104, 50)
        Me.cbxVenue.Name = "cbxVenue"
        Me.cbxVenue.Size = New System.Drawing.Size(213, 22)
        Me.cbxVenue.TabIndex = 59
        UltraToolTipInfo9.ToolTipTextFormatted = "Select a Customer."
        UltraToolTipInfo9.ToolTipTitle = "Customer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxVenue, UltraToolTipInfo9)
        '
        'gbxVenue
        '
        Me.gbxVenue.Controls.Add(Me.UltraExpandableGroupBoxPanel2)
        Me.gbxVenue.Expanded = False
        Me.gbxVenue.ExpandedSize = New System.Drawing.Size(361, 155)
        Me.gbxVenue.Location = New System.Drawing.Point(328, 72)
        Me.gbxVenue.Name = "gbxVenue"
        Me.gbxVenue.Size = New System.Drawing.Size(361, 21)
        Me.gbxVenue.TabIndex = 52
        Me.gbxVenue.Text = "Venue"
        '
        'UltraExpandableGroupBoxPanel2
        '
        Me.UltraExpandableGroupBoxPanel2.Controls.Add(Me.TortenixVenue1)
        Me.UltraExpandableGroupBoxPanel2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExpandableGroupBoxPanel2.Name = "UltraExpandableGroupBoxPanel2"
        Me.UltraExpandableGroupBoxPanel2.Size = New System.Drawing.Size(355, 133)
        Me.UltraExpandableGroupBoxPanel2.TabIndex = 0
        Me.UltraExpandableGroupBoxPanel2.Visible = False
        '
        'TortenixVenue1
        '
        Me.TortenixVenue1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixVenue1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixVenue1.Name = "TortenixVenue1"
        Me.TortenixVenue1.SelectedVenueDsc = ""
        Me.TortenixVenue1.SelectedVenueRoom = CType(Nothing, System.Nullable(Of System.Guid))
        Me.TortenixVenue1.SelectedVenueType = "S"
        Me.TortenixVenue1.SelectedVenueTypeId = New System.Nullable(Of System.Guid)(New System.Guid("00000000-0000-0000-0000-000000000000"))
        Me.TortenixVenue1.Size = New System.Drawing.Size(355, 133)
        Me.TortenixVenue1.TabIndex = 0
        Me.TortenixVenue1.VenueOptional = False
        '
        'gbxProvisionNotes
        '
        Me.gbxProvisionNotes.Controls.Add(Me.UltraExpandableGroupBoxPanel3)
        Me.gbxProvisionNotes.ExpandedSize = New System.Drawing.Size(361, 94)
        Me.gbxProvisionNotes.Location = New System.Drawing.Point(328, 94)
        Me.gbxProvisionNotes.Name = "gbxProvisionNotes"
        Me.gbxProvisionNotes.Size = New System.Drawing.Size(361, 94)
        Me.gbxProvisionNotes.TabIndex = 53
        Me.gbxProvisionNotes.Text = "Provision Notes"
        UltraToolTipInfo10.ToolTipTextFormatted = "Type any notes regarding<br/> the provision here."
        UltraToolTipInfo10.ToolTipTitle = "Provision Notes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxProvisionNotes, UltraToolTipInfo10)
        '
        'UltraExpandableGroupBoxPanel3
        '
        Me.UltraExpandableGroupBoxPanel3.Controls.Add(Me.txtProvisionNotes)
        Me.UltraExpandableGroupBoxPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel3.Location = New System.Drawing.Point(3, 19)
        Me.UltraExpandableGroupBoxPanel3.Name = "UltraExpandableGroupBoxPanel3"
        Me.UltraExpandableGroupBoxPanel3.Size = New System.Drawing.Size(355, 72)
        Me.UltraExpandableGroupBoxPanel3.TabIndex = 0
        '
        'txtProvisionNotes
        '
        Me.txtProvisionNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtProvisionNotes.Location = New System.Drawing.Point(0, 0)
        Me.txtProvisionNotes.Multiline = True
        Me.txtProvisionNotes.Name = "txtProvisionNotes"
        Me.txtProvisionNotes.Size = New System.Drawing.Size(355, 72)
        Me.txtProvisionNotes.TabIndex = 38
        '
        'pnlAgreement
        '
        Me.pnlAgreement.Controls.Add(Me.dtpAgreedDate)
        Me.pnlAgreement.Controls.Add(Me.lblAgreedBy)
        Me.pnlAgreement.Controls.Add(Me.UltraLabel11)
        Me.pnlAgreement.Controls.Add(Me.UltraLabel7)
        Me.pnlAgreement.Controls.Add(Me.cbxServiceRep)
        Me.pnlAgreement.Controls.Add(Me.txtCustomerOrderNo)
        Me.pnlAgreement.Location = New System.Drawing.Point(695, 25)
        Me.pnlAgreement.Name = "pnlAgreement"
        Me.pnlAgreement.Size = New System.Drawing.Size(261, 101)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlAgreement, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlAgreement.TabIndex = 54
        '
        'dtpAgreedDate
        '
        Me.dtpAgreedDate.DateTime = New Date(2009, 8, 4, 0, 0, 0, 0)
        Me.dtpAgreedDate.Location = New System.Drawing.Point(94, 8)
        Me.dtpAgreedDate.Name = "dtpAgreedDate"
        Me.dtpAgreedDate.Size = New System.Drawing.Size(152, 21)
        Me.dtpAgreedDate.TabIndex = 43
        UltraToolTipInfo11.ToolTipTextFormatted = "Set the date on which<br/>this Activity was agreed<br/>with the customer."
        UltraToolTipInfo11.ToolTipTitle = "Agreed Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpAgreedDate, UltraToolTipInfo11)
        Me.dtpAgreedDate.Value = New Date(2009, 8, 4, 0, 0, 0, 0)
        Me.dtpAgreedDate.Visible = False
        '
        'lblAgreedBy
        '
        Appearance135.TextHAlignAsString = "Right"
        Appearance135.TextVAlignAsString = "Middle"
        Me.lblAgreedBy.Appearance = Appearance135
        Me.lblAgreedBy.Location = New System.Drawing.Point(14, 36)
        Me.lblAgreedBy.Name = "lblAgreedBy"
        Me.lblAgreedBy.Size = New System.Drawing.Size(75, 23)
        Me.lblAgreedBy.TabIndex = 47
        Me.lblAgreedBy.Text = "Agreed By:"
        UltraToolTipInfo12.ToolTipTextFormatted = "Select the user who<br/>agreed this activity.<br/>"
        UltraToolTipInfo12.ToolTipTitle = "Agreed By"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblAgreedBy, UltraToolTipInfo12)
        '
        'UltraLabel11
        '
        Appearance136.TextHAlignAsString = "Right"
        Appearance136.TextVAlignAsString = "Middle"
        Me.UltraLabel11.Appearance = Appearance136
        Me.UltraLabel11.Location = New System.Drawing.Point(8, 8)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(82, 23)
        Me.UltraLabel11.TabIndex = 44
        Me.UltraLabel11.Text = "Agreed Date:"
        UltraToolTipInfo13.ToolTipTextFormatted = "Set the date on which<br/>this Activity was agreed<br/>with the customer."
        UltraToolTipInfo13.ToolTipTitle = "Agreed Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel11, UltraToolTipInfo13)
        Me.UltraLabel11.Visible = False
        '
        'UltraLabel7
        '
        Appearance137.TextHAlignAsString = "Right"
        Appearance137.TextVAlignAsString = "Middle"
        Me.UltraLabel7.Appearance = Appearance137
        Me.UltraLabel7.Location = New System.Drawing.Point(11, 63)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(78, 23)
        Me.UltraLabel7.TabIndex = 46
        Me.UltraLabel7.Text = "Customer Ref:"
        UltraToolTipInfo14.ToolTipTextFormatted = "Type a reference number for<br/>this customer.&edsp;&edsp;This field can<br/>be left b" &
    "lank.<br/>"
        UltraToolTipInfo14.ToolTipTitle = "Customer Reference Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel7, UltraToolTipInfo14)
        '
        'cbxServiceRep
        '
        Appearance138.BackColor = System.Drawing.SystemColors.Window
        Appearance138.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxServiceRep.DisplayLayout.Appearance = Appearance138
        Me.cbxServiceRep.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxServiceRep.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance139.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance139.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance139.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance139.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxServiceRep.DisplayLayout.GroupByBox.Appearance = Appearance139
        Appearance140.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxServiceRep.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance140
        Me.cbxServiceRep.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance141.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance141.BackColor2 = System.Drawing.SystemColors.Control
        Appearance141.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance141.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxServiceRep.DisplayLayout.GroupByBox.PromptAppearance = Appearance141
        Me.cbxServiceRep.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxServiceRep.DisplayLayout.MaxRowScrollRegions = 1
        Appearance142.BackColor = System.Drawing.SystemColors.Window
        Appearance142.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxServiceRep.DisplayLayout.Override.ActiveCellAppearance = Appearance142
        Appearance143.BackColor = System.Drawing.SystemColors.Highlight
        Appearance143.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxServiceRep.DisplayLayout.Override.ActiveRowAppearance = Appearance143
        Me.cbxServiceRep.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxServiceRep.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance144.BackColor = System.Drawing.SystemColors.Window
        Me.cbxServiceRep.DisplayLayout.Override.CardAreaAppearance = Appearance144
        Appearance145.BorderColor = System.Drawing.Color.Silver
        Appearance145.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxServiceRep.DisplayLayout.Override.CellAppearance = Appearance145
        Me.cbxServiceRep.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxServiceRep.DisplayLayout.Override.CellPadding = 0
        Appearance146.BackColor = System.Drawing.SystemColors.Control
        Appearance146.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance146.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance146.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance146.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxServiceRep.DisplayLayout.Override.GroupByRowAppearance = Appearance146
        Appearance147.TextHAlignAsString = "Left"
        Me.cbxServiceRep.DisplayLayout.Override.HeaderAppearance = Appearance147
        Me.cbxServiceRep.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxServiceRep.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance148.BackColor = System.Drawing.SystemColors.Window
        Appearance148.BorderColor = System.Drawing.Color.Silver
        Me.cbxServiceRep.DisplayLayout.Override.RowAppearance = Appearance148
        Me.cbxServiceRep.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance149.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxServiceRep.DisplayLayout.Override.TemplateAddRowAppearance = Appearance149
        Me.cbxServiceRep.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxServiceRep.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxServiceRep.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxServiceRep.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxServiceRep.LimitToList = True
        Me.cbxServiceRep.Location = New System.Drawing.Point(93, 36)
        Me.cbxServiceRep.Name = "cbxServiceRep"
        Me.cbxServiceRep.Size = New System.Drawing.Size(153, 22)
        Me.cbxServiceRep.TabIndex = 48
        UltraToolTipInfo15.ToolTipTextFormatted = "Select the user who<br/>agreed this activity.<br/>"
        UltraToolTipInfo15.ToolTipTitle = "Agreed By"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxServiceRep, UltraToolTipInfo15)
        '
        'txtCustomerOrderNo
        '
        Me.txtCustomerOrderNo.Location = New System.Drawing.Point(93, 65)
        Me.txtCustomerOrderNo.Name = "txtCustomerOrderNo"
        Me.txtCustomerOrderNo.Size = New System.Drawing.Size(153, 21)
        Me.txtCustomerOrderNo.TabIndex = 45
        UltraToolTipInfo16.ToolTipTextFormatted = "Type a reference number for<br/>this customer.&edsp;&edsp;This field can<br/>be left b" &
    "lank.<br/>"
        UltraToolTipInfo16.ToolTipTitle = "Customer Reference Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtCustomerOrderNo, UltraToolTipInfo16)
        '
        'UltraLabel1
        '
        Appearance150.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance150
        Me.UltraLabel1.Location = New System.Drawing.Point(19, 78)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(79, 23)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Activity:"
        UltraToolTipInfo17.ToolTipText = "Select an Activity."
        UltraToolTipInfo17.ToolTipTitle = "Activity"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo17)
        '
        'gbxStatus
        '
        Me.gbxStatus.Controls.Add(Me.rdoContractSent)
        Me.gbxStatus.Controls.Add(Me.rdoProvisional)
        Me.gbxStatus.Controls.Add(Me.rdoPending)
        Me.gbxStatus.Controls.Add(Me.rdoDraft)
        Me.gbxStatus.Controls.Add(Me.rdoConfirmed)
        Me.gbxStatus.Location = New System.Drawing.Point(695, 132)
        Me.gbxStatus.Name = "gbxStatus"
        Me.gbxStatus.Size = New System.Drawing.Size(245, 95)
        Me.gbxStatus.TabIndex = 53
        Me.gbxStatus.Text = "Status"
        UltraToolTipInfo18.ToolTipTextFormatted = "Select the status<br/>of this contract."
        UltraToolTipInfo18.ToolTipTitle = "Status"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxStatus, UltraToolTipInfo18)
        '
        'rdoContractSent
        '
        Me.rdoContractSent.AutoSize = True
        Me.rdoContractSent.Location = New System.Drawing.Point(85, 19)
        Me.rdoContractSent.Name = "rdoContractSent"
        Me.rdoContractSent.Size = New System.Drawing.Size(90, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoContractSent, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoContractSent.TabIndex = 39
        Me.rdoContractSent.Text = "Contract Sent"
        Me.rdoContractSent.UseVisualStyleBackColor = True
        '
        'rdoProvisional
        '
        Me.rdoProvisional.AutoSize = True
        Me.rdoProvisional.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rdoProvisional.Location = New System.Drawing.Point(6, 19)
        Me.rdoProvisional.Name = "rdoProvisional"
        Me.rdoProvisional.Size = New System.Drawing.Size(76, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoProvisional, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoProvisional.TabIndex = 35
        Me.rdoProvisional.Text = "Provisional"
        Me.rdoProvisional.UseVisualStyleBackColor = True
        '
        'rdoPending
        '
        Me.rdoPending.AutoSize = True
        Me.rdoPending.Location = New System.Drawing.Point(6, 65)
        Me.rdoPending.Name = "rdoPending"
        Me.rdoPending.Size = New System.Drawing.Size(64, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoPending, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoPending.TabIndex = 36
        Me.rdoPending.Text = "Pending"
        Me.rdoPending.UseVisualStyleBackColor = True
        '
        'rdoDraft
        '
        Me.rdoDraft.AutoSize = True
        Me.rdoDraft.Location = New System.Drawing.Point(6, 42)
        Me.rdoDraft.Name = "rdoDraft"
        Me.rdoDraft.Size = New System.Drawing.Size(48, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDraft, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoDraft.TabIndex = 37
        Me.rdoDraft.Text = "Draft"
        Me.rdoDraft.UseVisualStyleBackColor = True
        '
        'rdoConfirmed
        '
        Me.rdoConfirmed.AutoSize = True
        Me.rdoConfirmed.Checked = True
        Me.rdoConfirmed.Location = New System.Drawing.Point(85, 42)
        Me.rdoConfirmed.Name = "rdoConfirmed"
        Me.rdoConfirmed.Size = New System.Drawing.Size(72, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoConfirmed, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoConfirmed.TabIndex = 38
        Me.rdoConfirmed.TabStop = True
        Me.rdoConfirmed.Text = "Confirmed"
        Me.rdoConfirmed.UseVisualStyleBackColor = True
        '
        'cbxActivity
        '
        Appearance151.BackColor = System.Drawing.SystemColors.Window
        Appearance151.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxActivity.DisplayLayout.Appearance = Appearance151
        Me.cbxActivity.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxActivity.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance152.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance152.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance152.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance152.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivity.DisplayLayout.GroupByBox.Appearance = Appearance152
        Appearance153.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivity.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance153
        Me.cbxActivity.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance154.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance154.BackColor2 = System.Drawing.SystemColors.Control
        Appearance154.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance154.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivity.DisplayLayout.GroupByBox.PromptAppearance = Appearance154
        Me.cbxActivity.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxActivity.DisplayLayout.MaxRowScrollRegions = 1
        Appearance155.BackColor = System.Drawing.SystemColors.Window
        Appearance155.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxActivity.DisplayLayout.Override.ActiveCellAppearance = Appearance155
        Appearance156.BackColor = System.Drawing.SystemColors.Highlight
        Appearance156.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxActivity.DisplayLayout.Override.ActiveRowAppearance = Appearance156
        Me.cbxActivity.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxActivity.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance157.BackColor = System.Drawing.SystemColors.Window
        Me.cbxActivity.DisplayLayout.Override.CardAreaAppearance = Appearance157
        Appearance158.BorderColor = System.Drawing.Color.Silver
        Appearance158.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxActivity.DisplayLayout.Override.CellAppearance = Appearance158
        Me.cbxActivity.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxActivity.DisplayLayout.Override.CellPadding = 0
        Appearance159.BackColor = System.Drawing.SystemColors.Control
        Appearance159.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance159.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance159.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance159.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivity.DisplayLayout.Override.GroupByRowAppearance = Appearance159
        Appearance160.TextHAlignAsString = "Left"
        Me.cbxActivity.DisplayLayout.Override.HeaderAppearance = Appearance160
        Me.cbxActivity.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxActivity.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance161.BackColor = System.Drawing.SystemColors.Window
        Appearance161.BorderColor = System.Drawing.Color.Silver
        Me.cbxActivity.DisplayLayout.Override.RowAppearance = Appearance161
        Me.cbxActivity.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance162.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxActivity.DisplayLayout.Override.TemplateAddRowAppearance = Appearance162
        Me.cbxActivity.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxActivity.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxActivity.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxActivity.Location = New System.Drawing.Point(104, 76)
        Me.cbxActivity.Name = "cbxActivity"
        Me.cbxActivity.Size = New System.Drawing.Size(213, 22)
        Me.cbxActivity.TabIndex = 1
        UltraToolTipInfo19.ToolTipText = "Select an Activity."
        UltraToolTipInfo19.ToolTipTitle = "Activity"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivity, UltraToolTipInfo19)
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(104, 102)
        Me.txtDescription.MaxLength = 50
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(213, 21)
        Me.txtDescription.TabIndex = 2
        UltraToolTipInfo20.ToolTipTitle = "Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDescription, UltraToolTipInfo20)
        '
        'UltraLabel2
        '
        Appearance163.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance163
        Me.UltraLabel2.Location = New System.Drawing.Point(19, 105)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(79, 23)
        Me.UltraLabel2.TabIndex = 3
        Me.UltraLabel2.Text = "Description:"
        UltraToolTipInfo21.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo21.ToolTipTextFormatted")
        UltraToolTipInfo21.ToolTipTitle = "Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel2, UltraToolTipInfo21)
        '
        'pnlSchoolActivityType
        '
        Me.pnlSchoolActivityType.Controls.Add(Me.rdoByPupilPayer)
        Me.pnlSchoolActivityType.Controls.Add(Me.cbxActivityRate)
        Me.pnlSchoolActivityType.Controls.Add(Me.rdoByPupil)
        Me.pnlSchoolActivityType.Controls.Add(Me.rdoByTime)
        Me.pnlSchoolActivityType.Location = New System.Drawing.Point(6, 209)
        Me.pnlSchoolActivityType.Name = "pnlSchoolActivityType"
        Me.pnlSchoolActivityType.Size = New System.Drawing.Size(614, 92)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlSchoolActivityType, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlSchoolActivityType.TabIndex = 63
        '
        'rdoByPupilPayer
        '
        Me.rdoByPupilPayer.AutoSize = True
        Me.rdoByPupilPayer.Checked = True
        Me.rdoByPupilPayer.Location = New System.Drawing.Point(73, 11)
        Me.rdoByPupilPayer.Name = "rdoByPupilPayer"
        Me.rdoByPupilPayer.Size = New System.Drawing.Size(192, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByPupilPayer, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoByPupilPayer.TabIndex = 42
        Me.rdoByPupilPayer.TabStop = True
        Me.rdoByPupilPayer.Text = "Charge a Pupil Payer for each Pupil"
        UltraToolTipInfo22.ToolTipTextFormatted = "If this a charge will<br/>apply to each pupil<br/>within this activity,&edsp;<br/>cho" &
    "ose this option.<br/>"
        UltraToolTipInfo22.ToolTipTitle = "Charge by Pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByPupilPayer, UltraToolTipInfo22)
        Me.rdoByPupilPayer.UseVisualStyleBackColor = True
        '
        'cbxActivityRate
        '
        Appearance164.BackColor = System.Drawing.SystemColors.Window
        Appearance164.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxActivityRate.DisplayLayout.Appearance = Appearance164
        Me.cbxActivityRate.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxActivityRate.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance165.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance165.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance165.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance165.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.GroupByBox.Appearance = Appearance165
        Appearance166.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance166
        Me.cbxActivityRate.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance167.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance167.BackColor2 = System.Drawing.SystemColors.Control
        Appearance167.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance167.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate.DisplayLayout.GroupByBox.PromptAppearance = Appearance167
        Me.cbxActivityRate.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxActivityRate.DisplayLayout.MaxRowScrollRegions = 1
        Appearance168.BackColor = System.Drawing.SystemColors.Window
        Appearance168.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxActivityRate.DisplayLayout.Override.ActiveCellAppearance = Appearance168
        Appearance169.BackColor = System.Drawing.SystemColors.Highlight
        Appearance169.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxActivityRate.DisplayLayout.Override.ActiveRowAppearance = Appearance169
        Me.cbxActivityRate.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxActivityRate.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance170.BackColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.Override.CardAreaAppearance = Appearance170
        Appearance171.BorderColor = System.Drawing.Color.Silver
        Appearance171.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxActivityRate.DisplayLayout.Override.CellAppearance = Appearance171
        Me.cbxActivityRate.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxActivityRate.DisplayLayout.Override.CellPadding = 0
        Appearance172.BackColor = System.Drawing.SystemColors.Control
        Appearance172.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance172.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance172.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance172.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.Override.GroupByRowAppearance = Appearance172
        Appearance173.TextHAlignAsString = "Left"
        Me.cbxActivityRate.DisplayLayout.Override.HeaderAppearance = Appearance173
        Me.cbxActivityRate.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxActivityRate.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance174.BackColor = System.Drawing.SystemColors.Window
        Appearance174.BorderColor = System.Drawing.Color.Silver
        Me.cbxActivityRate.DisplayLayout.Override.RowAppearance = Appearance174
        Me.cbxActivityRate.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance175.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxActivityRate.DisplayLayout.Override.TemplateAddRowAppearance = Appearance175
        Me.cbxActivityRate.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxActivityRate.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxActivityRate.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxActivityRate.LimitToList = True
        Me.cbxActivityRate.Location = New System.Drawing.Point(303, 55)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(257, 22)
        Me.cbxActivityRate.TabIndex = 41
        UltraToolTipInfo23.ToolTipTextFormatted = "Select a charge<br/> for this activity."
        UltraToolTipInfo23.ToolTipTitle = "Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityRate, UltraToolTipInfo23)
        '
        'rdoByPupil
        '
        Me.rdoByPupil.AutoSize = True
        Me.rdoByPupil.Location = New System.Drawing.Point(73, 34)
        Me.rdoByPupil.Name = "rdoByPupil"
        Me.rdoByPupil.Size = New System.Drawing.Size(163, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByPupil, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoByPupil.TabIndex = 39
        Me.rdoByPupil.Text = "Charge School for each Pupil"
        UltraToolTipInfo24.ToolTipTextFormatted = "If this a charge will<br/>apply to each pupil<br/>within this activity,&edsp;<br/>cho" &
    "ose this option.<br/>"
        UltraToolTipInfo24.ToolTipTitle = "Charge by Pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByPupil, UltraToolTipInfo24)
        Me.rdoByPupil.UseVisualStyleBackColor = True
        '
        'rdoByTime
        '
        Me.rdoByTime.AutoSize = True
        Me.rdoByTime.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rdoByTime.Location = New System.Drawing.Point(73, 57)
        Me.rdoByTime.Name = "rdoByTime"
        Me.rdoByTime.Size = New System.Drawing.Size(221, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByTime, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoByTime.TabIndex = 35
        Me.rdoByTime.Text = "Charge School for Teacher(s) at a rate of "
        UltraToolTipInfo25.ToolTipTitle = "Charge by time"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByTime, UltraToolTipInfo25)
        Me.rdoByTime.UseVisualStyleBackColor = True
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(11, 15)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(617, 23)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Customer Details"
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
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(985, 459)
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
        Me._frmActivityPlan_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 459)
        Me._frmActivityPlan_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.tbManager.IsGlassSupported = False
        Me.tbManager.Office2007UICompatibility = False
        RibbonTab8.Caption = "File"
        RibbonGroup13.Caption = "File"
        ButtonTool35.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool36.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool37.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool38.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool38.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup13.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool35, ButtonTool36, ButtonTool37, ButtonTool38})
        RibbonTab8.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup13})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab8})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance176.Image = CType(resources.GetObject("Appearance117.Image"), Object)
        ButtonTool39.SharedPropsInternal.AppearancesLarge.Appearance = Appearance176
        ButtonTool39.SharedPropsInternal.Caption = "Create and Close"
        ControlContainerTool2.SharedPropsInternal.Width = 141
        ControlContainerTool2.VerticalDisplayStyle = Infragistics.Win.UltraWinToolbars.VerticalDisplayStyle.Hide
        Appearance177.Image = CType(resources.GetObject("Appearance118.Image"), Object)
        ButtonTool40.SharedPropsInternal.AppearancesLarge.Appearance = Appearance177
        ButtonTool40.SharedPropsInternal.Caption = "Create and New"
        Appearance178.Image = CType(resources.GetObject("Appearance119.Image"), Object)
        ButtonTool41.SharedPropsInternal.AppearancesLarge.Appearance = Appearance178
        ButtonTool41.SharedPropsInternal.Caption = "Add Provision For Each Period"
        Appearance179.Image = CType(resources.GetObject("Appearance120.Image"), Object)
        ButtonTool42.SharedPropsInternal.AppearancesLarge.Appearance = Appearance179
        ButtonTool42.SharedPropsInternal.Caption = "Add Single Provision"
        Appearance180.Image = My.Resources.Delete32
        ButtonTool43.SharedPropsInternal.AppearancesLarge.Appearance = Appearance180
        Appearance181.Image = My.Resources.Delete16
        ButtonTool43.SharedPropsInternal.AppearancesSmall.Appearance = Appearance181
        ButtonTool43.SharedPropsInternal.Caption = "Delete Provision"
        ButtonTool43.SharedPropsInternal.Enabled = False
        PopupMenuTool3.SharedPropsInternal.Caption = "Add Provision For One Period"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool39, ControlContainerTool2, ButtonTool40, ButtonTool41, ButtonTool42, ButtonTool43, PopupMenuTool3})
        '
        '_frmActivityPlan_Toolbars_Dock_Area_Right
        '
        Me._frmActivityPlan_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmActivityPlan_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmActivityPlan_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmActivityPlan_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmActivityPlan_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(985, 162)
        Me._frmActivityPlan_Toolbars_Dock_Area_Right.Name = "_frmActivityPlan_Toolbars_Dock_Area_Right"
        Me._frmActivityPlan_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 459)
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
        Me._frmActivityPlan_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(985, 162)
        Me._frmActivityPlan_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmActivityPlan_Toolbars_Dock_Area_Bottom
        '
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 621)
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom.Name = "_frmActivityPlan_Toolbars_Dock_Area_Bottom"
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(985, 0)
        Me._frmActivityPlan_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'frmActivityPlan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(985, 621)
        Me.Controls.Add(Me.frmBase_Fill_Panel)
        Me.Controls.Add(Me._frmActivityPlan_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmActivityPlan_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmActivityPlan_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmActivityPlan_Toolbars_Dock_Area_Top)
        Me.Name = "frmActivityPlan"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Activity Plan"
        Me.Controls.SetChildIndex(Me._frmActivityPlan_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._frmActivityPlan_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmActivityPlan_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmActivityPlan_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmBase_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgProvision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsProvision, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlActivity.ResumeLayout(False)
        Me.pnlActivity.PerformLayout()
        CType(Me.dtpEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoDiarise, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCourse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxModule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxFrequency.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.PerformLayout()
        CType(Me.cbxVenue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxVenue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxVenue.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel2.ResumeLayout(False)
        CType(Me.gbxProvisionNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxProvisionNotes.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel3.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel3.PerformLayout()
        CType(Me.txtProvisionNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAgreement.ResumeLayout(False)
        Me.pnlAgreement.PerformLayout()
        CType(Me.dtpAgreedDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxServiceRep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCustomerOrderNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxStatus.ResumeLayout(False)
        Me.gbxStatus.PerformLayout()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSchoolActivityType.ResumeLayout(False)
        Me.pnlSchoolActivityType.PerformLayout()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
