Partial Class frmExtractGroups
    Inherits Tortenix.CoreV4.frmBase
    Implements Tortenix.CoreV4.IExtract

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
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Mail Merge Groups", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to extract group data and send it to Excel", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce a report based on the Group Data", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractGroups))
        Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Email Groups", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo48 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to write to Groups", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send an SMS to Groups", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce labels to Groups", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send the data to Insight", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Group from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Genre from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Charge Category from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the Billing Type from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Genre", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant department from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Billing Type", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Area from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Charge Category", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Department", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Area", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a Specific Group", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to use all Group data in the Database", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim DateButton2 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Tab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Navigate")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgSQL = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.rdoMailMerge = New System.Windows.Forms.RadioButton()
        Me.rdoExcel = New System.Windows.Forms.RadioButton()
        Me.rdoReport = New System.Windows.Forms.RadioButton()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.rdoEmail = New System.Windows.Forms.RadioButton()
        Me.rdoWrite = New System.Windows.Forms.RadioButton()
        Me.rdoSendSMS = New System.Windows.Forms.RadioButton()
        Me.rdoProduceLabels = New System.Windows.Forms.RadioButton()
        Me.rdoExtractSQL = New System.Windows.Forms.RadioButton()
        Me.lblStart = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkIncludeNotes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cbxGroupSpecific = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlGroupCriteria = New System.Windows.Forms.Panel()
        Me.cbxGenre = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxChargeCategory = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkGenre = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkBillingType = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxArea = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkChargeCategory = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkDepartment = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkArea = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.rdoGroupSpecific = New System.Windows.Forms.RadioButton()
        Me.rdoGroupsAll = New System.Windows.Forms.RadioButton()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cbxYear = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlLessons = New System.Windows.Forms.Panel()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.calEndLesson = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.calStartLesson = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoIncludeActivityPlan = New System.Windows.Forms.RadioButton()
        Me.rdoIncludeLessons = New System.Windows.Forms.RadioButton()
        Me.rdoDontIncludeLessons = New System.Windows.Forms.RadioButton()
        Me.rdoLessons = New System.Windows.Forms.RadioButton()
        Me.rdoLessonsNone = New System.Windows.Forms.RadioButton()
        Me.rdoLessonNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoActivitiesSpecific = New System.Windows.Forms.RadioButton()
        Me.rdoActivitiesAny = New System.Windows.Forms.RadioButton()
        Me.pnlActivities = New System.Windows.Forms.Panel()
        Me.lvSelectedActivities = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lvAvailableActivities = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.btnActivityRemoveAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityAddAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityAdd = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoNoDebt = New System.Windows.Forms.RadioButton()
        Me.rdoOutstandingDebt = New System.Windows.Forms.RadioButton()
        Me.rdoDebtNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtReportTitle = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.frmReportWizard_Fill_Panel = New System.Windows.Forms.Panel()
        Me.tcWizard = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me._frmReportWizard_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmReportWizard_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmReportWizard_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.chkIncludeUserFields = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.chkIncludeNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxGroupSpecific, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGroupCriteria.SuspendLayout()
        CType(Me.cbxGenre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxChargeCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGenre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChargeCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl6.SuspendLayout()
        CType(Me.cbxYear, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLessons.SuspendLayout()
        CType(Me.calEndLesson, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.calStartLesson, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl8.SuspendLayout()
        Me.pnlActivities.SuspendLayout()
        CType(Me.lvSelectedActivities, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvAvailableActivities, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl9.SuspendLayout()
        CType(Me.txtReportTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmReportWizard_Fill_Panel.SuspendLayout()
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcWizard.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeUserFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.dgSQL)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoMailMerge)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExcel)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoReport)
        Me.UltraTabPageControl1.Controls.Add(Me.PictureBox2)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoEmail)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoWrite)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoSendSMS)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoProduceLabels)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExtractSQL)
        Me.UltraTabPageControl1.Controls.Add(Me.lblStart)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(772, 376)
        '
        'dgSQL
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgSQL.DisplayLayout.Appearance = Appearance1
        Me.dgSQL.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgSQL.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSQL.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.dgSQL.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSQL.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.dgSQL.DisplayLayout.MaxColScrollRegions = 1
        Me.dgSQL.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSQL.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgSQL.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.dgSQL.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgSQL.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgSQL.DisplayLayout.Override.CellAppearance = Appearance8
        Me.dgSQL.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgSQL.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.dgSQL.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.dgSQL.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgSQL.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.dgSQL.DisplayLayout.Override.RowAppearance = Appearance11
        Me.dgSQL.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgSQL.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.dgSQL.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgSQL.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgSQL.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgSQL.Location = New System.Drawing.Point(386, 198)
        Me.dgSQL.Name = "dgSQL"
        Me.dgSQL.Size = New System.Drawing.Size(343, 134)
        Me.dgSQL.TabIndex = 29
        Me.dgSQL.Text = "UltraGrid1"
        Me.dgSQL.Visible = False
        '
        'rdoMailMerge
        '
        Me.rdoMailMerge.AutoSize = True
        Me.rdoMailMerge.BackColor = System.Drawing.Color.Transparent
        Me.rdoMailMerge.Location = New System.Drawing.Point(90, 160)
        Me.rdoMailMerge.Name = "rdoMailMerge"
        Me.rdoMailMerge.Size = New System.Drawing.Size(114, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoMailMerge, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoMailMerge.TabIndex = 27
        Me.rdoMailMerge.Text = "Mail Merge Groups"
        UltraToolTipInfo44.ToolTipText = "Tick to Mail Merge Groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoMailMerge, UltraToolTipInfo44)
        Me.rdoMailMerge.UseVisualStyleBackColor = False
        '
        'rdoExcel
        '
        Me.rdoExcel.AutoSize = True
        Me.rdoExcel.BackColor = System.Drawing.Color.Transparent
        Me.rdoExcel.Location = New System.Drawing.Point(90, 350)
        Me.rdoExcel.Name = "rdoExcel"
        Me.rdoExcel.Size = New System.Drawing.Size(170, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoExcel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExcel.TabIndex = 26
        Me.rdoExcel.Text = "Extract data and send to Excel"
        UltraToolTipInfo45.ToolTipText = "Tick to extract group data and send it to Excel"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExcel, UltraToolTipInfo45)
        Me.rdoExcel.UseVisualStyleBackColor = False
        '
        'rdoReport
        '
        Me.rdoReport.AutoSize = True
        Me.rdoReport.BackColor = System.Drawing.Color.Transparent
        Me.rdoReport.Location = New System.Drawing.Point(90, 312)
        Me.rdoReport.Name = "rdoReport"
        Me.rdoReport.Size = New System.Drawing.Size(207, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoReport, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoReport.TabIndex = 17
        Me.rdoReport.Text = "Produce a report based on Group data"
        UltraToolTipInfo46.ToolTipText = "Tick to produce a report based on the Group Data"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoReport, UltraToolTipInfo46)
        Me.rdoReport.UseVisualStyleBackColor = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox2.TabIndex = 16
        Me.PictureBox2.TabStop = False
        '
        'rdoEmail
        '
        Me.rdoEmail.AutoSize = True
        Me.rdoEmail.BackColor = System.Drawing.Color.Transparent
        Me.rdoEmail.Location = New System.Drawing.Point(90, 198)
        Me.rdoEmail.Name = "rdoEmail"
        Me.rdoEmail.Size = New System.Drawing.Size(87, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoEmail, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEmail.TabIndex = 15
        Me.rdoEmail.Text = "Email Groups"
        UltraToolTipInfo47.ToolTipText = "Tick to Email Groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoEmail, UltraToolTipInfo47)
        Me.rdoEmail.UseVisualStyleBackColor = False
        '
        'rdoWrite
        '
        Me.rdoWrite.AutoSize = True
        Me.rdoWrite.BackColor = System.Drawing.Color.Transparent
        Me.rdoWrite.Location = New System.Drawing.Point(90, 122)
        Me.rdoWrite.Name = "rdoWrite"
        Me.rdoWrite.Size = New System.Drawing.Size(99, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoWrite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoWrite.TabIndex = 14
        Me.rdoWrite.Text = "Write to Groups"
        UltraToolTipInfo48.ToolTipText = "Tick to write to Groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoWrite, UltraToolTipInfo48)
        Me.rdoWrite.UseVisualStyleBackColor = False
        '
        'rdoSendSMS
        '
        Me.rdoSendSMS.AutoSize = True
        Me.rdoSendSMS.BackColor = System.Drawing.Color.Transparent
        Me.rdoSendSMS.Location = New System.Drawing.Point(90, 236)
        Me.rdoSendSMS.Name = "rdoSendSMS"
        Me.rdoSendSMS.Size = New System.Drawing.Size(125, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSendSMS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSendSMS.TabIndex = 13
        Me.rdoSendSMS.Text = "Send SMS to Groups"
        UltraToolTipInfo49.ToolTipText = "Tick to send an SMS to Groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSendSMS, UltraToolTipInfo49)
        Me.rdoSendSMS.UseVisualStyleBackColor = False
        '
        'rdoProduceLabels
        '
        Me.rdoProduceLabels.AutoSize = True
        Me.rdoProduceLabels.BackColor = System.Drawing.Color.Transparent
        Me.rdoProduceLabels.Location = New System.Drawing.Point(90, 274)
        Me.rdoProduceLabels.Name = "rdoProduceLabels"
        Me.rdoProduceLabels.Size = New System.Drawing.Size(151, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoProduceLabels, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoProduceLabels.TabIndex = 12
        Me.rdoProduceLabels.Text = "Produce Labels for Groups"
        UltraToolTipInfo50.ToolTipText = "Tick to produce labels to Groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoProduceLabels, UltraToolTipInfo50)
        Me.rdoProduceLabels.UseVisualStyleBackColor = False
        '
        'rdoExtractSQL
        '
        Me.rdoExtractSQL.AutoSize = True
        Me.rdoExtractSQL.BackColor = System.Drawing.Color.Transparent
        Me.rdoExtractSQL.Checked = True
        Me.rdoExtractSQL.Location = New System.Drawing.Point(90, 84)
        Me.rdoExtractSQL.Name = "rdoExtractSQL"
        Me.rdoExtractSQL.Size = New System.Drawing.Size(196, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoExtractSQL, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExtractSQL.TabIndex = 11
        Me.rdoExtractSQL.TabStop = True
        Me.rdoExtractSQL.Text = "Send Extract Query to Tortenix Insight"
        UltraToolTipInfo51.ToolTipText = "Tick to send the data to Insight"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExtractSQL, UltraToolTipInfo51)
        Me.rdoExtractSQL.UseVisualStyleBackColor = False
        '
        'lblStart
        '
        Me.lblStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStart.Location = New System.Drawing.Point(64, 25)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(551, 45)
        Me.lblStart.TabIndex = 5
        Me.lblStart.Text = "This wizard will guide you through the options available when extracting groups i" & _
            "nformation from the database"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.chkIncludeUserFields)
        Me.UltraTabPageControl2.Controls.Add(Me.chkIncludeNotes)
        Me.UltraTabPageControl2.Controls.Add(Me.PictureBox1)
        Me.UltraTabPageControl2.Controls.Add(Me.cbxGroupSpecific)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel10)
        Me.UltraTabPageControl2.Controls.Add(Me.pnlGroupCriteria)
        Me.UltraTabPageControl2.Controls.Add(Me.rdoGroupSpecific)
        Me.UltraTabPageControl2.Controls.Add(Me.rdoGroupsAll)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(1, 22)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(772, 376)
        '
        'chkIncludeNotes
        '
        Appearance13.TextHAlignAsString = "Left"
        Me.chkIncludeNotes.Appearance = Appearance13
        Me.chkIncludeNotes.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeNotes.Location = New System.Drawing.Point(541, 76)
        Me.chkIncludeNotes.Name = "chkIncludeNotes"
        Me.chkIncludeNotes.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludeNotes.TabIndex = 69
        Me.chkIncludeNotes.Text = "Include Notes"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'cbxGroupSpecific
        '
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxGroupSpecific.DisplayLayout.Appearance = Appearance14
        Me.cbxGroupSpecific.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxGroupSpecific.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxGroupSpecific.DisplayLayout.GroupByBox.Appearance = Appearance15
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxGroupSpecific.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance16
        Me.cbxGroupSpecific.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance17.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance17.BackColor2 = System.Drawing.SystemColors.Control
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxGroupSpecific.DisplayLayout.GroupByBox.PromptAppearance = Appearance17
        Me.cbxGroupSpecific.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxGroupSpecific.DisplayLayout.MaxRowScrollRegions = 1
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxGroupSpecific.DisplayLayout.Override.ActiveCellAppearance = Appearance18
        Appearance19.BackColor = System.Drawing.SystemColors.Highlight
        Appearance19.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxGroupSpecific.DisplayLayout.Override.ActiveRowAppearance = Appearance19
        Me.cbxGroupSpecific.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxGroupSpecific.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Me.cbxGroupSpecific.DisplayLayout.Override.CardAreaAppearance = Appearance20
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Appearance21.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxGroupSpecific.DisplayLayout.Override.CellAppearance = Appearance21
        Me.cbxGroupSpecific.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxGroupSpecific.DisplayLayout.Override.CellPadding = 0
        Appearance22.BackColor = System.Drawing.SystemColors.Control
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxGroupSpecific.DisplayLayout.Override.GroupByRowAppearance = Appearance22
        Appearance23.TextHAlignAsString = "Left"
        Me.cbxGroupSpecific.DisplayLayout.Override.HeaderAppearance = Appearance23
        Me.cbxGroupSpecific.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxGroupSpecific.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Me.cbxGroupSpecific.DisplayLayout.Override.RowAppearance = Appearance24
        Me.cbxGroupSpecific.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxGroupSpecific.DisplayLayout.Override.TemplateAddRowAppearance = Appearance25
        Me.cbxGroupSpecific.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxGroupSpecific.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxGroupSpecific.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxGroupSpecific.Location = New System.Drawing.Point(107, 292)
        Me.cbxGroupSpecific.Name = "cbxGroupSpecific"
        Me.cbxGroupSpecific.Size = New System.Drawing.Size(248, 22)
        Me.cbxGroupSpecific.TabIndex = 8
        UltraToolTipInfo10.ToolTipText = "Select the relevant Group from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxGroupSpecific, UltraToolTipInfo10)
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel10.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(89, 27)
        Me.UltraLabel10.TabIndex = 6
        Me.UltraLabel10.Text = "Groups"
        '
        'pnlGroupCriteria
        '
        Me.pnlGroupCriteria.BackColor = System.Drawing.Color.Transparent
        Me.pnlGroupCriteria.Controls.Add(Me.cbxGenre)
        Me.pnlGroupCriteria.Controls.Add(Me.cbxChargeCategory)
        Me.pnlGroupCriteria.Controls.Add(Me.cbxBillingType)
        Me.pnlGroupCriteria.Controls.Add(Me.chkGenre)
        Me.pnlGroupCriteria.Controls.Add(Me.cbxDepartment)
        Me.pnlGroupCriteria.Controls.Add(Me.chkBillingType)
        Me.pnlGroupCriteria.Controls.Add(Me.cbxArea)
        Me.pnlGroupCriteria.Controls.Add(Me.chkChargeCategory)
        Me.pnlGroupCriteria.Controls.Add(Me.chkDepartment)
        Me.pnlGroupCriteria.Controls.Add(Me.chkArea)
        Me.pnlGroupCriteria.Location = New System.Drawing.Point(107, 101)
        Me.pnlGroupCriteria.Name = "pnlGroupCriteria"
        Me.pnlGroupCriteria.Size = New System.Drawing.Size(396, 132)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlGroupCriteria, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlGroupCriteria.TabIndex = 2
        '
        'cbxGenre
        '
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxGenre.DisplayLayout.Appearance = Appearance26
        Me.cbxGenre.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxGenre.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance27.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance27.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxGenre.DisplayLayout.GroupByBox.Appearance = Appearance27
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxGenre.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance28
        Me.cbxGenre.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance29.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance29.BackColor2 = System.Drawing.SystemColors.Control
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxGenre.DisplayLayout.GroupByBox.PromptAppearance = Appearance29
        Me.cbxGenre.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxGenre.DisplayLayout.MaxRowScrollRegions = 1
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxGenre.DisplayLayout.Override.ActiveCellAppearance = Appearance30
        Appearance31.BackColor = System.Drawing.SystemColors.Highlight
        Appearance31.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxGenre.DisplayLayout.Override.ActiveRowAppearance = Appearance31
        Me.cbxGenre.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxGenre.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Me.cbxGenre.DisplayLayout.Override.CardAreaAppearance = Appearance32
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Appearance33.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxGenre.DisplayLayout.Override.CellAppearance = Appearance33
        Me.cbxGenre.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxGenre.DisplayLayout.Override.CellPadding = 0
        Appearance34.BackColor = System.Drawing.SystemColors.Control
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxGenre.DisplayLayout.Override.GroupByRowAppearance = Appearance34
        Appearance35.TextHAlignAsString = "Left"
        Me.cbxGenre.DisplayLayout.Override.HeaderAppearance = Appearance35
        Me.cbxGenre.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxGenre.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Me.cbxGenre.DisplayLayout.Override.RowAppearance = Appearance36
        Me.cbxGenre.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance37.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxGenre.DisplayLayout.Override.TemplateAddRowAppearance = Appearance37
        Me.cbxGenre.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxGenre.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxGenre.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxGenre.Location = New System.Drawing.Point(140, 105)
        Me.cbxGenre.Name = "cbxGenre"
        Me.cbxGenre.Size = New System.Drawing.Size(218, 22)
        Me.cbxGenre.TabIndex = 14
        UltraToolTipInfo6.ToolTipText = "Select the relevant Genre from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxGenre, UltraToolTipInfo6)
        '
        'cbxChargeCategory
        '
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxChargeCategory.DisplayLayout.Appearance = Appearance38
        Me.cbxChargeCategory.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxChargeCategory.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance39.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance39.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance39.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance39.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxChargeCategory.DisplayLayout.GroupByBox.Appearance = Appearance39
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxChargeCategory.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance40
        Me.cbxChargeCategory.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance41.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance41.BackColor2 = System.Drawing.SystemColors.Control
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance41.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxChargeCategory.DisplayLayout.GroupByBox.PromptAppearance = Appearance41
        Me.cbxChargeCategory.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxChargeCategory.DisplayLayout.MaxRowScrollRegions = 1
        Appearance42.BackColor = System.Drawing.SystemColors.Window
        Appearance42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxChargeCategory.DisplayLayout.Override.ActiveCellAppearance = Appearance42
        Appearance43.BackColor = System.Drawing.SystemColors.Highlight
        Appearance43.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxChargeCategory.DisplayLayout.Override.ActiveRowAppearance = Appearance43
        Me.cbxChargeCategory.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxChargeCategory.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Me.cbxChargeCategory.DisplayLayout.Override.CardAreaAppearance = Appearance44
        Appearance45.BorderColor = System.Drawing.Color.Silver
        Appearance45.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxChargeCategory.DisplayLayout.Override.CellAppearance = Appearance45
        Me.cbxChargeCategory.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxChargeCategory.DisplayLayout.Override.CellPadding = 0
        Appearance46.BackColor = System.Drawing.SystemColors.Control
        Appearance46.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance46.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance46.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxChargeCategory.DisplayLayout.Override.GroupByRowAppearance = Appearance46
        Appearance47.TextHAlignAsString = "Left"
        Me.cbxChargeCategory.DisplayLayout.Override.HeaderAppearance = Appearance47
        Me.cbxChargeCategory.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxChargeCategory.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance48.BackColor = System.Drawing.SystemColors.Window
        Appearance48.BorderColor = System.Drawing.Color.Silver
        Me.cbxChargeCategory.DisplayLayout.Override.RowAppearance = Appearance48
        Me.cbxChargeCategory.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance49.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxChargeCategory.DisplayLayout.Override.TemplateAddRowAppearance = Appearance49
        Me.cbxChargeCategory.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxChargeCategory.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxChargeCategory.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxChargeCategory.Location = New System.Drawing.Point(140, 53)
        Me.cbxChargeCategory.Name = "cbxChargeCategory"
        Me.cbxChargeCategory.Size = New System.Drawing.Size(218, 22)
        Me.cbxChargeCategory.TabIndex = 10
        UltraToolTipInfo8.ToolTipText = "Select the relevant Charge Category from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxChargeCategory, UltraToolTipInfo8)
        '
        'cbxBillingType
        '
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxBillingType.DisplayLayout.Appearance = Appearance50
        Me.cbxBillingType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxBillingType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance51.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance51.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance51.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.GroupByBox.Appearance = Appearance51
        Appearance52.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance52
        Me.cbxBillingType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance53.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance53.BackColor2 = System.Drawing.SystemColors.Control
        Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance53.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingType.DisplayLayout.GroupByBox.PromptAppearance = Appearance53
        Me.cbxBillingType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxBillingType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance54.BackColor = System.Drawing.SystemColors.Window
        Appearance54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxBillingType.DisplayLayout.Override.ActiveCellAppearance = Appearance54
        Appearance55.BackColor = System.Drawing.SystemColors.Highlight
        Appearance55.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxBillingType.DisplayLayout.Override.ActiveRowAppearance = Appearance55
        Me.cbxBillingType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxBillingType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.Override.CardAreaAppearance = Appearance56
        Appearance57.BorderColor = System.Drawing.Color.Silver
        Appearance57.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxBillingType.DisplayLayout.Override.CellAppearance = Appearance57
        Me.cbxBillingType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxBillingType.DisplayLayout.Override.CellPadding = 0
        Appearance58.BackColor = System.Drawing.SystemColors.Control
        Appearance58.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance58.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance58.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.Override.GroupByRowAppearance = Appearance58
        Appearance59.TextHAlignAsString = "Left"
        Me.cbxBillingType.DisplayLayout.Override.HeaderAppearance = Appearance59
        Me.cbxBillingType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxBillingType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance60.BackColor = System.Drawing.SystemColors.Window
        Appearance60.BorderColor = System.Drawing.Color.Silver
        Me.cbxBillingType.DisplayLayout.Override.RowAppearance = Appearance60
        Me.cbxBillingType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance61.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxBillingType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance61
        Me.cbxBillingType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxBillingType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxBillingType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxBillingType.Location = New System.Drawing.Point(140, 80)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(218, 22)
        Me.cbxBillingType.TabIndex = 15
        UltraToolTipInfo7.ToolTipText = "Select the Billing Type from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo7)
        '
        'chkGenre
        '
        Appearance62.TextHAlignAsString = "Right"
        Me.chkGenre.Appearance = Appearance62
        Me.chkGenre.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkGenre.Location = New System.Drawing.Point(13, 107)
        Me.chkGenre.Name = "chkGenre"
        Me.chkGenre.Size = New System.Drawing.Size(112, 20)
        Me.chkGenre.TabIndex = 13
        Me.chkGenre.Text = "Genre"
        UltraToolTipInfo9.ToolTipText = "Tick for a specific Genre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkGenre, UltraToolTipInfo9)
        '
        'cbxDepartment
        '
        Appearance63.BackColor = System.Drawing.SystemColors.Window
        Appearance63.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxDepartment.DisplayLayout.Appearance = Appearance63
        Me.cbxDepartment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxDepartment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance64.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance64.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance64.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance64.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.GroupByBox.Appearance = Appearance64
        Appearance65.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance65
        Me.cbxDepartment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance66.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance66.BackColor2 = System.Drawing.SystemColors.Control
        Appearance66.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance66.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.PromptAppearance = Appearance66
        Me.cbxDepartment.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxDepartment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Appearance67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxDepartment.DisplayLayout.Override.ActiveCellAppearance = Appearance67
        Appearance68.BackColor = System.Drawing.SystemColors.Highlight
        Appearance68.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxDepartment.DisplayLayout.Override.ActiveRowAppearance = Appearance68
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance69.BackColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.CardAreaAppearance = Appearance69
        Appearance70.BorderColor = System.Drawing.Color.Silver
        Appearance70.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxDepartment.DisplayLayout.Override.CellAppearance = Appearance70
        Me.cbxDepartment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxDepartment.DisplayLayout.Override.CellPadding = 0
        Appearance71.BackColor = System.Drawing.SystemColors.Control
        Appearance71.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance71.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance71.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance71.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.GroupByRowAppearance = Appearance71
        Appearance72.TextHAlignAsString = "Left"
        Me.cbxDepartment.DisplayLayout.Override.HeaderAppearance = Appearance72
        Me.cbxDepartment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxDepartment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Appearance73.BorderColor = System.Drawing.Color.Silver
        Me.cbxDepartment.DisplayLayout.Override.RowAppearance = Appearance73
        Me.cbxDepartment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance74.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxDepartment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance74
        Me.cbxDepartment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxDepartment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxDepartment.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxDepartment.Location = New System.Drawing.Point(140, 28)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(218, 22)
        Me.cbxDepartment.TabIndex = 11
        UltraToolTipInfo11.ToolTipText = "Select the relevant department from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDepartment, UltraToolTipInfo11)
        '
        'chkBillingType
        '
        Appearance75.TextHAlignAsString = "Right"
        Me.chkBillingType.Appearance = Appearance75
        Me.chkBillingType.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBillingType.Location = New System.Drawing.Point(13, 81)
        Me.chkBillingType.Name = "chkBillingType"
        Me.chkBillingType.Size = New System.Drawing.Size(112, 20)
        Me.chkBillingType.TabIndex = 12
        Me.chkBillingType.Text = "Billing Type"
        UltraToolTipInfo12.ToolTipText = "Tick for a specific Billing Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkBillingType, UltraToolTipInfo12)
        '
        'cbxArea
        '
        Appearance76.BackColor = System.Drawing.SystemColors.Window
        Appearance76.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxArea.DisplayLayout.Appearance = Appearance76
        Me.cbxArea.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxArea.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance77.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance77.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance77.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance77.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxArea.DisplayLayout.GroupByBox.Appearance = Appearance77
        Appearance78.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxArea.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance78
        Me.cbxArea.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance79.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance79.BackColor2 = System.Drawing.SystemColors.Control
        Appearance79.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance79.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxArea.DisplayLayout.GroupByBox.PromptAppearance = Appearance79
        Me.cbxArea.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxArea.DisplayLayout.MaxRowScrollRegions = 1
        Appearance80.BackColor = System.Drawing.SystemColors.Window
        Appearance80.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxArea.DisplayLayout.Override.ActiveCellAppearance = Appearance80
        Appearance81.BackColor = System.Drawing.SystemColors.Highlight
        Appearance81.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxArea.DisplayLayout.Override.ActiveRowAppearance = Appearance81
        Me.cbxArea.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxArea.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance82.BackColor = System.Drawing.SystemColors.Window
        Me.cbxArea.DisplayLayout.Override.CardAreaAppearance = Appearance82
        Appearance83.BorderColor = System.Drawing.Color.Silver
        Appearance83.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxArea.DisplayLayout.Override.CellAppearance = Appearance83
        Me.cbxArea.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxArea.DisplayLayout.Override.CellPadding = 0
        Appearance84.BackColor = System.Drawing.SystemColors.Control
        Appearance84.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance84.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance84.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance84.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxArea.DisplayLayout.Override.GroupByRowAppearance = Appearance84
        Appearance85.TextHAlignAsString = "Left"
        Me.cbxArea.DisplayLayout.Override.HeaderAppearance = Appearance85
        Me.cbxArea.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxArea.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance86.BackColor = System.Drawing.SystemColors.Window
        Appearance86.BorderColor = System.Drawing.Color.Silver
        Me.cbxArea.DisplayLayout.Override.RowAppearance = Appearance86
        Me.cbxArea.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance87.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxArea.DisplayLayout.Override.TemplateAddRowAppearance = Appearance87
        Me.cbxArea.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxArea.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxArea.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxArea.Location = New System.Drawing.Point(140, 2)
        Me.cbxArea.Name = "cbxArea"
        Me.cbxArea.Size = New System.Drawing.Size(218, 22)
        Me.cbxArea.TabIndex = 12
        UltraToolTipInfo13.ToolTipText = "Select the relevant Area from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxArea, UltraToolTipInfo13)
        '
        'chkChargeCategory
        '
        Appearance88.TextHAlignAsString = "Right"
        Me.chkChargeCategory.Appearance = Appearance88
        Me.chkChargeCategory.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkChargeCategory.Location = New System.Drawing.Point(13, 55)
        Me.chkChargeCategory.Name = "chkChargeCategory"
        Me.chkChargeCategory.Size = New System.Drawing.Size(112, 20)
        Me.chkChargeCategory.TabIndex = 4
        Me.chkChargeCategory.Text = "Charge Category"
        UltraToolTipInfo14.ToolTipText = "Tick for a specific Charge Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkChargeCategory, UltraToolTipInfo14)
        '
        'chkDepartment
        '
        Appearance89.TextHAlignAsString = "Right"
        Me.chkDepartment.Appearance = Appearance89
        Me.chkDepartment.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDepartment.Location = New System.Drawing.Point(13, 29)
        Me.chkDepartment.Name = "chkDepartment"
        Me.chkDepartment.Size = New System.Drawing.Size(112, 20)
        Me.chkDepartment.TabIndex = 3
        Me.chkDepartment.Text = "Department"
        UltraToolTipInfo15.ToolTipText = "Tick for a specific Department"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDepartment, UltraToolTipInfo15)
        '
        'chkArea
        '
        Appearance90.TextHAlignAsString = "Right"
        Me.chkArea.Appearance = Appearance90
        Me.chkArea.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkArea.Location = New System.Drawing.Point(13, 3)
        Me.chkArea.Name = "chkArea"
        Me.chkArea.Size = New System.Drawing.Size(112, 20)
        Me.chkArea.TabIndex = 0
        Me.chkArea.Text = "Area"
        UltraToolTipInfo16.ToolTipText = "Tick for a specific Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkArea, UltraToolTipInfo16)
        '
        'rdoGroupSpecific
        '
        Me.rdoGroupSpecific.AutoSize = True
        Me.rdoGroupSpecific.BackColor = System.Drawing.Color.Transparent
        Me.rdoGroupSpecific.Location = New System.Drawing.Point(90, 259)
        Me.rdoGroupSpecific.Name = "rdoGroupSpecific"
        Me.rdoGroupSpecific.Size = New System.Drawing.Size(95, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoGroupSpecific, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroupSpecific.TabIndex = 1
        Me.rdoGroupSpecific.Text = "Specific Group"
        UltraToolTipInfo28.ToolTipText = "Tick for a Specific Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoGroupSpecific, UltraToolTipInfo28)
        Me.rdoGroupSpecific.UseVisualStyleBackColor = False
        '
        'rdoGroupsAll
        '
        Me.rdoGroupsAll.AutoSize = True
        Me.rdoGroupsAll.BackColor = System.Drawing.Color.Transparent
        Me.rdoGroupsAll.Checked = True
        Me.rdoGroupsAll.Location = New System.Drawing.Point(90, 67)
        Me.rdoGroupsAll.Name = "rdoGroupsAll"
        Me.rdoGroupsAll.Size = New System.Drawing.Size(220, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoGroupsAll, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroupsAll.TabIndex = 0
        Me.rdoGroupsAll.TabStop = True
        Me.rdoGroupsAll.Text = "All Groups in Database that match criteria"
        UltraToolTipInfo29.ToolTipText = "Tick to use all Group data in the Database"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoGroupsAll, UltraToolTipInfo29)
        Me.rdoGroupsAll.UseVisualStyleBackColor = False
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl4.Controls.Add(Me.PictureBox4)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(772, 376)
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel11.Location = New System.Drawing.Point(58, 69)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(379, 53)
        Me.UltraLabel11.TabIndex = 13
        Me.UltraLabel11.Text = "Click on the Extract Data button on the Tool Ribbon above to extract data."
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(375, 57)
        Me.UltraLabel5.TabIndex = 7
        Me.UltraLabel5.Text = "The Wizard now has all the information it requires"
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox4.TabIndex = 6
        Me.PictureBox4.TabStop = False
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.cbxYear)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel14)
        Me.UltraTabPageControl6.Controls.Add(Me.pnlLessons)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoLessons)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoLessonsNone)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoLessonNotRelevant)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(766, 396)
        '
        'cbxYear
        '
        Appearance91.BackColor = System.Drawing.SystemColors.Window
        Appearance91.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxYear.DisplayLayout.Appearance = Appearance91
        Me.cbxYear.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxYear.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance92.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance92.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance92.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance92.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxYear.DisplayLayout.GroupByBox.Appearance = Appearance92
        Appearance93.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxYear.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance93
        Me.cbxYear.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance94.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance94.BackColor2 = System.Drawing.SystemColors.Control
        Appearance94.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance94.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxYear.DisplayLayout.GroupByBox.PromptAppearance = Appearance94
        Me.cbxYear.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxYear.DisplayLayout.MaxRowScrollRegions = 1
        Appearance95.BackColor = System.Drawing.SystemColors.Window
        Appearance95.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxYear.DisplayLayout.Override.ActiveCellAppearance = Appearance95
        Appearance96.BackColor = System.Drawing.SystemColors.Highlight
        Appearance96.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxYear.DisplayLayout.Override.ActiveRowAppearance = Appearance96
        Me.cbxYear.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxYear.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance97.BackColor = System.Drawing.SystemColors.Window
        Me.cbxYear.DisplayLayout.Override.CardAreaAppearance = Appearance97
        Appearance98.BorderColor = System.Drawing.Color.Silver
        Appearance98.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxYear.DisplayLayout.Override.CellAppearance = Appearance98
        Me.cbxYear.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxYear.DisplayLayout.Override.CellPadding = 0
        Appearance99.BackColor = System.Drawing.SystemColors.Control
        Appearance99.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance99.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance99.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance99.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxYear.DisplayLayout.Override.GroupByRowAppearance = Appearance99
        Appearance100.TextHAlignAsString = "Left"
        Me.cbxYear.DisplayLayout.Override.HeaderAppearance = Appearance100
        Me.cbxYear.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxYear.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance101.BackColor = System.Drawing.SystemColors.Window
        Appearance101.BorderColor = System.Drawing.Color.Silver
        Me.cbxYear.DisplayLayout.Override.RowAppearance = Appearance101
        Me.cbxYear.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance102.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxYear.DisplayLayout.Override.TemplateAddRowAppearance = Appearance102
        Me.cbxYear.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxYear.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxYear.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxYear.Location = New System.Drawing.Point(200, 78)
        Me.cbxYear.Name = "cbxYear"
        Me.cbxYear.Size = New System.Drawing.Size(81, 22)
        Me.cbxYear.TabIndex = 20
        '
        'UltraLabel14
        '
        Me.UltraLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel14.Location = New System.Drawing.Point(30, 13)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(89, 27)
        Me.UltraLabel14.TabIndex = 19
        Me.UltraLabel14.Text = "Lessons"
        '
        'pnlLessons
        '
        Me.pnlLessons.Controls.Add(Me.UltraLabel9)
        Me.pnlLessons.Controls.Add(Me.calEndLesson)
        Me.pnlLessons.Controls.Add(Me.calStartLesson)
        Me.pnlLessons.Controls.Add(Me.UltraLabel8)
        Me.pnlLessons.Controls.Add(Me.UltraLabel7)
        Me.pnlLessons.Controls.Add(Me.UltraLabel4)
        Me.pnlLessons.Controls.Add(Me.rdoIncludeActivityPlan)
        Me.pnlLessons.Controls.Add(Me.rdoIncludeLessons)
        Me.pnlLessons.Controls.Add(Me.rdoDontIncludeLessons)
        Me.pnlLessons.Location = New System.Drawing.Point(79, 149)
        Me.pnlLessons.Name = "pnlLessons"
        Me.pnlLessons.Size = New System.Drawing.Size(541, 181)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlLessons, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlLessons.TabIndex = 17
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Location = New System.Drawing.Point(258, 64)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(27, 20)
        Me.UltraLabel9.TabIndex = 22
        Me.UltraLabel9.Text = "and"
        '
        'calEndLesson
        '
        Me.calEndLesson.DateButtons.Add(DateButton1)
        Me.calEndLesson.Location = New System.Drawing.Point(291, 61)
        Me.calEndLesson.Name = "calEndLesson"
        Me.calEndLesson.NonAutoSizeHeight = 21
        Me.calEndLesson.Size = New System.Drawing.Size(96, 21)
        Me.calEndLesson.TabIndex = 21
        '
        'calStartLesson
        '
        Me.calStartLesson.DateButtons.Add(DateButton2)
        Me.calStartLesson.Location = New System.Drawing.Point(156, 61)
        Me.calStartLesson.Name = "calStartLesson"
        Me.calStartLesson.NonAutoSizeHeight = 21
        Me.calStartLesson.Size = New System.Drawing.Size(96, 21)
        Me.calStartLesson.TabIndex = 20
        '
        'UltraLabel8
        '
        Me.UltraLabel8.Location = New System.Drawing.Point(23, 150)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(438, 19)
        Me.UltraLabel8.TabIndex = 19
        Me.UltraLabel8.Text = "Select this option to select each activity plan for the specified year"
        '
        'UltraLabel7
        '
        Me.UltraLabel7.Location = New System.Drawing.Point(23, 85)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(438, 36)
        Me.UltraLabel7.TabIndex = 18
        Me.UltraLabel7.Text = "Select this option to select each entry from the diary which falls between the two" & _
            " specified dates and for the academic year"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Location = New System.Drawing.Point(23, 26)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(438, 19)
        Me.UltraLabel4.TabIndex = 17
        Me.UltraLabel4.Text = "This option will return one record for each school that matches the specified crit" & _
            "eria"
        '
        'rdoIncludeActivityPlan
        '
        Me.rdoIncludeActivityPlan.AutoSize = True
        Me.rdoIncludeActivityPlan.Location = New System.Drawing.Point(4, 127)
        Me.rdoIncludeActivityPlan.Name = "rdoIncludeActivityPlan"
        Me.rdoIncludeActivityPlan.Size = New System.Drawing.Size(216, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoIncludeActivityPlan, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoIncludeActivityPlan.TabIndex = 16
        Me.rdoIncludeActivityPlan.TabStop = True
        Me.rdoIncludeActivityPlan.Text = "Include Activity Plans for Academic Year"
        Me.rdoIncludeActivityPlan.UseVisualStyleBackColor = True
        '
        'rdoIncludeLessons
        '
        Me.rdoIncludeLessons.AutoSize = True
        Me.rdoIncludeLessons.Location = New System.Drawing.Point(4, 62)
        Me.rdoIncludeLessons.Name = "rdoIncludeLessons"
        Me.rdoIncludeLessons.Size = New System.Drawing.Size(146, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoIncludeLessons, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoIncludeLessons.TabIndex = 15
        Me.rdoIncludeLessons.TabStop = True
        Me.rdoIncludeLessons.Text = "Include Lessons between"
        Me.rdoIncludeLessons.UseVisualStyleBackColor = True
        '
        'rdoDontIncludeLessons
        '
        Me.rdoDontIncludeLessons.AutoSize = True
        Me.rdoDontIncludeLessons.Location = New System.Drawing.Point(4, 3)
        Me.rdoDontIncludeLessons.Name = "rdoDontIncludeLessons"
        Me.rdoDontIncludeLessons.Size = New System.Drawing.Size(164, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDontIncludeLessons, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDontIncludeLessons.TabIndex = 14
        Me.rdoDontIncludeLessons.TabStop = True
        Me.rdoDontIncludeLessons.Text = "Do Not Include Lesson Detail"
        Me.rdoDontIncludeLessons.UseVisualStyleBackColor = True
        '
        'rdoLessons
        '
        Me.rdoLessons.AutoSize = True
        Me.rdoLessons.Location = New System.Drawing.Point(62, 112)
        Me.rdoLessons.Name = "rdoLessons"
        Me.rdoLessons.Size = New System.Drawing.Size(104, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoLessons, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoLessons.TabIndex = 16
        Me.rdoLessons.Text = "Take Lessons In"
        Me.rdoLessons.UseVisualStyleBackColor = True
        '
        'rdoLessonsNone
        '
        Me.rdoLessonsNone.AutoSize = True
        Me.rdoLessonsNone.Location = New System.Drawing.Point(62, 78)
        Me.rdoLessonsNone.Name = "rdoLessonsNone"
        Me.rdoLessonsNone.Size = New System.Drawing.Size(132, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoLessonsNone, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoLessonsNone.TabIndex = 15
        Me.rdoLessonsNone.Text = "Don't Take Lessons In"
        Me.rdoLessonsNone.UseVisualStyleBackColor = True
        '
        'rdoLessonNotRelevant
        '
        Me.rdoLessonNotRelevant.AutoSize = True
        Me.rdoLessonNotRelevant.Checked = True
        Me.rdoLessonNotRelevant.Location = New System.Drawing.Point(62, 46)
        Me.rdoLessonNotRelevant.Name = "rdoLessonNotRelevant"
        Me.rdoLessonNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoLessonNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoLessonNotRelevant.TabIndex = 14
        Me.rdoLessonNotRelevant.TabStop = True
        Me.rdoLessonNotRelevant.Text = "Not Relevant"
        Me.rdoLessonNotRelevant.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.UltraLabel15)
        Me.UltraTabPageControl8.Controls.Add(Me.rdoActivitiesSpecific)
        Me.UltraTabPageControl8.Controls.Add(Me.rdoActivitiesAny)
        Me.UltraTabPageControl8.Controls.Add(Me.pnlActivities)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(766, 396)
        '
        'UltraLabel15
        '
        Me.UltraLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel15.Location = New System.Drawing.Point(33, 23)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(89, 27)
        Me.UltraLabel15.TabIndex = 58
        Me.UltraLabel15.Text = "Activites"
        '
        'rdoActivitiesSpecific
        '
        Me.rdoActivitiesSpecific.AutoSize = True
        Me.rdoActivitiesSpecific.Location = New System.Drawing.Point(79, 96)
        Me.rdoActivitiesSpecific.Name = "rdoActivitiesSpecific"
        Me.rdoActivitiesSpecific.Size = New System.Drawing.Size(63, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoActivitiesSpecific, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoActivitiesSpecific.TabIndex = 57
        Me.rdoActivitiesSpecific.Text = "Specific"
        Me.rdoActivitiesSpecific.UseVisualStyleBackColor = True
        '
        'rdoActivitiesAny
        '
        Me.rdoActivitiesAny.AutoSize = True
        Me.rdoActivitiesAny.Checked = True
        Me.rdoActivitiesAny.Location = New System.Drawing.Point(79, 56)
        Me.rdoActivitiesAny.Name = "rdoActivitiesAny"
        Me.rdoActivitiesAny.Size = New System.Drawing.Size(43, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoActivitiesAny, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoActivitiesAny.TabIndex = 56
        Me.rdoActivitiesAny.TabStop = True
        Me.rdoActivitiesAny.Text = "Any"
        Me.rdoActivitiesAny.UseVisualStyleBackColor = True
        '
        'pnlActivities
        '
        Me.pnlActivities.Controls.Add(Me.lvSelectedActivities)
        Me.pnlActivities.Controls.Add(Me.lvAvailableActivities)
        Me.pnlActivities.Controls.Add(Me.btnActivityRemoveAll)
        Me.pnlActivities.Controls.Add(Me.btnActivityRemove)
        Me.pnlActivities.Controls.Add(Me.btnActivityAddAll)
        Me.pnlActivities.Controls.Add(Me.btnActivityAdd)
        Me.pnlActivities.Location = New System.Drawing.Point(88, 128)
        Me.pnlActivities.Name = "pnlActivities"
        Me.pnlActivities.Size = New System.Drawing.Size(643, 262)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlActivities, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlActivities.TabIndex = 55
        '
        'lvSelectedActivities
        '
        Me.lvSelectedActivities.Location = New System.Drawing.Point(300, 15)
        Me.lvSelectedActivities.MainColumn.Width = 238
        Me.lvSelectedActivities.Name = "lvSelectedActivities"
        Me.lvSelectedActivities.Size = New System.Drawing.Size(238, 238)
        Me.lvSelectedActivities.TabIndex = 61
        Me.lvSelectedActivities.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        '
        'lvAvailableActivities
        '
        Me.lvAvailableActivities.Location = New System.Drawing.Point(10, 15)
        Me.lvAvailableActivities.MainColumn.Width = 238
        Me.lvAvailableActivities.Name = "lvAvailableActivities"
        Me.lvAvailableActivities.Size = New System.Drawing.Size(238, 238)
        Me.lvAvailableActivities.TabIndex = 60
        Me.lvAvailableActivities.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        '
        'btnActivityRemoveAll
        '
        Me.btnActivityRemoveAll.Location = New System.Drawing.Point(254, 177)
        Me.btnActivityRemoveAll.Name = "btnActivityRemoveAll"
        Me.btnActivityRemoveAll.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityRemoveAll.TabIndex = 59
        Me.btnActivityRemoveAll.Text = "<<"
        '
        'btnActivityRemove
        '
        Me.btnActivityRemove.Location = New System.Drawing.Point(254, 137)
        Me.btnActivityRemove.Name = "btnActivityRemove"
        Me.btnActivityRemove.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityRemove.TabIndex = 58
        Me.btnActivityRemove.Text = "<"
        '
        'btnActivityAddAll
        '
        Me.btnActivityAddAll.Location = New System.Drawing.Point(254, 99)
        Me.btnActivityAddAll.Name = "btnActivityAddAll"
        Me.btnActivityAddAll.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityAddAll.TabIndex = 57
        Me.btnActivityAddAll.Text = ">>"
        '
        'btnActivityAdd
        '
        Me.btnActivityAdd.Location = New System.Drawing.Point(254, 60)
        Me.btnActivityAdd.Name = "btnActivityAdd"
        Me.btnActivityAdd.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityAdd.TabIndex = 56
        Me.btnActivityAdd.Text = ">"
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.UltraLabel16)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoNoDebt)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoOutstandingDebt)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoDebtNotRelevant)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(766, 396)
        '
        'UltraLabel16
        '
        Me.UltraLabel16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel16.Location = New System.Drawing.Point(38, 37)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(183, 27)
        Me.UltraLabel16.TabIndex = 7
        Me.UltraLabel16.Text = "Outstanding Debt"
        '
        'rdoNoDebt
        '
        Me.rdoNoDebt.AutoSize = True
        Me.rdoNoDebt.Location = New System.Drawing.Point(84, 146)
        Me.rdoNoDebt.Name = "rdoNoDebt"
        Me.rdoNoDebt.Size = New System.Drawing.Size(51, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoNoDebt, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoNoDebt.TabIndex = 2
        Me.rdoNoDebt.Text = "None"
        Me.rdoNoDebt.UseVisualStyleBackColor = True
        '
        'rdoOutstandingDebt
        '
        Me.rdoOutstandingDebt.AutoSize = True
        Me.rdoOutstandingDebt.Location = New System.Drawing.Point(84, 194)
        Me.rdoOutstandingDebt.Name = "rdoOutstandingDebt"
        Me.rdoOutstandingDebt.Size = New System.Drawing.Size(124, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoOutstandingDebt, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoOutstandingDebt.TabIndex = 1
        Me.rdoOutstandingDebt.Text = "An Outstanding Debt"
        Me.rdoOutstandingDebt.UseVisualStyleBackColor = True
        '
        'rdoDebtNotRelevant
        '
        Me.rdoDebtNotRelevant.AutoSize = True
        Me.rdoDebtNotRelevant.Checked = True
        Me.rdoDebtNotRelevant.Location = New System.Drawing.Point(84, 96)
        Me.rdoDebtNotRelevant.Name = "rdoDebtNotRelevant"
        Me.rdoDebtNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDebtNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDebtNotRelevant.TabIndex = 0
        Me.rdoDebtNotRelevant.TabStop = True
        Me.rdoDebtNotRelevant.Text = "Not Relevant"
        Me.rdoDebtNotRelevant.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(766, 396)
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(766, 396)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(766, 396)
        '
        'txtReportTitle
        '
        Me.txtReportTitle.Location = New System.Drawing.Point(248, 67)
        Me.txtReportTitle.Name = "txtReportTitle"
        Me.txtReportTitle.Size = New System.Drawing.Size(498, 21)
        Me.txtReportTitle.TabIndex = 7
        '
        'UltraLabel3
        '
        Appearance103.TextHAlignAsString = "Right"
        Appearance103.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance103
        Me.UltraLabel3.Location = New System.Drawing.Point(139, 67)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel3.TabIndex = 6
        Me.UltraLabel3.Text = "Report Title:"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(506, 38)
        Me.UltraLabel2.TabIndex = 12
        Me.UltraLabel2.Text = "Enter your report Title and Select the Report columns"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(64, 23)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel1.TabIndex = 7
        Me.UltraLabel1.Text = "Select the Group By columns"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.Location = New System.Drawing.Point(64, 27)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel6.TabIndex = 18
        Me.UltraLabel6.Text = "Enter the Letter Content"
        '
        'UltraLabel13
        '
        Me.UltraLabel13.Location = New System.Drawing.Point(24, 69)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(219, 45)
        Me.UltraLabel13.TabIndex = 7
        Me.UltraLabel13.Text = "Each Section of the Document will be published to the associated recipient.  Thes" & _
            "e are:"
        '
        'UltraLabel12
        '
        Me.UltraLabel12.Location = New System.Drawing.Point(0, 0)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel12.TabIndex = 0
        '
        'frmReportWizard_Fill_Panel
        '
        Me.frmReportWizard_Fill_Panel.Controls.Add(Me.tcWizard)
        Me.frmReportWizard_Fill_Panel.Controls.Add(Me.StatusBar)
        Me.frmReportWizard_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmReportWizard_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmReportWizard_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.frmReportWizard_Fill_Panel.Name = "frmReportWizard_Fill_Panel"
        Me.frmReportWizard_Fill_Panel.Size = New System.Drawing.Size(774, 422)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmReportWizard_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmReportWizard_Fill_Panel.TabIndex = 0
        '
        'tcWizard
        '
        Me.tcWizard.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl4)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl2)
        Me.tcWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcWizard.Location = New System.Drawing.Point(0, 0)
        Me.tcWizard.Name = "tcWizard"
        Me.tcWizard.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcWizard.Size = New System.Drawing.Size(774, 399)
        Me.tcWizard.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Office2010Ribbon
        Me.tcWizard.TabIndex = 0
        Tab1.Key = "Start"
        Tab1.TabPage = Me.UltraTabPageControl1
        Tab1.Text = "Start"
        Tab2.Key = "Groups"
        Tab2.TabPage = Me.UltraTabPageControl2
        Tab2.Text = "Groups"
        Tab3.Key = "Finish"
        Tab3.TabPage = Me.UltraTabPageControl4
        Tab3.Text = "Finish"
        Me.tcWizard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab1, Tab2, Tab3})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(772, 376)
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 399)
        Me.StatusBar.Name = "StatusBar"
        UltraStatusPanel1.Key = "Message"
        UltraStatusPanel1.Width = 300
        UltraStatusPanel2.Key = "Progress"
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2})
        Me.StatusBar.Size = New System.Drawing.Size(774, 23)
        Me.StatusBar.TabIndex = 2
        Me.StatusBar.Text = "UltraStatusBar1"
        '
        '_frmReportWizard_Toolbars_Dock_Area_Left
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmReportWizard_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Name = "_frmReportWizard_Toolbars_Dock_Area_Left"
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 422)
        Me._frmReportWizard_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.tbManager.IsGlassSupported = False
        Me.tbManager.Ribbon.ApplicationMenuButtonImage = CType(resources.GetObject("tbManager.Ribbon.ApplicationMenuButtonImage"), System.Drawing.Image)
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "File"
        ButtonTool25.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool26.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool25, ButtonTool26})
        RibbonGroup2.Caption = "Navigate"
        ButtonTool27.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool28.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool27, ButtonTool28})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance105.Image = CType(resources.GetObject("Appearance105.Image"), Object)
        ButtonTool1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance105
        Appearance106.Image = CType(resources.GetObject("Appearance106.Image"), Object)
        ButtonTool1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance106
        ButtonTool1.SharedPropsInternal.Caption = "Extract Data"
        Appearance107.Image = CType(resources.GetObject("Appearance107.Image"), Object)
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance107
        Appearance108.Image = CType(resources.GetObject("Appearance108.Image"), Object)
        ButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance108
        ButtonTool2.SharedPropsInternal.Caption = "Quit"
        Appearance109.Image = CType(resources.GetObject("Appearance109.Image"), Object)
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance109
        Appearance110.Image = CType(resources.GetObject("Appearance110.Image"), Object)
        ButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance110
        ButtonTool3.SharedPropsInternal.Caption = "Previous"
        Appearance111.Image = CType(resources.GetObject("Appearance111.Image"), Object)
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance111
        Appearance112.Image = CType(resources.GetObject("Appearance112.Image"), Object)
        ButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance112
        ButtonTool4.SharedPropsInternal.Caption = "Next"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4})
        '
        '_frmReportWizard_Toolbars_Dock_Area_Right
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmReportWizard_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(774, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Name = "_frmReportWizard_Toolbars_Dock_Area_Right"
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 422)
        Me._frmReportWizard_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_frmReportWizard_Toolbars_Dock_Area_Top
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmReportWizard_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Name = "_frmReportWizard_Toolbars_Dock_Area_Top"
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(774, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmReportWizard_Toolbars_Dock_Area_Bottom
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 584)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Name = "_frmReportWizard_Toolbars_Dock_Area_Bottom"
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(774, 0)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'chkIncludeUserFields
        '
        Appearance113.TextHAlignAsString = "Left"
        Me.chkIncludeUserFields.Appearance = Appearance113
        Me.chkIncludeUserFields.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeUserFields.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeUserFields.Location = New System.Drawing.Point(541, 104)
        Me.chkIncludeUserFields.Name = "chkIncludeUserFields"
        Me.chkIncludeUserFields.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludeUserFields.TabIndex = 71
        Me.chkIncludeUserFields.Text = "Include User Fields"
        '
        'frmExtractGroups
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(774, 584)
        Me.Controls.Add(Me.frmReportWizard_Fill_Panel)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmExtractGroups"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Extract Groups"
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmReportWizard_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.chkIncludeNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxGroupSpecific, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGroupCriteria.ResumeLayout(False)
        Me.pnlGroupCriteria.PerformLayout()
        CType(Me.cbxGenre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxChargeCategory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGenre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChargeCategory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        CType(Me.cbxYear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLessons.ResumeLayout(False)
        Me.pnlLessons.PerformLayout()
        CType(Me.calEndLesson, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.calStartLesson, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.UltraTabPageControl8.PerformLayout()
        Me.pnlActivities.ResumeLayout(False)
        CType(Me.lvSelectedActivities, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvAvailableActivities, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.UltraTabPageControl9.PerformLayout()
        CType(Me.txtReportTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmReportWizard_Fill_Panel.ResumeLayout(False)
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcWizard.ResumeLayout(False)
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeUserFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
