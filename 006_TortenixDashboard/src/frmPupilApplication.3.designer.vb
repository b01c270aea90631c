Partial Class frmPupilApplication
    Inherits Tortenix.Dashboard.frmInputBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant provision type from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant module from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant course from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant remission from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant resource from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant hire charge from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant subsidy from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include a remission", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include a subsidy", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the source of the resource", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if there is an unaccompanied leaver", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if an audition is required", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the grade", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the number of years in tutition", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant subject from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant activity plan from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant provision from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click button to create new activity plan", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the duration of tuition credits, in minutes", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick the box to include a coach trip and use the menus to enter details", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPupilApplication))
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Payer's name and address.", Infragistics.Win.ToolTipImage.[Default], "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Find Pupil", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Payer's name and address.", Infragistics.Win.ToolTipImage.[Default], "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if a receipt is required", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the total paid amount", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the cheque number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant payment method", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter relevant payment notes", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the cheque number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant invoice set from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant group from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick the box next to the lesson type to select it", Infragistics.Win.ToolTipImage.[Default], "Lesson Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Lesson Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select whether to use existing lesson or create new lesson", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTabExistingActivityPlan As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTabNewActivityPlan As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter relevant tuition notes", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant school from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick box to include a remission", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the date the pupil wishes to start on or after", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant charge from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant assessment from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant remission from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick box to include a subsidy", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant subsidy from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblProvisionType = New Infragistics.Win.Misc.UltraLabel
        Me.cbxProvisionType = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.lblModule = New Infragistics.Win.Misc.UltraLabel
        Me.lblCourse = New Infragistics.Win.Misc.UltraLabel
        Me.cbxModule = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxCourse = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.gbxInstrument = New Infragistics.Win.Misc.UltraGroupBox
        Me.pnlHide = New System.Windows.Forms.Panel
        Me.lblPayerHireRemission = New Infragistics.Win.Misc.UltraLabel
        Me.BorderLabel13 = New Infragistics.Win.Misc.UltraLabel
        Me.cbxHireRemission = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtTotalHireCost = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cbxResource = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtPayerHireRemissionDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cbxHireRate = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtHireRemission = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtPayerHireRemission = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label5 = New Infragistics.Win.Misc.UltraLabel
        Me.txtHireCost = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cbxHireSubsidy = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtHireSibling = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblHireRate = New Infragistics.Win.Misc.UltraLabel
        Me.chkHireRemission = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkHireSubsidy = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.txtHireSubsidy = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTotalHireCost = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.optHire = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.gbxCourse = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkUnaccompaniedLeaver = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAuditionRequired = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
        Me.txtStartGrade = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtPrevYearsInTuition = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.TabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tcCourses = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.lblSubject = New Infragistics.Win.Misc.UltraLabel
        Me.cbxSubject = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxActivityPlan = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblActivity = New Infragistics.Win.Misc.UltraLabel
        Me.cbxProvision = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblProvision = New Infragistics.Win.Misc.UltraLabel
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtActivityPlan = New Infragistics.Win.Misc.UltraLabel
        Me.btnNewActivityPlan = New Infragistics.Win.Misc.UltraButton
        Me.pnlSummary = New System.Windows.Forms.Panel
        Me.gbxTuitionCredits = New Infragistics.Win.Misc.UltraGroupBox
        Me.lblDuration = New Infragistics.Win.Misc.UltraLabel
        Me.txtDuration = New System.Windows.Forms.NumericUpDown
        Me.gbxCoachRoute = New Infragistics.Win.Misc.UltraGroupBox
        Me.TortenixCoachRoute1 = New TortenixCoachRoute
        Me.tcInstrument_Course = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.txtPupilName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtPupilAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.btnFindPayer = New Infragistics.Win.Misc.UltraButton
        Me.txtPayerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.btnFindPupil = New Infragistics.Win.Misc.UltraButton
        Me.txtPayerAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.gbxSummary = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtCoachFee = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblCoachRoute = New Infragistics.Win.Misc.UltraLabel
        Me.txtEnrolment = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtTotalCost = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTotalDue = New Infragistics.Win.Misc.UltraLabel
        Me.chkReceiptRequired = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.lblEnrolment = New Infragistics.Win.Misc.UltraLabel
        Me.lblTotalPaid = New Infragistics.Win.Misc.UltraLabel
        Me.txtTotalPaid = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.gbxPayment = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtChequeNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.optPaymentType = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.BorderLabel14 = New Infragistics.Win.Misc.UltraLabel
        Me.txtPaymentNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.gbxApplicationDetail = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtPupilDuration = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblPupilDuration = New Infragistics.Win.Misc.UltraLabel
        Me.lblInvoiceSet = New Infragistics.Win.Misc.UltraLabel
        Me.cbxInvoiceSet = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxGroup = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblGroup = New Infragistics.Win.Misc.UltraLabel
        Me.optLessonType = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.lblLessonType = New Infragistics.Win.Misc.UltraLabel
        Me.optActivityPlan = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.tcActivityPlan = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.txtTuitionNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.cbxCustomer = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblPayerRemission = New Infragistics.Win.Misc.UltraLabel
        Me.lblTuitionTotal = New Infragistics.Win.Misc.UltraLabel
        Me.lblCustomer = New Infragistics.Win.Misc.UltraLabel
        Me.Label4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblStartDate = New Infragistics.Win.Misc.UltraLabel
        Me.Label3 = New Infragistics.Win.Misc.UltraLabel
        Me.txtTuitionSubsidy = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtTuitionMulti = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.chkTuitionRemission = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.txtTuitionSibling = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtTuitionRemission = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.dtStartDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.txtTotalTuitionCost = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtTuitionCost = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblActivityRate = New Infragistics.Win.Misc.UltraLabel
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxAssessment = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxTuitionRemission = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblAssessment = New Infragistics.Win.Misc.UltraLabel
        Me.chkSubsidy = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cbxSubsidy = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtTuitionPayerRemission = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtPayerRemissionDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.cbxModule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCourse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.gbxInstrument, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxInstrument.SuspendLayout()
        Me.pnlHide.SuspendLayout()
        CType(Me.cbxHireRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalHireCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerHireRemissionDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxHireRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHireRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerHireRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHireCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxHireSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHireSibling, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHireRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHireSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHireSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optHire, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.gbxCourse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxCourse.SuspendLayout()
        CType(Me.chkUnaccompaniedLeaver, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAuditionRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartGrade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrevYearsInTuition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageControl1.SuspendLayout()
        CType(Me.tcCourses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcCourses.SuspendLayout()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvision, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.pnlSummary.SuspendLayout()
        CType(Me.gbxTuitionCredits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTuitionCredits.SuspendLayout()
        CType(Me.txtDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxCoachRoute, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxCoachRoute.SuspendLayout()
        CType(Me.tcInstrument_Course, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcInstrument_Course.SuspendLayout()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxSummary.SuspendLayout()
        CType(Me.txtCoachFee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEnrolment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReceiptRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalPaid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPayment.SuspendLayout()
        CType(Me.txtChequeNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPaymentType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPaymentNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxApplicationDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxApplicationDetail.SuspendLayout()
        CType(Me.txtPupilDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optLessonType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optActivityPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcActivityPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcActivityPlan.SuspendLayout()
        CType(Me.txtTuitionNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTuitionSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTuitionMulti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTuitionRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTuitionSibling, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTuitionRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalTuitionCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTuitionCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAssessment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTuitionRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTuitionPayerRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerRemissionDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlSummary)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1028, 568)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.lblProvisionType)
        Me.UltraTabPageControl4.Controls.Add(Me.cbxProvisionType)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(318, 47)
        '
        'lblProvisionType
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblProvisionType.Appearance = Appearance1
        Me.lblProvisionType.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblProvisionType.Location = New System.Drawing.Point(7, 6)
        Me.lblProvisionType.Name = "lblProvisionType"
        Me.lblProvisionType.Size = New System.Drawing.Size(82, 14)
        Me.lblProvisionType.TabIndex = 152
        Me.lblProvisionType.Text = "Provision Type:"
        '
        'cbxProvisionType
        '
        Me.cbxProvisionType.AllowNull = Infragistics.Win.DefaultableBoolean.[False]
        Me.cbxProvisionType.LimitToList = True
        Me.cbxProvisionType.Location = New System.Drawing.Point(97, 0)
        Me.cbxProvisionType.Name = "cbxProvisionType"
        Me.cbxProvisionType.Size = New System.Drawing.Size(221, 22)
        Me.cbxProvisionType.TabIndex = 2
        UltraToolTipInfo1.ToolTipText = "Select the relevant provision type from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxProvisionType, UltraToolTipInfo1)
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.lblModule)
        Me.UltraTabPageControl5.Controls.Add(Me.lblCourse)
        Me.UltraTabPageControl5.Controls.Add(Me.cbxModule)
        Me.UltraTabPageControl5.Controls.Add(Me.cbxCourse)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(318, 47)
        '
        'lblModule
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblModule.Appearance = Appearance2
        Me.lblModule.Location = New System.Drawing.Point(14, 23)
        Me.lblModule.Name = "lblModule"
        Me.lblModule.Size = New System.Drawing.Size(75, 23)
        Me.lblModule.TabIndex = 161
        Me.lblModule.Text = "Module:"
        '
        'lblCourse
        '
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblCourse.Appearance = Appearance3
        Me.lblCourse.Location = New System.Drawing.Point(18, 1)
        Me.lblCourse.Name = "lblCourse"
        Me.lblCourse.Size = New System.Drawing.Size(71, 23)
        Me.lblCourse.TabIndex = 161
        Me.lblCourse.Text = "Course:"
        '
        'cbxModule
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxModule.DisplayLayout.Appearance = Appearance4
        Me.cbxModule.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxModule.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance5.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance5.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxModule.DisplayLayout.GroupByBox.Appearance = Appearance5
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxModule.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance6
        Me.cbxModule.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance7.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance7.BackColor2 = System.Drawing.SystemColors.Control
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance7.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxModule.DisplayLayout.GroupByBox.PromptAppearance = Appearance7
        Me.cbxModule.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxModule.DisplayLayout.MaxRowScrollRegions = 1
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxModule.DisplayLayout.Override.ActiveCellAppearance = Appearance8
        Appearance9.BackColor = System.Drawing.SystemColors.Highlight
        Appearance9.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxModule.DisplayLayout.Override.ActiveRowAppearance = Appearance9
        Me.cbxModule.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxModule.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Me.cbxModule.DisplayLayout.Override.CardAreaAppearance = Appearance10
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Appearance11.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxModule.DisplayLayout.Override.CellAppearance = Appearance11
        Me.cbxModule.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxModule.DisplayLayout.Override.CellPadding = 0
        Appearance12.BackColor = System.Drawing.SystemColors.Control
        Appearance12.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance12.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance12.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxModule.DisplayLayout.Override.GroupByRowAppearance = Appearance12
        Appearance13.TextHAlignAsString = "Left"
        Me.cbxModule.DisplayLayout.Override.HeaderAppearance = Appearance13
        Me.cbxModule.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxModule.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.Color.Silver
        Me.cbxModule.DisplayLayout.Override.RowAppearance = Appearance14
        Me.cbxModule.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxModule.DisplayLayout.Override.TemplateAddRowAppearance = Appearance15
        Me.cbxModule.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxModule.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxModule.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxModule.Location = New System.Drawing.Point(97, 24)
        Me.cbxModule.Name = "cbxModule"
        Me.cbxModule.Size = New System.Drawing.Size(221, 22)
        Me.cbxModule.TabIndex = 1
        UltraToolTipInfo2.ToolTipText = "Select the relevant module from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxModule, UltraToolTipInfo2)
        '
        'cbxCourse
        '
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxCourse.DisplayLayout.Appearance = Appearance16
        Me.cbxCourse.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxCourse.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance17.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCourse.DisplayLayout.GroupByBox.Appearance = Appearance17
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCourse.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance18
        Me.cbxCourse.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance19.BackColor2 = System.Drawing.SystemColors.Control
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance19.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCourse.DisplayLayout.GroupByBox.PromptAppearance = Appearance19
        Me.cbxCourse.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxCourse.DisplayLayout.MaxRowScrollRegions = 1
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxCourse.DisplayLayout.Override.ActiveCellAppearance = Appearance20
        Appearance21.BackColor = System.Drawing.SystemColors.Highlight
        Appearance21.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxCourse.DisplayLayout.Override.ActiveRowAppearance = Appearance21
        Me.cbxCourse.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxCourse.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Me.cbxCourse.DisplayLayout.Override.CardAreaAppearance = Appearance22
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Appearance23.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxCourse.DisplayLayout.Override.CellAppearance = Appearance23
        Me.cbxCourse.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxCourse.DisplayLayout.Override.CellPadding = 0
        Appearance24.BackColor = System.Drawing.SystemColors.Control
        Appearance24.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance24.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance24.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCourse.DisplayLayout.Override.GroupByRowAppearance = Appearance24
        Appearance25.TextHAlignAsString = "Left"
        Me.cbxCourse.DisplayLayout.Override.HeaderAppearance = Appearance25
        Me.cbxCourse.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxCourse.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.Color.Silver
        Me.cbxCourse.DisplayLayout.Override.RowAppearance = Appearance26
        Me.cbxCourse.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance27.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxCourse.DisplayLayout.Override.TemplateAddRowAppearance = Appearance27
        Me.cbxCourse.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxCourse.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxCourse.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxCourse.Location = New System.Drawing.Point(97, 0)
        Me.cbxCourse.Name = "cbxCourse"
        Me.cbxCourse.Size = New System.Drawing.Size(221, 22)
        Me.cbxCourse.TabIndex = 0
        UltraToolTipInfo3.ToolTipText = "Select the relevant course from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCourse, UltraToolTipInfo3)
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.gbxInstrument)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(355, 244)
        '
        'gbxInstrument
        '
        Me.gbxInstrument.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbxInstrument.Controls.Add(Me.pnlHide)
        Me.gbxInstrument.Controls.Add(Me.UltraLabel2)
        Me.gbxInstrument.Controls.Add(Me.optHire)
        Me.gbxInstrument.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxInstrument.Location = New System.Drawing.Point(0, 0)
        Me.gbxInstrument.Name = "gbxInstrument"
        Me.gbxInstrument.Size = New System.Drawing.Size(355, 244)
        Me.gbxInstrument.TabIndex = 64
        Me.gbxInstrument.Text = "Resource"
        '
        'pnlHide
        '
        Me.pnlHide.Controls.Add(Me.lblPayerHireRemission)
        Me.pnlHide.Controls.Add(Me.BorderLabel13)
        Me.pnlHide.Controls.Add(Me.cbxHireRemission)
        Me.pnlHide.Controls.Add(Me.txtTotalHireCost)
        Me.pnlHide.Controls.Add(Me.cbxResource)
        Me.pnlHide.Controls.Add(Me.txtPayerHireRemissionDsc)
        Me.pnlHide.Controls.Add(Me.cbxHireRate)
        Me.pnlHide.Controls.Add(Me.txtHireRemission)
        Me.pnlHide.Controls.Add(Me.txtPayerHireRemission)
        Me.pnlHide.Controls.Add(Me.Label5)
        Me.pnlHide.Controls.Add(Me.txtHireCost)
        Me.pnlHide.Controls.Add(Me.cbxHireSubsidy)
        Me.pnlHide.Controls.Add(Me.txtHireSibling)
        Me.pnlHide.Controls.Add(Me.lblHireRate)
        Me.pnlHide.Controls.Add(Me.chkHireRemission)
        Me.pnlHide.Controls.Add(Me.chkHireSubsidy)
        Me.pnlHide.Controls.Add(Me.txtHireSubsidy)
        Me.pnlHide.Controls.Add(Me.lblTotalHireCost)
        Me.pnlHide.Location = New System.Drawing.Point(6, 52)
        Me.pnlHide.Name = "pnlHide"
        Me.pnlHide.Size = New System.Drawing.Size(335, 186)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlHide, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlHide.TabIndex = 154
        Me.pnlHide.Visible = False
        '
        'lblPayerHireRemission
        '
        Appearance28.TextHAlignAsString = "Right"
        Me.lblPayerHireRemission.Appearance = Appearance28
        Me.lblPayerHireRemission.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPayerHireRemission.Location = New System.Drawing.Point(-3, 89)
        Me.lblPayerHireRemission.Name = "lblPayerHireRemission"
        Me.lblPayerHireRemission.Size = New System.Drawing.Size(96, 14)
        Me.lblPayerHireRemission.TabIndex = 115
        Me.lblPayerHireRemission.Text = "Payer Remission:"
        Me.lblPayerHireRemission.Visible = False
        '
        'BorderLabel13
        '
        Appearance29.TextHAlignAsString = "Right"
        Me.BorderLabel13.Appearance = Appearance29
        Me.BorderLabel13.BackColorInternal = System.Drawing.Color.Transparent
        Me.BorderLabel13.Location = New System.Drawing.Point(25, 13)
        Me.BorderLabel13.Name = "BorderLabel13"
        Me.BorderLabel13.Size = New System.Drawing.Size(71, 14)
        Me.BorderLabel13.TabIndex = 53
        Me.BorderLabel13.Text = "Resource:"
        '
        'cbxHireRemission
        '
        Me.cbxHireRemission.LimitToList = True
        Me.cbxHireRemission.Location = New System.Drawing.Point(104, 109)
        Me.cbxHireRemission.Name = "cbxHireRemission"
        Me.cbxHireRemission.Size = New System.Drawing.Size(160, 22)
        Me.cbxHireRemission.TabIndex = 107
        UltraToolTipInfo4.ToolTipText = "Select the relevant remission from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxHireRemission, UltraToolTipInfo4)
        Me.cbxHireRemission.Visible = False
        '
        'txtTotalHireCost
        '
        Appearance30.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTotalHireCost.Appearance = Appearance30
        Me.txtTotalHireCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTotalHireCost.Location = New System.Drawing.Point(270, 158)
        Me.txtTotalHireCost.Name = "txtTotalHireCost"
        Me.txtTotalHireCost.ReadOnly = True
        Me.txtTotalHireCost.Size = New System.Drawing.Size(56, 21)
        Me.txtTotalHireCost.TabIndex = 47
        Me.txtTotalHireCost.TabStop = False
        Me.txtTotalHireCost.Text = "£0.00"
        '
        'cbxResource
        '
        Me.cbxResource.LimitToList = True
        Me.cbxResource.Location = New System.Drawing.Point(104, 9)
        Me.cbxResource.Name = "cbxResource"
        Me.cbxResource.Size = New System.Drawing.Size(160, 22)
        Me.cbxResource.TabIndex = 16
        UltraToolTipInfo5.ToolTipText = "Select the relevant resource from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxResource, UltraToolTipInfo5)
        '
        'txtPayerHireRemissionDsc
        '
        Appearance31.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerHireRemissionDsc.Appearance = Appearance31
        Me.txtPayerHireRemissionDsc.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerHireRemissionDsc.Location = New System.Drawing.Point(104, 85)
        Me.txtPayerHireRemissionDsc.Name = "txtPayerHireRemissionDsc"
        Me.txtPayerHireRemissionDsc.ReadOnly = True
        Me.txtPayerHireRemissionDsc.Size = New System.Drawing.Size(160, 21)
        Me.txtPayerHireRemissionDsc.TabIndex = 116
        Me.txtPayerHireRemissionDsc.TabStop = False
        Me.txtPayerHireRemissionDsc.Visible = False
        '
        'cbxHireRate
        '
        Me.cbxHireRate.LimitToList = True
        Me.cbxHireRate.Location = New System.Drawing.Point(104, 35)
        Me.cbxHireRate.Name = "cbxHireRate"
        Me.cbxHireRate.Size = New System.Drawing.Size(160, 22)
        Me.cbxHireRate.TabIndex = 106
        UltraToolTipInfo6.ToolTipText = "Select the relevant hire charge from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxHireRate, UltraToolTipInfo6)
        '
        'txtHireRemission
        '
        Appearance32.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHireRemission.Appearance = Appearance32
        Me.txtHireRemission.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHireRemission.Location = New System.Drawing.Point(270, 109)
        Me.txtHireRemission.Name = "txtHireRemission"
        Me.txtHireRemission.ReadOnly = True
        Me.txtHireRemission.Size = New System.Drawing.Size(55, 21)
        Me.txtHireRemission.TabIndex = 46
        Me.txtHireRemission.TabStop = False
        Me.txtHireRemission.Text = "£0.00"
        Me.txtHireRemission.Visible = False
        '
        'txtPayerHireRemission
        '
        Appearance33.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerHireRemission.Appearance = Appearance33
        Me.txtPayerHireRemission.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerHireRemission.Location = New System.Drawing.Point(270, 86)
        Me.txtPayerHireRemission.Name = "txtPayerHireRemission"
        Me.txtPayerHireRemission.ReadOnly = True
        Me.txtPayerHireRemission.Size = New System.Drawing.Size(55, 21)
        Me.txtPayerHireRemission.TabIndex = 117
        Me.txtPayerHireRemission.TabStop = False
        Me.txtPayerHireRemission.Text = "£0.00"
        Me.txtPayerHireRemission.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(219, 138)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 15)
        Me.Label5.TabIndex = 149
        Me.Label5.Text = "Sibling:"
        Me.Label5.Visible = False
        '
        'txtHireCost
        '
        Appearance34.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHireCost.Appearance = Appearance34
        Me.txtHireCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHireCost.Location = New System.Drawing.Point(270, 36)
        Me.txtHireCost.Name = "txtHireCost"
        Me.txtHireCost.ReadOnly = True
        Me.txtHireCost.Size = New System.Drawing.Size(55, 21)
        Me.txtHireCost.TabIndex = 42
        Me.txtHireCost.TabStop = False
        Me.txtHireCost.Text = "£0.00"
        '
        'cbxHireSubsidy
        '
        Me.cbxHireSubsidy.LimitToList = True
        Me.cbxHireSubsidy.Location = New System.Drawing.Point(104, 60)
        Me.cbxHireSubsidy.Name = "cbxHireSubsidy"
        Me.cbxHireSubsidy.Size = New System.Drawing.Size(160, 22)
        Me.cbxHireSubsidy.TabIndex = 152
        UltraToolTipInfo7.ToolTipText = "Select the relevant subsidy from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxHireSubsidy, UltraToolTipInfo7)
        Me.cbxHireSubsidy.Visible = False
        '
        'txtHireSibling
        '
        Appearance35.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHireSibling.Appearance = Appearance35
        Me.txtHireSibling.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHireSibling.Location = New System.Drawing.Point(270, 134)
        Me.txtHireSibling.Name = "txtHireSibling"
        Me.txtHireSibling.ReadOnly = True
        Me.txtHireSibling.Size = New System.Drawing.Size(56, 21)
        Me.txtHireSibling.TabIndex = 148
        Me.txtHireSibling.TabStop = False
        Me.txtHireSibling.Text = "£0.00"
        Me.txtHireSibling.Visible = False
        '
        'lblHireRate
        '
        Appearance36.TextHAlignAsString = "Right"
        Me.lblHireRate.Appearance = Appearance36
        Me.lblHireRate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHireRate.Location = New System.Drawing.Point(5, 41)
        Me.lblHireRate.Name = "lblHireRate"
        Me.lblHireRate.Size = New System.Drawing.Size(88, 14)
        Me.lblHireRate.TabIndex = 60
        Me.lblHireRate.Text = "Hire Charge:"
        '
        'chkHireRemission
        '
        Me.chkHireRemission.BackColor = System.Drawing.Color.Transparent
        Me.chkHireRemission.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHireRemission.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHireRemission.Location = New System.Drawing.Point(22, 111)
        Me.chkHireRemission.Name = "chkHireRemission"
        Me.chkHireRemission.Size = New System.Drawing.Size(80, 17)
        Me.chkHireRemission.TabIndex = 44
        Me.chkHireRemission.Text = "Remission:"
        UltraToolTipInfo8.ToolTipText = "Tick to include a remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkHireRemission, UltraToolTipInfo8)
        '
        'chkHireSubsidy
        '
        Me.chkHireSubsidy.BackColor = System.Drawing.Color.Transparent
        Me.chkHireSubsidy.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHireSubsidy.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHireSubsidy.Location = New System.Drawing.Point(33, 61)
        Me.chkHireSubsidy.Name = "chkHireSubsidy"
        Me.chkHireSubsidy.Size = New System.Drawing.Size(69, 21)
        Me.chkHireSubsidy.TabIndex = 140
        Me.chkHireSubsidy.Text = "Subsidy:"
        UltraToolTipInfo9.ToolTipText = "Tick to include a subsidy"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkHireSubsidy, UltraToolTipInfo9)
        Me.chkHireSubsidy.Visible = False
        '
        'txtHireSubsidy
        '
        Appearance37.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHireSubsidy.Appearance = Appearance37
        Me.txtHireSubsidy.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHireSubsidy.Location = New System.Drawing.Point(270, 60)
        Me.txtHireSubsidy.Name = "txtHireSubsidy"
        Me.txtHireSubsidy.ReadOnly = True
        Me.txtHireSubsidy.Size = New System.Drawing.Size(55, 21)
        Me.txtHireSubsidy.TabIndex = 143
        Me.txtHireSubsidy.TabStop = False
        Me.txtHireSubsidy.Text = "£0.00"
        Me.txtHireSubsidy.Visible = False
        '
        'lblTotalHireCost
        '
        Me.lblTotalHireCost.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTotalHireCost.Location = New System.Drawing.Point(225, 159)
        Me.lblTotalHireCost.Name = "lblTotalHireCost"
        Me.lblTotalHireCost.Size = New System.Drawing.Size(40, 16)
        Me.lblTotalHireCost.TabIndex = 50
        Me.lblTotalHireCost.Text = "Total:"
        '
        'UltraLabel2
        '
        Appearance38.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance38
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Location = New System.Drawing.Point(20, 32)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(71, 14)
        Me.UltraLabel2.TabIndex = 153
        Me.UltraLabel2.Text = "Source:"
        '
        'optHire
        '
        Me.optHire.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optHire.CheckedIndex = 2
        ValueListItem3.DataValue = "H"c
        ValueListItem3.DisplayText = "Hire"
        ValueListItem4.DataValue = "S"c
        ValueListItem4.DisplayText = "Schools"
        ValueListItem5.DataValue = "O"c
        ValueListItem5.DisplayText = "Own"
        Me.optHire.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4, ValueListItem5})
        Me.optHire.ItemSpacingVertical = 8
        Me.optHire.Location = New System.Drawing.Point(102, 28)
        Me.optHire.Name = "optHire"
        Me.optHire.Size = New System.Drawing.Size(239, 18)
        Me.optHire.TabIndex = 15
        Me.optHire.Text = "Own"
        UltraToolTipInfo10.ToolTipText = "Select the source of the resource"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optHire, UltraToolTipInfo10)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.gbxCourse)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(355, 244)
        '
        'gbxCourse
        '
        Me.gbxCourse.Controls.Add(Me.chkUnaccompaniedLeaver)
        Me.gbxCourse.Controls.Add(Me.chkAuditionRequired)
        Me.gbxCourse.Controls.Add(Me.UltraLabel7)
        Me.gbxCourse.Controls.Add(Me.txtStartGrade)
        Me.gbxCourse.Controls.Add(Me.txtPrevYearsInTuition)
        Me.gbxCourse.Controls.Add(Me.UltraLabel6)
        Me.gbxCourse.Controls.Add(Me.UltraLabel5)
        Me.gbxCourse.Controls.Add(Me.UltraLabel4)
        Me.gbxCourse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxCourse.Location = New System.Drawing.Point(0, 0)
        Me.gbxCourse.Name = "gbxCourse"
        Me.gbxCourse.Size = New System.Drawing.Size(355, 244)
        Me.gbxCourse.TabIndex = 0
        Me.gbxCourse.Text = "Course Details"
        '
        'chkUnaccompaniedLeaver
        '
        Me.chkUnaccompaniedLeaver.Location = New System.Drawing.Point(143, 120)
        Me.chkUnaccompaniedLeaver.Name = "chkUnaccompaniedLeaver"
        Me.chkUnaccompaniedLeaver.Size = New System.Drawing.Size(15, 20)
        Me.chkUnaccompaniedLeaver.TabIndex = 168
        UltraToolTipInfo11.ToolTipText = "Tick if there is an unaccompanied leaver"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUnaccompaniedLeaver, UltraToolTipInfo11)
        '
        'chkAuditionRequired
        '
        Me.chkAuditionRequired.Location = New System.Drawing.Point(143, 94)
        Me.chkAuditionRequired.Name = "chkAuditionRequired"
        Me.chkAuditionRequired.Size = New System.Drawing.Size(15, 20)
        Me.chkAuditionRequired.TabIndex = 159
        UltraToolTipInfo12.ToolTipText = "Tick if an audition is required"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAuditionRequired, UltraToolTipInfo12)
        '
        'UltraLabel7
        '
        Appearance39.TextHAlignAsString = "Right"
        Me.UltraLabel7.Appearance = Appearance39
        Me.UltraLabel7.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel7.Location = New System.Drawing.Point(9, 123)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(127, 17)
        Me.UltraLabel7.TabIndex = 167
        Me.UltraLabel7.Text = "Unaccompanied Leaver:"
        '
        'txtStartGrade
        '
        Me.txtStartGrade.AutoSize = False
        Me.txtStartGrade.Location = New System.Drawing.Point(143, 67)
        Me.txtStartGrade.Multiline = True
        Me.txtStartGrade.Name = "txtStartGrade"
        Me.txtStartGrade.Size = New System.Drawing.Size(185, 21)
        Me.txtStartGrade.TabIndex = 158
        UltraToolTipInfo13.ToolTipText = "Enter the grade"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtStartGrade, UltraToolTipInfo13)
        '
        'txtPrevYearsInTuition
        '
        Me.txtPrevYearsInTuition.Location = New System.Drawing.Point(143, 41)
        Me.txtPrevYearsInTuition.MaskInput = "nnn"
        Me.txtPrevYearsInTuition.Name = "txtPrevYearsInTuition"
        Me.txtPrevYearsInTuition.Size = New System.Drawing.Size(34, 21)
        Me.txtPrevYearsInTuition.TabIndex = 33
        UltraToolTipInfo14.ToolTipText = "Enter the number of years in tutition"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPrevYearsInTuition, UltraToolTipInfo14)
        '
        'UltraLabel6
        '
        Appearance40.TextHAlignAsString = "Right"
        Me.UltraLabel6.Appearance = Appearance40
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel6.Location = New System.Drawing.Point(31, 97)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(105, 17)
        Me.UltraLabel6.TabIndex = 32
        Me.UltraLabel6.Text = "Audition Required:"
        '
        'UltraLabel5
        '
        Appearance41.TextHAlignAsString = "Right"
        Me.UltraLabel5.Appearance = Appearance41
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Location = New System.Drawing.Point(32, 72)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(105, 17)
        Me.UltraLabel5.TabIndex = 31
        Me.UltraLabel5.Text = "Grade:"
        '
        'UltraLabel4
        '
        Appearance42.TextHAlignAsString = "Right"
        Me.UltraLabel4.Appearance = Appearance42
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Location = New System.Drawing.Point(31, 45)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(105, 17)
        Me.UltraLabel4.TabIndex = 30
        Me.UltraLabel4.Text = "Years in Tuition:"
        '
        'TabPageControl1
        '
        Me.TabPageControl1.Controls.Add(Me.tcCourses)
        Me.TabPageControl1.Controls.Add(Me.lblSubject)
        Me.TabPageControl1.Controls.Add(Me.cbxSubject)
        Me.TabPageControl1.Controls.Add(Me.cbxActivityPlan)
        Me.TabPageControl1.Controls.Add(Me.lblActivity)
        Me.TabPageControl1.Controls.Add(Me.cbxProvision)
        Me.TabPageControl1.Controls.Add(Me.lblProvision)
        Me.TabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabPageControl1.Name = "TabPageControl1"
        Me.TabPageControl1.Size = New System.Drawing.Size(429, 120)
        '
        'tcCourses
        '
        Me.tcCourses.Controls.Add(Me.UltraTabSharedControlsPage3)
        Me.tcCourses.Controls.Add(Me.UltraTabPageControl4)
        Me.tcCourses.Controls.Add(Me.UltraTabPageControl5)
        Me.tcCourses.Location = New System.Drawing.Point(0, 0)
        Me.tcCourses.Name = "tcCourses"
        Me.tcCourses.SharedControlsPage = Me.UltraTabSharedControlsPage3
        Me.tcCourses.Size = New System.Drawing.Size(318, 47)
        Me.tcCourses.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio
        Me.tcCourses.TabIndex = 160
        UltraTab2.Key = "Lessons"
        UltraTab2.TabPage = Me.UltraTabPageControl4
        UltraTab2.Text = "tab1"
        UltraTab3.Key = "Courses"
        UltraTab3.TabPage = Me.UltraTabPageControl5
        UltraTab3.Text = "tab2"
        Me.tcCourses.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2, UltraTab3})
        Me.tcCourses.UseAppStyling = False
        '
        'UltraTabSharedControlsPage3
        '
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(318, 47)
        '
        'lblSubject
        '
        Appearance43.TextHAlignAsString = "Right"
        Me.lblSubject.Appearance = Appearance43
        Me.lblSubject.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSubject.Location = New System.Drawing.Point(7, 101)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(82, 14)
        Me.lblSubject.TabIndex = 159
        Me.lblSubject.Text = "Subject:"
        '
        'cbxSubject
        '
        Me.cbxSubject.LimitToList = True
        Me.cbxSubject.Location = New System.Drawing.Point(97, 96)
        Me.cbxSubject.Name = "cbxSubject"
        Me.cbxSubject.Size = New System.Drawing.Size(221, 22)
        Me.cbxSubject.TabIndex = 5
        UltraToolTipInfo15.ToolTipText = "Select the relevant subject from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSubject, UltraToolTipInfo15)
        '
        'cbxActivityPlan
        '
        Me.cbxActivityPlan.LimitToList = True
        Me.cbxActivityPlan.Location = New System.Drawing.Point(97, 48)
        Me.cbxActivityPlan.Name = "cbxActivityPlan"
        Me.cbxActivityPlan.Size = New System.Drawing.Size(221, 22)
        Me.cbxActivityPlan.TabIndex = 3
        UltraToolTipInfo16.ToolTipText = "Select the relevant activity plan from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityPlan, UltraToolTipInfo16)
        '
        'lblActivity
        '
        Appearance44.TextHAlignAsString = "Right"
        Me.lblActivity.Appearance = Appearance44
        Me.lblActivity.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblActivity.Location = New System.Drawing.Point(7, 51)
        Me.lblActivity.Name = "lblActivity"
        Me.lblActivity.Size = New System.Drawing.Size(82, 14)
        Me.lblActivity.TabIndex = 27
        Me.lblActivity.Text = "Activity Plan:"
        '
        'cbxProvision
        '
        Me.cbxProvision.LimitToList = True
        Me.cbxProvision.Location = New System.Drawing.Point(97, 72)
        Me.cbxProvision.Name = "cbxProvision"
        Me.cbxProvision.Size = New System.Drawing.Size(221, 22)
        Me.cbxProvision.TabIndex = 4
        UltraToolTipInfo17.ToolTipText = "Select the relevant provision from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxProvision, UltraToolTipInfo17)
        '
        'lblProvision
        '
        Appearance45.TextHAlignAsString = "Right"
        Me.lblProvision.Appearance = Appearance45
        Me.lblProvision.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblProvision.Location = New System.Drawing.Point(7, 77)
        Me.lblProvision.Name = "lblProvision"
        Me.lblProvision.Size = New System.Drawing.Size(82, 14)
        Me.lblProvision.TabIndex = 154
        Me.lblProvision.Text = "Provision:"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.txtActivityPlan)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(429, 120)
        '
        'txtActivityPlan
        '
        Me.txtActivityPlan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtActivityPlan.Location = New System.Drawing.Point(0, 0)
        Me.txtActivityPlan.Name = "txtActivityPlan"
        Me.txtActivityPlan.Size = New System.Drawing.Size(429, 120)
        Me.txtActivityPlan.TabIndex = 0
        Me.txtActivityPlan.Text = "Click the button above to create a new lesson to use for this application"
        '
        'btnNewActivityPlan
        '
        Me.btnNewActivityPlan.Location = New System.Drawing.Point(295, 9)
        Me.btnNewActivityPlan.Name = "btnNewActivityPlan"
        Me.btnNewActivityPlan.Size = New System.Drawing.Size(24, 23)
        Me.btnNewActivityPlan.TabIndex = 0
        Me.btnNewActivityPlan.Text = "..."
        UltraToolTipInfo18.ToolTipText = "Click button to create new activity plan"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnNewActivityPlan, UltraToolTipInfo18)
        Me.btnNewActivityPlan.Visible = False
        '
        'pnlSummary
        '
        Me.pnlSummary.BackColor = System.Drawing.Color.Transparent
        Me.pnlSummary.Controls.Add(Me.gbxTuitionCredits)
        Me.pnlSummary.Controls.Add(Me.gbxCoachRoute)
        Me.pnlSummary.Controls.Add(Me.tcInstrument_Course)
        Me.pnlSummary.Controls.Add(Me.txtPupilName)
        Me.pnlSummary.Controls.Add(Me.txtPupilAddress)
        Me.pnlSummary.Controls.Add(Me.btnFindPayer)
        Me.pnlSummary.Controls.Add(Me.txtPayerName)
        Me.pnlSummary.Controls.Add(Me.btnFindPupil)
        Me.pnlSummary.Controls.Add(Me.txtPayerAddress)
        Me.pnlSummary.Controls.Add(Me.gbxSummary)
        Me.pnlSummary.Controls.Add(Me.gbxPayment)
        Me.pnlSummary.Controls.Add(Me.gbxApplicationDetail)
        Me.pnlSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSummary.Location = New System.Drawing.Point(0, 0)
        Me.pnlSummary.Name = "pnlSummary"
        Me.pnlSummary.Size = New System.Drawing.Size(1028, 568)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlSummary, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlSummary.TabIndex = 55
        '
        'gbxTuitionCredits
        '
        Me.gbxTuitionCredits.Controls.Add(Me.lblDuration)
        Me.gbxTuitionCredits.Controls.Add(Me.txtDuration)
        Me.gbxTuitionCredits.Location = New System.Drawing.Point(655, 357)
        Me.gbxTuitionCredits.Name = "gbxTuitionCredits"
        Me.gbxTuitionCredits.Size = New System.Drawing.Size(354, 70)
        Me.gbxTuitionCredits.TabIndex = 143
        Me.gbxTuitionCredits.Text = "Tuition Credits"
        '
        'lblDuration
        '
        Appearance46.TextHAlignAsString = "Right"
        Me.lblDuration.Appearance = Appearance46
        Me.lblDuration.Location = New System.Drawing.Point(25, 30)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(89, 19)
        Me.lblDuration.TabIndex = 1
        Me.lblDuration.Text = "Duration (mins):"
        '
        'txtDuration
        '
        Me.txtDuration.Increment = New Decimal(New Integer() {60, 0, 0, 0})
        Me.txtDuration.Location = New System.Drawing.Point(125, 27)
        Me.txtDuration.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.txtDuration.Name = "txtDuration"
        Me.txtDuration.Size = New System.Drawing.Size(59, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.txtDuration, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.txtDuration.TabIndex = 0
        UltraToolTipInfo19.ToolTipText = "Enter the duration of tuition credits, in minutes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDuration, UltraToolTipInfo19)
        '
        'gbxCoachRoute
        '
        Me.gbxCoachRoute.Controls.Add(Me.TortenixCoachRoute1)
        Me.gbxCoachRoute.Location = New System.Drawing.Point(651, 264)
        Me.gbxCoachRoute.Name = "gbxCoachRoute"
        Me.gbxCoachRoute.Size = New System.Drawing.Size(354, 87)
        Me.gbxCoachRoute.TabIndex = 141
        Me.gbxCoachRoute.Text = "Coach Route"
        '
        'TortenixCoachRoute1
        '
        Me.TortenixCoachRoute1.Location = New System.Drawing.Point(9, 21)
        Me.TortenixCoachRoute1.Name = "TortenixCoachRoute1"
        Me.TortenixCoachRoute1.Size = New System.Drawing.Size(319, 53)
        Me.TortenixCoachRoute1.TabIndex = 0
        UltraToolTipInfo20.ToolTipText = "Tick the box to include a coach trip and use the menus to enter details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixCoachRoute1, UltraToolTipInfo20)
        '
        'tcInstrument_Course
        '
        Appearance47.BackColor = System.Drawing.Color.Transparent
        Me.tcInstrument_Course.ActiveTabAppearance = Appearance47
        Appearance48.BackColor = System.Drawing.Color.Transparent
        Me.tcInstrument_Course.Appearance = Appearance48
        Appearance49.BackColor = System.Drawing.Color.Transparent
        Me.tcInstrument_Course.ClientAreaAppearance = Appearance49
        Me.tcInstrument_Course.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tcInstrument_Course.Controls.Add(Me.UltraTabPageControl1)
        Me.tcInstrument_Course.Controls.Add(Me.UltraTabPageControl3)
        Me.tcInstrument_Course.Location = New System.Drawing.Point(651, 10)
        Me.tcInstrument_Course.Name = "tcInstrument_Course"
        Appearance50.BackColor = System.Drawing.Color.Transparent
        Me.tcInstrument_Course.SelectedTabAppearance = Appearance50
        Me.tcInstrument_Course.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tcInstrument_Course.Size = New System.Drawing.Size(355, 244)
        Me.tcInstrument_Course.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio
        Appearance51.BackColor = System.Drawing.Color.Transparent
        Me.tcInstrument_Course.TabHeaderAreaAppearance = Appearance51
        Me.tcInstrument_Course.TabIndex = 140
        UltraTab4.Key = "Instrument"
        UltraTab4.TabPage = Me.UltraTabPageControl1
        UltraTab4.Text = "tab1"
        UltraTab5.Key = "Course"
        UltraTab5.TabPage = Me.UltraTabPageControl3
        UltraTab5.Text = "tab2"
        Me.tcInstrument_Course.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab4, UltraTab5})
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(355, 244)
        '
        'txtPupilName
        '
        Appearance52.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Appearance = Appearance52
        Me.txtPupilName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Location = New System.Drawing.Point(13, 32)
        Me.txtPupilName.Name = "txtPupilName"
        Me.txtPupilName.ReadOnly = True
        Me.txtPupilName.Size = New System.Drawing.Size(184, 21)
        Me.txtPupilName.TabIndex = 134
        Me.txtPupilName.TabStop = False
        UltraToolTipInfo21.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo21.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilName, UltraToolTipInfo21)
        '
        'txtPupilAddress
        '
        Appearance53.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Appearance = Appearance53
        Me.txtPupilAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Location = New System.Drawing.Point(13, 56)
        Me.txtPupilAddress.Multiline = True
        Me.txtPupilAddress.Name = "txtPupilAddress"
        Me.txtPupilAddress.ReadOnly = True
        Me.txtPupilAddress.Size = New System.Drawing.Size(184, 89)
        Me.txtPupilAddress.TabIndex = 135
        Me.txtPupilAddress.TabStop = False
        UltraToolTipInfo22.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo22.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilAddress, UltraToolTipInfo22)
        '
        'btnFindPayer
        '
        Me.btnFindPayer.Location = New System.Drawing.Point(12, 166)
        Me.btnFindPayer.Name = "btnFindPayer"
        Me.btnFindPayer.Size = New System.Drawing.Size(185, 23)
        Me.btnFindPayer.TabIndex = 139
        Me.btnFindPayer.Text = "Find Payer..."
        UltraToolTipInfo23.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo16.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPayer, UltraToolTipInfo23)
        '
        'txtPayerName
        '
        Appearance54.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Appearance = Appearance54
        Me.txtPayerName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Location = New System.Drawing.Point(12, 189)
        Me.txtPayerName.Name = "txtPayerName"
        Me.txtPayerName.ReadOnly = True
        Me.txtPayerName.Size = New System.Drawing.Size(184, 21)
        Me.txtPayerName.TabIndex = 136
        Me.txtPayerName.TabStop = False
        UltraToolTipInfo24.ToolTipText = "Payer's name and address."
        UltraToolTipInfo24.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerName, UltraToolTipInfo24)
        '
        'btnFindPupil
        '
        Me.btnFindPupil.Location = New System.Drawing.Point(13, 10)
        Me.btnFindPupil.Name = "btnFindPupil"
        Me.btnFindPupil.Size = New System.Drawing.Size(184, 23)
        Me.btnFindPupil.TabIndex = 138
        Me.btnFindPupil.Text = "Find Pupil..."
        UltraToolTipInfo25.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo18.ToolTipTextFormatted")
        UltraToolTipInfo25.ToolTipTitle = "Find Pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPupil, UltraToolTipInfo25)
        '
        'txtPayerAddress
        '
        Appearance55.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Appearance = Appearance55
        Me.txtPayerAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Location = New System.Drawing.Point(12, 212)
        Me.txtPayerAddress.Multiline = True
        Me.txtPayerAddress.Name = "txtPayerAddress"
        Me.txtPayerAddress.ReadOnly = True
        Me.txtPayerAddress.Size = New System.Drawing.Size(184, 89)
        Me.txtPayerAddress.TabIndex = 137
        Me.txtPayerAddress.TabStop = False
        UltraToolTipInfo26.ToolTipText = "Payer's name and address."
        UltraToolTipInfo26.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerAddress, UltraToolTipInfo26)
        '
        'gbxSummary
        '
        Me.gbxSummary.Controls.Add(Me.txtCoachFee)
        Me.gbxSummary.Controls.Add(Me.lblCoachRoute)
        Me.gbxSummary.Controls.Add(Me.txtEnrolment)
        Me.gbxSummary.Controls.Add(Me.txtTotalCost)
        Me.gbxSummary.Controls.Add(Me.lblTotalDue)
        Me.gbxSummary.Controls.Add(Me.chkReceiptRequired)
        Me.gbxSummary.Controls.Add(Me.lblEnrolment)
        Me.gbxSummary.Controls.Add(Me.lblTotalPaid)
        Me.gbxSummary.Controls.Add(Me.txtTotalPaid)
        Me.gbxSummary.Location = New System.Drawing.Point(651, 433)
        Me.gbxSummary.Name = "gbxSummary"
        Me.gbxSummary.Size = New System.Drawing.Size(354, 126)
        Me.gbxSummary.TabIndex = 99
        Me.gbxSummary.Text = "Summary"
        '
        'txtCoachFee
        '
        Appearance56.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtCoachFee.Appearance = Appearance56
        Me.txtCoachFee.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtCoachFee.Location = New System.Drawing.Point(117, 23)
        Me.txtCoachFee.Name = "txtCoachFee"
        Me.txtCoachFee.ReadOnly = True
        Me.txtCoachFee.Size = New System.Drawing.Size(56, 21)
        Me.txtCoachFee.TabIndex = 73
        Me.txtCoachFee.TabStop = False
        Me.txtCoachFee.Text = "£0.00"
        '
        'lblCoachRoute
        '
        Appearance57.TextHAlignAsString = "Right"
        Me.lblCoachRoute.Appearance = Appearance57
        Me.lblCoachRoute.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCoachRoute.Location = New System.Drawing.Point(9, 27)
        Me.lblCoachRoute.Name = "lblCoachRoute"
        Me.lblCoachRoute.Size = New System.Drawing.Size(90, 17)
        Me.lblCoachRoute.TabIndex = 72
        Me.lblCoachRoute.Text = "Coach Fee:"
        '
        'txtEnrolment
        '
        Appearance58.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEnrolment.Appearance = Appearance58
        Me.txtEnrolment.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEnrolment.Location = New System.Drawing.Point(117, 48)
        Me.txtEnrolment.Name = "txtEnrolment"
        Me.txtEnrolment.ReadOnly = True
        Me.txtEnrolment.Size = New System.Drawing.Size(56, 21)
        Me.txtEnrolment.TabIndex = 62
        Me.txtEnrolment.TabStop = False
        Me.txtEnrolment.Text = "£0.00"
        '
        'txtTotalCost
        '
        Appearance59.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTotalCost.Appearance = Appearance59
        Me.txtTotalCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTotalCost.Location = New System.Drawing.Point(117, 73)
        Me.txtTotalCost.Name = "txtTotalCost"
        Me.txtTotalCost.ReadOnly = True
        Me.txtTotalCost.Size = New System.Drawing.Size(56, 21)
        Me.txtTotalCost.TabIndex = 48
        Me.txtTotalCost.TabStop = False
        Me.txtTotalCost.Text = "£0.00"
        '
        'lblTotalDue
        '
        Appearance60.TextHAlignAsString = "Right"
        Me.lblTotalDue.Appearance = Appearance60
        Me.lblTotalDue.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTotalDue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalDue.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblTotalDue.Location = New System.Drawing.Point(19, 77)
        Me.lblTotalDue.Name = "lblTotalDue"
        Me.lblTotalDue.Size = New System.Drawing.Size(80, 24)
        Me.lblTotalDue.TabIndex = 51
        Me.lblTotalDue.Text = "Total Due:"
        '
        'chkReceiptRequired
        '
        Me.chkReceiptRequired.BackColor = System.Drawing.Color.Transparent
        Me.chkReceiptRequired.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkReceiptRequired.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkReceiptRequired.Location = New System.Drawing.Point(226, 49)
        Me.chkReceiptRequired.Name = "chkReceiptRequired"
        Me.chkReceiptRequired.Size = New System.Drawing.Size(113, 24)
        Me.chkReceiptRequired.TabIndex = 61
        Me.chkReceiptRequired.Text = "Receipt Required"
        UltraToolTipInfo27.ToolTipText = "Tick if a receipt is required"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkReceiptRequired, UltraToolTipInfo27)
        '
        'lblEnrolment
        '
        Appearance61.TextHAlignAsString = "Right"
        Me.lblEnrolment.Appearance = Appearance61
        Me.lblEnrolment.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblEnrolment.Location = New System.Drawing.Point(9, 52)
        Me.lblEnrolment.Name = "lblEnrolment"
        Me.lblEnrolment.Size = New System.Drawing.Size(90, 17)
        Me.lblEnrolment.TabIndex = 63
        Me.lblEnrolment.Text = "Enrolment Fee:"
        '
        'lblTotalPaid
        '
        Appearance62.TextHAlignAsString = "Right"
        Me.lblTotalPaid.Appearance = Appearance62
        Me.lblTotalPaid.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTotalPaid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPaid.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblTotalPaid.Location = New System.Drawing.Point(19, 101)
        Me.lblTotalPaid.Name = "lblTotalPaid"
        Me.lblTotalPaid.Size = New System.Drawing.Size(80, 24)
        Me.lblTotalPaid.TabIndex = 71
        Me.lblTotalPaid.Text = "Total Paid:"
        '
        'txtTotalPaid
        '
        Appearance63.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTotalPaid.Appearance = Appearance63
        Me.txtTotalPaid.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTotalPaid.Location = New System.Drawing.Point(117, 97)
        Me.txtTotalPaid.Name = "txtTotalPaid"
        Me.txtTotalPaid.Size = New System.Drawing.Size(56, 21)
        Me.txtTotalPaid.TabIndex = 70
        Me.txtTotalPaid.Text = "£0.00"
        UltraToolTipInfo28.ToolTipText = "Enter the total paid amount"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTotalPaid, UltraToolTipInfo28)
        '
        'gbxPayment
        '
        Me.gbxPayment.Controls.Add(Me.txtChequeNo)
        Me.gbxPayment.Controls.Add(Me.optPaymentType)
        Me.gbxPayment.Controls.Add(Me.BorderLabel14)
        Me.gbxPayment.Controls.Add(Me.txtPaymentNotes)
        Me.gbxPayment.Location = New System.Drawing.Point(203, 437)
        Me.gbxPayment.Name = "gbxPayment"
        Me.gbxPayment.Size = New System.Drawing.Size(445, 126)
        Me.gbxPayment.TabIndex = 98
        Me.gbxPayment.Text = "Payment Details"
        '
        'txtChequeNo
        '
        Me.txtChequeNo.Location = New System.Drawing.Point(113, 76)
        Me.txtChequeNo.Name = "txtChequeNo"
        Me.txtChequeNo.Size = New System.Drawing.Size(55, 21)
        Me.txtChequeNo.TabIndex = 6
        UltraToolTipInfo29.ToolTipText = "Enter the cheque number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtChequeNo, UltraToolTipInfo29)
        Me.txtChequeNo.Visible = False
        '
        'optPaymentType
        '
        Me.optPaymentType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optPaymentType.CheckedIndex = 1
        ValueListItem6.DataValue = CType(0, Byte)
        ValueListItem6.DisplayText = "Cash"
        ValueListItem7.DataValue = CType(5, Byte)
        ValueListItem7.DisplayText = "On Account"
        ValueListItem8.DataValue = CType(1, Byte)
        ValueListItem8.DisplayText = "Cheque"
        Me.optPaymentType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem7, ValueListItem8})
        Me.optPaymentType.ItemSpacingVertical = 6
        Me.optPaymentType.Location = New System.Drawing.Point(10, 32)
        Me.optPaymentType.Name = "optPaymentType"
        Me.optPaymentType.Size = New System.Drawing.Size(93, 72)
        Me.optPaymentType.TabIndex = 98
        Me.optPaymentType.Text = "On Account"
        UltraToolTipInfo30.ToolTipText = "Select the relevant payment method"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optPaymentType, UltraToolTipInfo30)
        '
        'BorderLabel14
        '
        Appearance64.TextHAlignAsString = "Right"
        Me.BorderLabel14.Appearance = Appearance64
        Me.BorderLabel14.BackColorInternal = System.Drawing.Color.Transparent
        Me.BorderLabel14.Location = New System.Drawing.Point(105, 35)
        Me.BorderLabel14.Name = "BorderLabel14"
        Me.BorderLabel14.Size = New System.Drawing.Size(87, 16)
        Me.BorderLabel14.TabIndex = 58
        Me.BorderLabel14.Text = "Payment Notes:"
        '
        'txtPaymentNotes
        '
        Me.txtPaymentNotes.AutoSize = False
        Me.txtPaymentNotes.Location = New System.Drawing.Point(198, 32)
        Me.txtPaymentNotes.Multiline = True
        Me.txtPaymentNotes.Name = "txtPaymentNotes"
        Me.txtPaymentNotes.Size = New System.Drawing.Size(228, 87)
        Me.txtPaymentNotes.TabIndex = 57
        UltraToolTipInfo31.ToolTipText = "Enter relevant payment notes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPaymentNotes, UltraToolTipInfo31)
        '
        'gbxApplicationDetail
        '
        Me.gbxApplicationDetail.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbxApplicationDetail.Controls.Add(Me.txtPupilDuration)
        Me.gbxApplicationDetail.Controls.Add(Me.lblPupilDuration)
        Me.gbxApplicationDetail.Controls.Add(Me.lblInvoiceSet)
        Me.gbxApplicationDetail.Controls.Add(Me.cbxInvoiceSet)
        Me.gbxApplicationDetail.Controls.Add(Me.cbxGroup)
        Me.gbxApplicationDetail.Controls.Add(Me.lblGroup)
        Me.gbxApplicationDetail.Controls.Add(Me.optLessonType)
        Me.gbxApplicationDetail.Controls.Add(Me.lblLessonType)
        Me.gbxApplicationDetail.Controls.Add(Me.btnNewActivityPlan)
        Me.gbxApplicationDetail.Controls.Add(Me.optActivityPlan)
        Me.gbxApplicationDetail.Controls.Add(Me.tcActivityPlan)
        Me.gbxApplicationDetail.Controls.Add(Me.txtTuitionNotes)
        Me.gbxApplicationDetail.Controls.Add(Me.UltraLabel1)
        Me.gbxApplicationDetail.Controls.Add(Me.cbxCustomer)
        Me.gbxApplicationDetail.Controls.Add(Me.lblPayerRemission)
        Me.gbxApplicationDetail.Controls.Add(Me.lblTuitionTotal)
        Me.gbxApplicationDetail.Controls.Add(Me.lblCustomer)
        Me.gbxApplicationDetail.Controls.Add(Me.Label4)
        Me.gbxApplicationDetail.Controls.Add(Me.lblStartDate)
        Me.gbxApplicationDetail.Controls.Add(Me.Label3)
        Me.gbxApplicationDetail.Controls.Add(Me.txtTuitionSubsidy)
        Me.gbxApplicationDetail.Controls.Add(Me.txtTuitionMulti)
        Me.gbxApplicationDetail.Controls.Add(Me.chkTuitionRemission)
        Me.gbxApplicationDetail.Controls.Add(Me.txtTuitionSibling)
        Me.gbxApplicationDetail.Controls.Add(Me.txtTuitionRemission)
        Me.gbxApplicationDetail.Controls.Add(Me.dtStartDate)
        Me.gbxApplicationDetail.Controls.Add(Me.txtTotalTuitionCost)
        Me.gbxApplicationDetail.Controls.Add(Me.txtTuitionCost)
        Me.gbxApplicationDetail.Controls.Add(Me.lblActivityRate)
        Me.gbxApplicationDetail.Controls.Add(Me.cbxActivityRate)
        Me.gbxApplicationDetail.Controls.Add(Me.cbxAssessment)
        Me.gbxApplicationDetail.Controls.Add(Me.cbxTuitionRemission)
        Me.gbxApplicationDetail.Controls.Add(Me.lblAssessment)
        Me.gbxApplicationDetail.Controls.Add(Me.chkSubsidy)
        Me.gbxApplicationDetail.Controls.Add(Me.cbxSubsidy)
        Me.gbxApplicationDetail.Controls.Add(Me.txtTuitionPayerRemission)
        Me.gbxApplicationDetail.Controls.Add(Me.txtPayerRemissionDsc)
        Me.gbxApplicationDetail.Location = New System.Drawing.Point(200, 7)
        Me.gbxApplicationDetail.Name = "gbxApplicationDetail"
        Me.gbxApplicationDetail.Size = New System.Drawing.Size(445, 430)
        Me.gbxApplicationDetail.TabIndex = 54
        '
        'txtPupilDuration
        '
        Me.txtPupilDuration.Location = New System.Drawing.Point(108, 204)
        Me.txtPupilDuration.Name = "txtPupilDuration"
        Me.txtPupilDuration.Size = New System.Drawing.Size(46, 21)
        Me.txtPupilDuration.TabIndex = 168
        UltraToolTipInfo32.ToolTipText = "Enter the cheque number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilDuration, UltraToolTipInfo32)
        '
        'lblPupilDuration
        '
        Appearance65.TextHAlignAsString = "Right"
        Me.lblPupilDuration.Appearance = Appearance65
        Me.lblPupilDuration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPupilDuration.Location = New System.Drawing.Point(37, 208)
        Me.lblPupilDuration.Name = "lblPupilDuration"
        Me.lblPupilDuration.Size = New System.Drawing.Size(60, 16)
        Me.lblPupilDuration.TabIndex = 166
        Me.lblPupilDuration.Text = "Duration:"
        '
        'lblInvoiceSet
        '
        Appearance66.TextHAlignAsString = "Right"
        Appearance66.TextVAlignAsString = "Middle"
        Me.lblInvoiceSet.Appearance = Appearance66
        Me.lblInvoiceSet.Location = New System.Drawing.Point(-1, 233)
        Me.lblInvoiceSet.Name = "lblInvoiceSet"
        Me.lblInvoiceSet.Size = New System.Drawing.Size(100, 19)
        Me.lblInvoiceSet.TabIndex = 167
        Me.lblInvoiceSet.Text = "Invoice Set:"
        '
        'cbxInvoiceSet
        '
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Appearance67.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxInvoiceSet.DisplayLayout.Appearance = Appearance67
        Me.cbxInvoiceSet.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxInvoiceSet.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance68.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance68.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance68.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance68.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.Appearance = Appearance68
        Appearance69.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance69
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance70.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance70.BackColor2 = System.Drawing.SystemColors.Control
        Appearance70.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance70.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.PromptAppearance = Appearance70
        Me.cbxInvoiceSet.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxInvoiceSet.DisplayLayout.MaxRowScrollRegions = 1
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Appearance71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveCellAppearance = Appearance71
        Appearance72.BackColor = System.Drawing.SystemColors.Highlight
        Appearance72.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveRowAppearance = Appearance72
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.CardAreaAppearance = Appearance73
        Appearance74.BorderColor = System.Drawing.Color.Silver
        Appearance74.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxInvoiceSet.DisplayLayout.Override.CellAppearance = Appearance74
        Me.cbxInvoiceSet.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxInvoiceSet.DisplayLayout.Override.CellPadding = 0
        Appearance75.BackColor = System.Drawing.SystemColors.Control
        Appearance75.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance75.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance75.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance75.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.GroupByRowAppearance = Appearance75
        Appearance76.TextHAlignAsString = "Left"
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderAppearance = Appearance76
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance77.BackColor = System.Drawing.SystemColors.Window
        Appearance77.BorderColor = System.Drawing.Color.Silver
        Me.cbxInvoiceSet.DisplayLayout.Override.RowAppearance = Appearance77
        Me.cbxInvoiceSet.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance78.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxInvoiceSet.DisplayLayout.Override.TemplateAddRowAppearance = Appearance78
        Me.cbxInvoiceSet.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxInvoiceSet.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxInvoiceSet.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxInvoiceSet.Location = New System.Drawing.Point(107, 230)
        Me.cbxInvoiceSet.Name = "cbxInvoiceSet"
        Me.cbxInvoiceSet.Size = New System.Drawing.Size(221, 22)
        Me.cbxInvoiceSet.TabIndex = 166
        UltraToolTipInfo33.ToolTipText = "Select the relevant invoice set from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxInvoiceSet, UltraToolTipInfo33)
        '
        'cbxGroup
        '
        Me.cbxGroup.LimitToList = True
        Me.cbxGroup.Location = New System.Drawing.Point(218, 205)
        Me.cbxGroup.Name = "cbxGroup"
        Me.cbxGroup.Size = New System.Drawing.Size(110, 22)
        Me.cbxGroup.TabIndex = 7
        UltraToolTipInfo34.ToolTipText = "Select the relevant group from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxGroup, UltraToolTipInfo34)
        Me.cbxGroup.Visible = False
        '
        'lblGroup
        '
        Appearance79.TextHAlignAsString = "Right"
        Me.lblGroup.Appearance = Appearance79
        Me.lblGroup.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblGroup.Location = New System.Drawing.Point(160, 208)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(48, 16)
        Me.lblGroup.TabIndex = 164
        Me.lblGroup.Text = "Group:"
        Me.lblGroup.Visible = False
        '
        'optLessonType
        '
        Me.optLessonType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optLessonType.CheckedIndex = 0
        ValueListItem1.DataValue = "I"c
        ValueListItem1.DisplayText = "Individual"
        ValueListItem2.DataValue = "S"c
        ValueListItem2.DisplayText = "Shared"
        ValueListItem9.DataValue = "G"c
        ValueListItem9.DisplayText = "Group"
        ValueListItem10.DataValue = "O"c
        ValueListItem10.DisplayText = "Other"
        Me.optLessonType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem9, ValueListItem10})
        Me.optLessonType.ItemSpacingHorizontal = 4
        Me.optLessonType.ItemSpacingVertical = 6
        Me.optLessonType.Location = New System.Drawing.Point(107, 184)
        Me.optLessonType.Name = "optLessonType"
        Me.optLessonType.Size = New System.Drawing.Size(274, 20)
        Me.optLessonType.TabIndex = 6
        Me.optLessonType.Text = "Individual"
        UltraToolTipInfo35.ToolTipText = "Tick the box next to the lesson type to select it"
        UltraToolTipInfo35.ToolTipTitle = "Lesson Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optLessonType, UltraToolTipInfo35)
        '
        'lblLessonType
        '
        Appearance80.TextHAlignAsString = "Right"
        Me.lblLessonType.Appearance = Appearance80
        Me.lblLessonType.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblLessonType.Location = New System.Drawing.Point(22, 187)
        Me.lblLessonType.Name = "lblLessonType"
        Me.lblLessonType.Size = New System.Drawing.Size(72, 13)
        Me.lblLessonType.TabIndex = 165
        Me.lblLessonType.Text = "Lesson Type:"
        UltraToolTipInfo36.ToolTipTextFormatted = "If this is a group lesson,<br/>select the pupil's group<br/>below.<br/>"
        UltraToolTipInfo36.ToolTipTitle = "Lesson Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLessonType, UltraToolTipInfo36)
        '
        'optActivityPlan
        '
        Me.optActivityPlan.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optActivityPlan.CheckedIndex = 1
        ValueListItem13.DataValue = "E"c
        ValueListItem13.DisplayText = "Use Existing Lesson"
        ValueListItem14.DataValue = "N"c
        ValueListItem14.DisplayText = "Create New Lesson"
        Me.optActivityPlan.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem13, ValueListItem14})
        Me.optActivityPlan.ItemSpacingHorizontal = 20
        Me.optActivityPlan.Location = New System.Drawing.Point(24, 14)
        Me.optActivityPlan.Name = "optActivityPlan"
        Me.optActivityPlan.Size = New System.Drawing.Size(265, 21)
        Me.optActivityPlan.TabIndex = 161
        Me.optActivityPlan.Text = "Create New Lesson"
        UltraToolTipInfo37.ToolTipText = "Select whether to use existing lesson or create new lesson"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optActivityPlan, UltraToolTipInfo37)
        '
        'tcActivityPlan
        '
        Appearance81.BackColor = System.Drawing.Color.Transparent
        Appearance81.BorderColor = System.Drawing.Color.Transparent
        Me.tcActivityPlan.Appearance = Appearance81
        Me.tcActivityPlan.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcActivityPlan.Controls.Add(Me.TabPageControl1)
        Me.tcActivityPlan.Controls.Add(Me.UltraTabPageControl2)
        Me.tcActivityPlan.Location = New System.Drawing.Point(10, 59)
        Me.tcActivityPlan.Name = "tcActivityPlan"
        Me.tcActivityPlan.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcActivityPlan.Size = New System.Drawing.Size(429, 120)
        Me.tcActivityPlan.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio
        Me.tcActivityPlan.TabIndex = 2
        UltraTabExistingActivityPlan.Key = "ExistingActivityPlan"
        UltraTabExistingActivityPlan.TabPage = Me.TabPageControl1
        UltraTabExistingActivityPlan.Text = "tab1"
        UltraTabNewActivityPlan.Key = "NewActivityPlan"
        UltraTabNewActivityPlan.TabPage = Me.UltraTabPageControl2
        UltraTabNewActivityPlan.Text = "tab2"
        Me.tcActivityPlan.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTabExistingActivityPlan, UltraTabNewActivityPlan})
        Me.tcActivityPlan.UseAppStyling = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(429, 120)
        '
        'txtTuitionNotes
        '
        Me.txtTuitionNotes.AutoSize = False
        Me.txtTuitionNotes.Location = New System.Drawing.Point(107, 402)
        Me.txtTuitionNotes.Multiline = True
        Me.txtTuitionNotes.Name = "txtTuitionNotes"
        Me.txtTuitionNotes.Size = New System.Drawing.Size(322, 21)
        Me.txtTuitionNotes.TabIndex = 157
        UltraToolTipInfo38.ToolTipText = "Enter relevant tuition notes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTuitionNotes, UltraToolTipInfo38)
        '
        'UltraLabel1
        '
        Appearance82.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance82
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Location = New System.Drawing.Point(14, 406)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(85, 17)
        Me.UltraLabel1.TabIndex = 156
        Me.UltraLabel1.Text = "Tuition Notes:"
        '
        'cbxCustomer
        '
        Me.cbxCustomer.AllowNull = Infragistics.Win.DefaultableBoolean.[False]
        Me.cbxCustomer.LimitToList = True
        Me.cbxCustomer.Location = New System.Drawing.Point(107, 35)
        Me.cbxCustomer.Name = "cbxCustomer"
        Me.cbxCustomer.Size = New System.Drawing.Size(221, 22)
        Me.cbxCustomer.TabIndex = 1
        UltraToolTipInfo39.ToolTipText = "Select relevant school from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCustomer, UltraToolTipInfo39)
        '
        'lblPayerRemission
        '
        Appearance83.TextHAlignAsString = "Right"
        Me.lblPayerRemission.Appearance = Appearance83
        Me.lblPayerRemission.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPayerRemission.Location = New System.Drawing.Point(-2, 304)
        Me.lblPayerRemission.Name = "lblPayerRemission"
        Me.lblPayerRemission.Size = New System.Drawing.Size(100, 18)
        Me.lblPayerRemission.TabIndex = 113
        Me.lblPayerRemission.Text = "Payer Remission:"
        '
        'lblTuitionTotal
        '
        Me.lblTuitionTotal.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTuitionTotal.Location = New System.Drawing.Point(337, 332)
        Me.lblTuitionTotal.Name = "lblTuitionTotal"
        Me.lblTuitionTotal.Size = New System.Drawing.Size(34, 15)
        Me.lblTuitionTotal.TabIndex = 49
        Me.lblTuitionTotal.Text = "Total:"
        '
        'lblCustomer
        '
        Appearance84.TextHAlignAsString = "Right"
        Me.lblCustomer.Appearance = Appearance84
        Me.lblCustomer.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCustomer.Location = New System.Drawing.Point(16, 40)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(82, 14)
        Me.lblCustomer.TabIndex = 25
        Me.lblCustomer.Text = "School:"
        '
        'Label4
        '
        Me.Label4.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(331, 309)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 17)
        Me.Label4.TabIndex = 147
        Me.Label4.Text = "Sibling:"
        '
        'lblStartDate
        '
        Appearance85.TextHAlignAsString = "Right"
        Me.lblStartDate.Appearance = Appearance85
        Me.lblStartDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblStartDate.Location = New System.Drawing.Point(6, 382)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(93, 17)
        Me.lblStartDate.TabIndex = 29
        Me.lblStartDate.Text = "Start On or After:"
        '
        'Label3
        '
        Me.Label3.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(338, 285)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 16)
        Me.Label3.TabIndex = 146
        Me.Label3.Text = "Multi:"
        '
        'txtTuitionSubsidy
        '
        Appearance86.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTuitionSubsidy.Appearance = Appearance86
        Me.txtTuitionSubsidy.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTuitionSubsidy.Location = New System.Drawing.Point(273, 281)
        Me.txtTuitionSubsidy.Name = "txtTuitionSubsidy"
        Me.txtTuitionSubsidy.ReadOnly = True
        Me.txtTuitionSubsidy.Size = New System.Drawing.Size(55, 21)
        Me.txtTuitionSubsidy.TabIndex = 36
        Me.txtTuitionSubsidy.TabStop = False
        Me.txtTuitionSubsidy.Text = "£0.00"
        Me.txtTuitionSubsidy.Visible = False
        '
        'txtTuitionMulti
        '
        Appearance87.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTuitionMulti.Appearance = Appearance87
        Me.txtTuitionMulti.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTuitionMulti.Location = New System.Drawing.Point(376, 281)
        Me.txtTuitionMulti.Name = "txtTuitionMulti"
        Me.txtTuitionMulti.ReadOnly = True
        Me.txtTuitionMulti.Size = New System.Drawing.Size(53, 21)
        Me.txtTuitionMulti.TabIndex = 144
        Me.txtTuitionMulti.TabStop = False
        Me.txtTuitionMulti.Text = "£0.00"
        '
        'chkTuitionRemission
        '
        Me.chkTuitionRemission.BackColor = System.Drawing.Color.Transparent
        Me.chkTuitionRemission.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTuitionRemission.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTuitionRemission.Location = New System.Drawing.Point(24, 330)
        Me.chkTuitionRemission.Name = "chkTuitionRemission"
        Me.chkTuitionRemission.Size = New System.Drawing.Size(81, 15)
        Me.chkTuitionRemission.TabIndex = 11
        Me.chkTuitionRemission.Text = "Remission:"
        UltraToolTipInfo40.ToolTipText = "Tick box to include a remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTuitionRemission, UltraToolTipInfo40)
        '
        'txtTuitionSibling
        '
        Appearance88.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTuitionSibling.Appearance = Appearance88
        Me.txtTuitionSibling.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTuitionSibling.Location = New System.Drawing.Point(376, 305)
        Me.txtTuitionSibling.Name = "txtTuitionSibling"
        Me.txtTuitionSibling.ReadOnly = True
        Me.txtTuitionSibling.Size = New System.Drawing.Size(53, 21)
        Me.txtTuitionSibling.TabIndex = 145
        Me.txtTuitionSibling.TabStop = False
        Me.txtTuitionSibling.Text = "£0.00"
        '
        'txtTuitionRemission
        '
        Appearance89.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTuitionRemission.Appearance = Appearance89
        Me.txtTuitionRemission.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTuitionRemission.Location = New System.Drawing.Point(273, 330)
        Me.txtTuitionRemission.Name = "txtTuitionRemission"
        Me.txtTuitionRemission.ReadOnly = True
        Me.txtTuitionRemission.Size = New System.Drawing.Size(55, 21)
        Me.txtTuitionRemission.TabIndex = 41
        Me.txtTuitionRemission.TabStop = False
        Me.txtTuitionRemission.Text = "£0.00"
        Me.txtTuitionRemission.Visible = False
        '
        'dtStartDate
        '
        Me.dtStartDate.Location = New System.Drawing.Point(107, 378)
        Me.dtStartDate.Name = "dtStartDate"
        Me.dtStartDate.Size = New System.Drawing.Size(120, 21)
        Me.dtStartDate.TabIndex = 14
        UltraToolTipInfo42.ToolTipText = "Select the date the pupil wishes to start on or after"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtStartDate, UltraToolTipInfo42)
        '
        'txtTotalTuitionCost
        '
        Appearance90.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTotalTuitionCost.Appearance = Appearance90
        Me.txtTotalTuitionCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTotalTuitionCost.Location = New System.Drawing.Point(376, 330)
        Me.txtTotalTuitionCost.Name = "txtTotalTuitionCost"
        Me.txtTotalTuitionCost.ReadOnly = True
        Me.txtTotalTuitionCost.Size = New System.Drawing.Size(53, 21)
        Me.txtTotalTuitionCost.TabIndex = 45
        Me.txtTotalTuitionCost.TabStop = False
        Me.txtTotalTuitionCost.Text = "£0.00"
        '
        'txtTuitionCost
        '
        Appearance91.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTuitionCost.Appearance = Appearance91
        Me.txtTuitionCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTuitionCost.Location = New System.Drawing.Point(273, 256)
        Me.txtTuitionCost.Name = "txtTuitionCost"
        Me.txtTuitionCost.ReadOnly = True
        Me.txtTuitionCost.Size = New System.Drawing.Size(55, 21)
        Me.txtTuitionCost.TabIndex = 35
        Me.txtTuitionCost.TabStop = False
        Me.txtTuitionCost.Text = "£0.00"
        '
        'lblActivityRate
        '
        Appearance92.TextHAlignAsString = "Right"
        Me.lblActivityRate.Appearance = Appearance92
        Me.lblActivityRate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblActivityRate.Location = New System.Drawing.Point(50, 258)
        Me.lblActivityRate.Name = "lblActivityRate"
        Me.lblActivityRate.Size = New System.Drawing.Size(48, 16)
        Me.lblActivityRate.TabIndex = 68
        Me.lblActivityRate.Text = "Charge:"
        '
        'cbxActivityRate
        '
        Me.cbxActivityRate.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxActivityRate.LimitToList = True
        Me.cbxActivityRate.Location = New System.Drawing.Point(107, 254)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(160, 22)
        Me.cbxActivityRate.TabIndex = 8
        UltraToolTipInfo43.ToolTipText = "Select the relevant charge from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityRate, UltraToolTipInfo43)
        '
        'cbxAssessment
        '
        Me.cbxAssessment.LimitToList = True
        Me.cbxAssessment.Location = New System.Drawing.Point(107, 353)
        Me.cbxAssessment.Name = "cbxAssessment"
        Me.cbxAssessment.Size = New System.Drawing.Size(160, 22)
        Me.cbxAssessment.TabIndex = 13
        UltraToolTipInfo44.ToolTipText = "Select the relevant assessment from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxAssessment, UltraToolTipInfo44)
        '
        'cbxTuitionRemission
        '
        Me.cbxTuitionRemission.LimitToList = True
        Me.cbxTuitionRemission.Location = New System.Drawing.Point(107, 328)
        Me.cbxTuitionRemission.MaxDropDownItems = 10
        Me.cbxTuitionRemission.Name = "cbxTuitionRemission"
        Me.cbxTuitionRemission.Size = New System.Drawing.Size(160, 22)
        Me.cbxTuitionRemission.TabIndex = 12
        UltraToolTipInfo45.ToolTipText = "Select the relevant remission from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTuitionRemission, UltraToolTipInfo45)
        '
        'lblAssessment
        '
        Appearance93.TextHAlignAsString = "Right"
        Me.lblAssessment.Appearance = Appearance93
        Me.lblAssessment.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAssessment.Location = New System.Drawing.Point(24, 357)
        Me.lblAssessment.Name = "lblAssessment"
        Me.lblAssessment.Size = New System.Drawing.Size(74, 22)
        Me.lblAssessment.TabIndex = 56
        Me.lblAssessment.Text = "Assessment:"
        '
        'chkSubsidy
        '
        Me.chkSubsidy.BackColor = System.Drawing.Color.Transparent
        Me.chkSubsidy.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSubsidy.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSubsidy.Location = New System.Drawing.Point(37, 278)
        Me.chkSubsidy.Name = "chkSubsidy"
        Me.chkSubsidy.Size = New System.Drawing.Size(68, 22)
        Me.chkSubsidy.TabIndex = 9
        Me.chkSubsidy.Text = "Subsidy:"
        UltraToolTipInfo46.ToolTipText = "Tick box to include a subsidy"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSubsidy, UltraToolTipInfo46)
        '
        'cbxSubsidy
        '
        Me.cbxSubsidy.LimitToList = True
        Me.cbxSubsidy.Location = New System.Drawing.Point(107, 279)
        Me.cbxSubsidy.Name = "cbxSubsidy"
        Me.cbxSubsidy.Size = New System.Drawing.Size(160, 22)
        Me.cbxSubsidy.TabIndex = 10
        UltraToolTipInfo47.ToolTipText = "Select the relevant subsidy from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSubsidy, UltraToolTipInfo47)
        Me.cbxSubsidy.Visible = False
        '
        'txtTuitionPayerRemission
        '
        Appearance94.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTuitionPayerRemission.Appearance = Appearance94
        Me.txtTuitionPayerRemission.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTuitionPayerRemission.Location = New System.Drawing.Point(273, 305)
        Me.txtTuitionPayerRemission.Name = "txtTuitionPayerRemission"
        Me.txtTuitionPayerRemission.ReadOnly = True
        Me.txtTuitionPayerRemission.Size = New System.Drawing.Size(55, 21)
        Me.txtTuitionPayerRemission.TabIndex = 112
        Me.txtTuitionPayerRemission.TabStop = False
        Me.txtTuitionPayerRemission.Text = "£0.00"
        '
        'txtPayerRemissionDsc
        '
        Appearance95.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerRemissionDsc.Appearance = Appearance95
        Me.txtPayerRemissionDsc.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerRemissionDsc.Location = New System.Drawing.Point(107, 304)
        Me.txtPayerRemissionDsc.Name = "txtPayerRemissionDsc"
        Me.txtPayerRemissionDsc.ReadOnly = True
        Me.txtPayerRemissionDsc.Size = New System.Drawing.Size(160, 21)
        Me.txtPayerRemissionDsc.TabIndex = 114
        Me.txtPayerRemissionDsc.TabStop = False
        '
        'frmPupilApplication
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1028, 757)
        Me.Name = "frmPupilApplication"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Application for Tuition"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl4.PerformLayout()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl5.PerformLayout()
        CType(Me.cbxModule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCourse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.gbxInstrument, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxInstrument.ResumeLayout(False)
        Me.pnlHide.ResumeLayout(False)
        Me.pnlHide.PerformLayout()
        CType(Me.cbxHireRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalHireCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerHireRemissionDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxHireRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHireRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerHireRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHireCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxHireSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHireSibling, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHireRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHireSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHireSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optHire, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.gbxCourse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxCourse.ResumeLayout(False)
        Me.gbxCourse.PerformLayout()
        CType(Me.chkUnaccompaniedLeaver, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAuditionRequired, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartGrade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrevYearsInTuition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageControl1.ResumeLayout(False)
        Me.TabPageControl1.PerformLayout()
        CType(Me.tcCourses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcCourses.ResumeLayout(False)
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvision, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.pnlSummary.ResumeLayout(False)
        Me.pnlSummary.PerformLayout()
        CType(Me.gbxTuitionCredits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTuitionCredits.ResumeLayout(False)
        CType(Me.txtDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxCoachRoute, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxCoachRoute.ResumeLayout(False)
        CType(Me.tcInstrument_Course, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcInstrument_Course.ResumeLayout(False)
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxSummary.ResumeLayout(False)
        Me.gbxSummary.PerformLayout()
        CType(Me.txtCoachFee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEnrolment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReceiptRequired, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalPaid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxPayment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPayment.ResumeLayout(False)
        Me.gbxPayment.PerformLayout()
        CType(Me.txtChequeNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPaymentType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPaymentNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxApplicationDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxApplicationDetail.ResumeLayout(False)
        Me.gbxApplicationDetail.PerformLayout()
        CType(Me.txtPupilDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optLessonType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optActivityPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcActivityPlan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcActivityPlan.ResumeLayout(False)
        CType(Me.txtTuitionNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTuitionSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTuitionMulti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTuitionRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTuitionSibling, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTuitionRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalTuitionCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTuitionCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAssessment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTuitionRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTuitionPayerRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerRemissionDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
