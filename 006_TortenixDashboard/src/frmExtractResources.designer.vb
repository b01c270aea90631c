Partial Class frmExtractResources
    Inherits Tortenix.CoreV4.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send extracted data to excel", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce a report based on the resource data", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce labels for a selection of resources", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractResources))
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send the data extract to Insight", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant resource group from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant resource type from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant resource category from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific resource type", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific resource group", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific resource category", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select resources on hire/loan on a specific date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant centre from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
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
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant teacher from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant school from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific centre", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific teacher", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific school", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if the resources are on loan to a pupil", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if the resources are on loan to a school", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if the resources are on loan to a school pupil", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if the resources are on loan to a teacher", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if the resources are on loan to a centre", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if it is not relevant that the resource is on hire/loan", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select resources in repair on a specific date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select the resources in repair", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if it is not relevant that the resource is on hire/loan", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DateButton2 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim DateButton3 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim StatusBar_Message_Panel As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim StatusBar_Progress_Pane As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Navigate")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgSQL = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.rdoExcel = New System.Windows.Forms.RadioButton()
        Me.rdoReport = New System.Windows.Forms.RadioButton()
        Me.rdoProduceLabels = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.rdoExtractSQL = New System.Windows.Forms.RadioButton()
        Me.lblStart = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.cbxResourceGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxResourceType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxResourceCategory = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkResourceType = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkResourceGroup = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkResourceCategory = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PDRHire = New Tortenix.Dashboard.TortenixDateRange()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.cbxCentreSpecific = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxTeacherSpecific = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSchoolSpecific = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkCentreSpecific = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTeacherSpecific = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSchoolSpecific = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.rdoHirePupil = New System.Windows.Forms.RadioButton()
        Me.rdoHireSchool = New System.Windows.Forms.RadioButton()
        Me.rdoHireSchoolPupil = New System.Windows.Forms.RadioButton()
        Me.rdoHireTeacher = New System.Windows.Forms.RadioButton()
        Me.rdoHireCentre = New System.Windows.Forms.RadioButton()
        Me.rdoHireNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PDRRepair = New Tortenix.Dashboard.TortenixDateRange()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.rdoRepair = New System.Windows.Forms.RadioButton()
        Me.rdoRepairNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel()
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
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResourceType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResourceCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkResourceType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkResourceCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl10.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCentreSpecific, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacherSpecific, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchoolSpecific, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCentreSpecific, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacherSpecific, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchoolSpecific, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl11.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.dgSQL)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExcel)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoReport)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoProduceLabels)
        Me.UltraTabPageControl1.Controls.Add(Me.PictureBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExtractSQL)
        Me.UltraTabPageControl1.Controls.Add(Me.lblStart)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(827, 454)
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
        Me.dgSQL.Location = New System.Drawing.Point(448, 203)
        Me.dgSQL.Name = "dgSQL"
        Me.dgSQL.Size = New System.Drawing.Size(343, 134)
        Me.dgSQL.TabIndex = 29
        Me.dgSQL.Text = "UltraGrid1"
        Me.dgSQL.Visible = False
        '
        'rdoExcel
        '
        Me.rdoExcel.AutoSize = True
        Me.rdoExcel.BackColor = System.Drawing.Color.Transparent
        Me.rdoExcel.Location = New System.Drawing.Point(90, 284)
        Me.rdoExcel.Name = "rdoExcel"
        Me.rdoExcel.Size = New System.Drawing.Size(170, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoExcel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExcel.TabIndex = 26
        Me.rdoExcel.Text = "Extract data and send to Excel"
        UltraToolTipInfo1.ToolTipText = "Tick to send extracted data to excel"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExcel, UltraToolTipInfo1)
        Me.rdoExcel.UseVisualStyleBackColor = False
        '
        'rdoReport
        '
        Me.rdoReport.AutoSize = True
        Me.rdoReport.BackColor = System.Drawing.Color.Transparent
        Me.rdoReport.Location = New System.Drawing.Point(90, 235)
        Me.rdoReport.Name = "rdoReport"
        Me.rdoReport.Size = New System.Drawing.Size(224, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoReport, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoReport.TabIndex = 18
        Me.rdoReport.Text = "Produce a report based on Resource data"
        UltraToolTipInfo2.ToolTipText = "Tick to produce a report based on the resource data"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoReport, UltraToolTipInfo2)
        Me.rdoReport.UseVisualStyleBackColor = False
        '
        'rdoProduceLabels
        '
        Me.rdoProduceLabels.AutoSize = True
        Me.rdoProduceLabels.BackColor = System.Drawing.Color.Transparent
        Me.rdoProduceLabels.Location = New System.Drawing.Point(90, 189)
        Me.rdoProduceLabels.Name = "rdoProduceLabels"
        Me.rdoProduceLabels.Size = New System.Drawing.Size(168, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoProduceLabels, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoProduceLabels.TabIndex = 17
        Me.rdoProduceLabels.Text = "Produce Labels for Resources"
        UltraToolTipInfo3.ToolTipText = "Tick to produce labels for a selection of resources"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoProduceLabels, UltraToolTipInfo3)
        Me.rdoProduceLabels.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'rdoExtractSQL
        '
        Me.rdoExtractSQL.AutoSize = True
        Me.rdoExtractSQL.BackColor = System.Drawing.Color.Transparent
        Me.rdoExtractSQL.Checked = True
        Me.rdoExtractSQL.Location = New System.Drawing.Point(90, 143)
        Me.rdoExtractSQL.Name = "rdoExtractSQL"
        Me.rdoExtractSQL.Size = New System.Drawing.Size(196, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoExtractSQL, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExtractSQL.TabIndex = 11
        Me.rdoExtractSQL.TabStop = True
        Me.rdoExtractSQL.Text = "Send Extract Query to Tortenix Insight"
        UltraToolTipInfo4.ToolTipText = "Tick to send the data extract to Insight"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExtractSQL, UltraToolTipInfo4)
        Me.rdoExtractSQL.UseVisualStyleBackColor = False
        '
        'lblStart
        '
        Me.lblStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStart.Location = New System.Drawing.Point(64, 25)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(551, 45)
        Me.lblStart.TabIndex = 5
        Me.lblStart.Text = "This wizard will guide you through the options available when extracting instrume" & _
            "nts information from the database"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.PictureBox2)
        Me.UltraTabPageControl2.Controls.Add(Me.cbxResourceGroup)
        Me.UltraTabPageControl2.Controls.Add(Me.cbxResourceType)
        Me.UltraTabPageControl2.Controls.Add(Me.cbxResourceCategory)
        Me.UltraTabPageControl2.Controls.Add(Me.chkResourceType)
        Me.UltraTabPageControl2.Controls.Add(Me.chkResourceGroup)
        Me.UltraTabPageControl2.Controls.Add(Me.chkResourceCategory)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel10)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(1, 22)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(827, 454)
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox2.TabIndex = 14
        Me.PictureBox2.TabStop = False
        '
        'cbxResourceGroup
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxResourceGroup.DisplayLayout.Appearance = Appearance13
        Me.cbxResourceGroup.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxResourceGroup.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxResourceGroup.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxResourceGroup.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.cbxResourceGroup.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxResourceGroup.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.cbxResourceGroup.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxResourceGroup.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxResourceGroup.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxResourceGroup.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.cbxResourceGroup.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxResourceGroup.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.cbxResourceGroup.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxResourceGroup.DisplayLayout.Override.CellAppearance = Appearance20
        Me.cbxResourceGroup.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxResourceGroup.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxResourceGroup.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.cbxResourceGroup.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.cbxResourceGroup.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxResourceGroup.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.cbxResourceGroup.DisplayLayout.Override.RowAppearance = Appearance23
        Me.cbxResourceGroup.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxResourceGroup.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.cbxResourceGroup.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxResourceGroup.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxResourceGroup.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxResourceGroup.Location = New System.Drawing.Point(325, 155)
        Me.cbxResourceGroup.Name = "cbxResourceGroup"
        Me.cbxResourceGroup.Size = New System.Drawing.Size(255, 22)
        Me.cbxResourceGroup.TabIndex = 13
        UltraToolTipInfo5.ToolTipText = "Select the relevant resource group from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxResourceGroup, UltraToolTipInfo5)
        Me.cbxResourceGroup.Visible = False
        '
        'cbxResourceType
        '
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxResourceType.DisplayLayout.Appearance = Appearance25
        Me.cbxResourceType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxResourceType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxResourceType.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxResourceType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.cbxResourceType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxResourceType.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.cbxResourceType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxResourceType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxResourceType.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.SystemColors.Highlight
        Appearance30.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxResourceType.DisplayLayout.Override.ActiveRowAppearance = Appearance30
        Me.cbxResourceType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxResourceType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Me.cbxResourceType.DisplayLayout.Override.CardAreaAppearance = Appearance31
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Appearance32.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxResourceType.DisplayLayout.Override.CellAppearance = Appearance32
        Me.cbxResourceType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxResourceType.DisplayLayout.Override.CellPadding = 0
        Appearance33.BackColor = System.Drawing.SystemColors.Control
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxResourceType.DisplayLayout.Override.GroupByRowAppearance = Appearance33
        Appearance34.TextHAlignAsString = "Left"
        Me.cbxResourceType.DisplayLayout.Override.HeaderAppearance = Appearance34
        Me.cbxResourceType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxResourceType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.cbxResourceType.DisplayLayout.Override.RowAppearance = Appearance35
        Me.cbxResourceType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxResourceType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.cbxResourceType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxResourceType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxResourceType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxResourceType.Location = New System.Drawing.Point(325, 207)
        Me.cbxResourceType.Name = "cbxResourceType"
        Me.cbxResourceType.Size = New System.Drawing.Size(255, 22)
        Me.cbxResourceType.TabIndex = 12
        UltraToolTipInfo6.ToolTipText = "Select the relevant resource type from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxResourceType, UltraToolTipInfo6)
        Me.cbxResourceType.Visible = False
        '
        'cbxResourceCategory
        '
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxResourceCategory.DisplayLayout.Appearance = Appearance37
        Me.cbxResourceCategory.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxResourceCategory.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxResourceCategory.DisplayLayout.GroupByBox.Appearance = Appearance38
        Appearance39.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxResourceCategory.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance39
        Me.cbxResourceCategory.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance40.BackColor2 = System.Drawing.SystemColors.Control
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxResourceCategory.DisplayLayout.GroupByBox.PromptAppearance = Appearance40
        Me.cbxResourceCategory.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxResourceCategory.DisplayLayout.MaxRowScrollRegions = 1
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxResourceCategory.DisplayLayout.Override.ActiveCellAppearance = Appearance41
        Appearance42.BackColor = System.Drawing.SystemColors.Highlight
        Appearance42.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxResourceCategory.DisplayLayout.Override.ActiveRowAppearance = Appearance42
        Me.cbxResourceCategory.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxResourceCategory.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Me.cbxResourceCategory.DisplayLayout.Override.CardAreaAppearance = Appearance43
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Appearance44.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxResourceCategory.DisplayLayout.Override.CellAppearance = Appearance44
        Me.cbxResourceCategory.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxResourceCategory.DisplayLayout.Override.CellPadding = 0
        Appearance45.BackColor = System.Drawing.SystemColors.Control
        Appearance45.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance45.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance45.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxResourceCategory.DisplayLayout.Override.GroupByRowAppearance = Appearance45
        Appearance46.TextHAlignAsString = "Left"
        Me.cbxResourceCategory.DisplayLayout.Override.HeaderAppearance = Appearance46
        Me.cbxResourceCategory.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxResourceCategory.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Me.cbxResourceCategory.DisplayLayout.Override.RowAppearance = Appearance47
        Me.cbxResourceCategory.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxResourceCategory.DisplayLayout.Override.TemplateAddRowAppearance = Appearance48
        Me.cbxResourceCategory.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxResourceCategory.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxResourceCategory.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxResourceCategory.Location = New System.Drawing.Point(325, 103)
        Me.cbxResourceCategory.Name = "cbxResourceCategory"
        Me.cbxResourceCategory.Size = New System.Drawing.Size(255, 22)
        Me.cbxResourceCategory.TabIndex = 11
        UltraToolTipInfo7.ToolTipText = "Select the relevant resource category from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxResourceCategory, UltraToolTipInfo7)
        Me.cbxResourceCategory.Visible = False
        '
        'chkResourceType
        '
        Appearance49.TextHAlignAsString = "Right"
        Me.chkResourceType.Appearance = Appearance49
        Me.chkResourceType.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkResourceType.Location = New System.Drawing.Point(99, 208)
        Me.chkResourceType.Name = "chkResourceType"
        Me.chkResourceType.Size = New System.Drawing.Size(170, 20)
        Me.chkResourceType.TabIndex = 10
        Me.chkResourceType.Text = "Resource Type"
        UltraToolTipInfo8.ToolTipText = "Tick for a specific resource type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkResourceType, UltraToolTipInfo8)
        Me.chkResourceType.Visible = False
        '
        'chkResourceGroup
        '
        Appearance50.TextHAlignAsString = "Right"
        Me.chkResourceGroup.Appearance = Appearance50
        Me.chkResourceGroup.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkResourceGroup.Location = New System.Drawing.Point(99, 156)
        Me.chkResourceGroup.Name = "chkResourceGroup"
        Me.chkResourceGroup.Size = New System.Drawing.Size(170, 20)
        Me.chkResourceGroup.TabIndex = 9
        Me.chkResourceGroup.Text = "Resource Group"
        UltraToolTipInfo9.ToolTipText = "Tick for a specific resource group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkResourceGroup, UltraToolTipInfo9)
        Me.chkResourceGroup.Visible = False
        '
        'chkResourceCategory
        '
        Appearance51.TextHAlignAsString = "Right"
        Me.chkResourceCategory.Appearance = Appearance51
        Me.chkResourceCategory.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkResourceCategory.Location = New System.Drawing.Point(99, 104)
        Me.chkResourceCategory.Name = "chkResourceCategory"
        Me.chkResourceCategory.Size = New System.Drawing.Size(170, 20)
        Me.chkResourceCategory.TabIndex = 7
        Me.chkResourceCategory.Text = "Resource Category"
        UltraToolTipInfo10.ToolTipText = "Tick for a specific resource category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkResourceCategory, UltraToolTipInfo10)
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel10.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(109, 27)
        Me.UltraLabel10.TabIndex = 6
        Me.UltraLabel10.Text = "Instruments"
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.PDRHire)
        Me.UltraTabPageControl10.Controls.Add(Me.PictureBox3)
        Me.UltraTabPageControl10.Controls.Add(Me.cbxCentreSpecific)
        Me.UltraTabPageControl10.Controls.Add(Me.cbxTeacherSpecific)
        Me.UltraTabPageControl10.Controls.Add(Me.cbxSchoolSpecific)
        Me.UltraTabPageControl10.Controls.Add(Me.chkCentreSpecific)
        Me.UltraTabPageControl10.Controls.Add(Me.chkTeacherSpecific)
        Me.UltraTabPageControl10.Controls.Add(Me.chkSchoolSpecific)
        Me.UltraTabPageControl10.Controls.Add(Me.rdoHirePupil)
        Me.UltraTabPageControl10.Controls.Add(Me.rdoHireSchool)
        Me.UltraTabPageControl10.Controls.Add(Me.rdoHireSchoolPupil)
        Me.UltraTabPageControl10.Controls.Add(Me.rdoHireTeacher)
        Me.UltraTabPageControl10.Controls.Add(Me.rdoHireCentre)
        Me.UltraTabPageControl10.Controls.Add(Me.rdoHireNotRelevant)
        Me.UltraTabPageControl10.Controls.Add(Me.UltraLabel17)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(827, 454)
        '
        'PDRHire
        '
        Me.PDRHire.BackColor = System.Drawing.Color.Transparent
        Me.PDRHire.CalendarDateRangeDescription = "Include instruments on hire during a specified Period"
        Me.PDRHire.DateRangeDescription = "Include instruments on hire during a specified Date Range"
        Me.PDRHire.Location = New System.Drawing.Point(366, 32)
        Me.PDRHire.Name = "PDRHire"
        Me.PDRHire.ProvisionPeriodType = "T"
        Me.PDRHire.Size = New System.Drawing.Size(397, 175)
        Me.PDRHire.SpecificDateDescription = "Include instruments on hire on a Specific Date"
        Me.PDRHire.TabIndex = 26
        Me.PDRHire.Title = Nothing
        UltraToolTipInfo11.ToolTipText = "Select resources on hire/loan on a specific date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.PDRHire, UltraToolTipInfo11)
        Me.PDRHire.Visible = False
        Me.PDRHire.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.PDRHire.WeekStartVisible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox3.TabIndex = 25
        Me.PictureBox3.TabStop = False
        '
        'cbxCentreSpecific
        '
        Appearance52.BackColor = System.Drawing.SystemColors.Window
        Appearance52.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxCentreSpecific.DisplayLayout.Appearance = Appearance52
        Me.cbxCentreSpecific.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxCentreSpecific.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance53.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance53.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance53.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCentreSpecific.DisplayLayout.GroupByBox.Appearance = Appearance53
        Appearance54.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCentreSpecific.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance54
        Me.cbxCentreSpecific.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance55.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance55.BackColor2 = System.Drawing.SystemColors.Control
        Appearance55.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance55.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCentreSpecific.DisplayLayout.GroupByBox.PromptAppearance = Appearance55
        Me.cbxCentreSpecific.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxCentreSpecific.DisplayLayout.MaxRowScrollRegions = 1
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Appearance56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxCentreSpecific.DisplayLayout.Override.ActiveCellAppearance = Appearance56
        Appearance57.BackColor = System.Drawing.SystemColors.Highlight
        Appearance57.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxCentreSpecific.DisplayLayout.Override.ActiveRowAppearance = Appearance57
        Me.cbxCentreSpecific.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxCentreSpecific.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance58.BackColor = System.Drawing.SystemColors.Window
        Me.cbxCentreSpecific.DisplayLayout.Override.CardAreaAppearance = Appearance58
        Appearance59.BorderColor = System.Drawing.Color.Silver
        Appearance59.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxCentreSpecific.DisplayLayout.Override.CellAppearance = Appearance59
        Me.cbxCentreSpecific.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxCentreSpecific.DisplayLayout.Override.CellPadding = 0
        Appearance60.BackColor = System.Drawing.SystemColors.Control
        Appearance60.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance60.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance60.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance60.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCentreSpecific.DisplayLayout.Override.GroupByRowAppearance = Appearance60
        Appearance61.TextHAlignAsString = "Left"
        Me.cbxCentreSpecific.DisplayLayout.Override.HeaderAppearance = Appearance61
        Me.cbxCentreSpecific.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxCentreSpecific.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance62.BackColor = System.Drawing.SystemColors.Window
        Appearance62.BorderColor = System.Drawing.Color.Silver
        Me.cbxCentreSpecific.DisplayLayout.Override.RowAppearance = Appearance62
        Me.cbxCentreSpecific.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance63.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxCentreSpecific.DisplayLayout.Override.TemplateAddRowAppearance = Appearance63
        Me.cbxCentreSpecific.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxCentreSpecific.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxCentreSpecific.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxCentreSpecific.Location = New System.Drawing.Point(283, 352)
        Me.cbxCentreSpecific.Name = "cbxCentreSpecific"
        Me.cbxCentreSpecific.Size = New System.Drawing.Size(259, 22)
        Me.cbxCentreSpecific.TabIndex = 23
        UltraToolTipInfo12.ToolTipText = "Select the relevant centre from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCentreSpecific, UltraToolTipInfo12)
        Me.cbxCentreSpecific.Visible = False
        '
        'cbxTeacherSpecific
        '
        Appearance64.BackColor = System.Drawing.SystemColors.Window
        Appearance64.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxTeacherSpecific.DisplayLayout.Appearance = Appearance64
        Me.cbxTeacherSpecific.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxTeacherSpecific.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance65.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance65.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance65.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance65.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacherSpecific.DisplayLayout.GroupByBox.Appearance = Appearance65
        Appearance66.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacherSpecific.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance66
        Me.cbxTeacherSpecific.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance67.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance67.BackColor2 = System.Drawing.SystemColors.Control
        Appearance67.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance67.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacherSpecific.DisplayLayout.GroupByBox.PromptAppearance = Appearance67
        Me.cbxTeacherSpecific.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxTeacherSpecific.DisplayLayout.MaxRowScrollRegions = 1
        Appearance68.BackColor = System.Drawing.SystemColors.Window
        Appearance68.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxTeacherSpecific.DisplayLayout.Override.ActiveCellAppearance = Appearance68
        Appearance69.BackColor = System.Drawing.SystemColors.Highlight
        Appearance69.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxTeacherSpecific.DisplayLayout.Override.ActiveRowAppearance = Appearance69
        Me.cbxTeacherSpecific.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxTeacherSpecific.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance70.BackColor = System.Drawing.SystemColors.Window
        Me.cbxTeacherSpecific.DisplayLayout.Override.CardAreaAppearance = Appearance70
        Appearance71.BorderColor = System.Drawing.Color.Silver
        Appearance71.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxTeacherSpecific.DisplayLayout.Override.CellAppearance = Appearance71
        Me.cbxTeacherSpecific.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxTeacherSpecific.DisplayLayout.Override.CellPadding = 0
        Appearance72.BackColor = System.Drawing.SystemColors.Control
        Appearance72.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance72.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance72.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance72.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacherSpecific.DisplayLayout.Override.GroupByRowAppearance = Appearance72
        Appearance73.TextHAlignAsString = "Left"
        Me.cbxTeacherSpecific.DisplayLayout.Override.HeaderAppearance = Appearance73
        Me.cbxTeacherSpecific.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxTeacherSpecific.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance74.BackColor = System.Drawing.SystemColors.Window
        Appearance74.BorderColor = System.Drawing.Color.Silver
        Me.cbxTeacherSpecific.DisplayLayout.Override.RowAppearance = Appearance74
        Me.cbxTeacherSpecific.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance75.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxTeacherSpecific.DisplayLayout.Override.TemplateAddRowAppearance = Appearance75
        Me.cbxTeacherSpecific.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxTeacherSpecific.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxTeacherSpecific.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxTeacherSpecific.Location = New System.Drawing.Point(283, 311)
        Me.cbxTeacherSpecific.Name = "cbxTeacherSpecific"
        Me.cbxTeacherSpecific.Size = New System.Drawing.Size(259, 22)
        Me.cbxTeacherSpecific.TabIndex = 22
        UltraToolTipInfo13.ToolTipText = "Select the relevant teacher from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacherSpecific, UltraToolTipInfo13)
        Me.cbxTeacherSpecific.Visible = False
        '
        'cbxSchoolSpecific
        '
        Appearance76.BackColor = System.Drawing.SystemColors.Window
        Appearance76.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSchoolSpecific.DisplayLayout.Appearance = Appearance76
        Me.cbxSchoolSpecific.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSchoolSpecific.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance77.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance77.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance77.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance77.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolSpecific.DisplayLayout.GroupByBox.Appearance = Appearance77
        Appearance78.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolSpecific.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance78
        Me.cbxSchoolSpecific.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance79.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance79.BackColor2 = System.Drawing.SystemColors.Control
        Appearance79.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance79.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolSpecific.DisplayLayout.GroupByBox.PromptAppearance = Appearance79
        Me.cbxSchoolSpecific.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSchoolSpecific.DisplayLayout.MaxRowScrollRegions = 1
        Appearance80.BackColor = System.Drawing.SystemColors.Window
        Appearance80.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSchoolSpecific.DisplayLayout.Override.ActiveCellAppearance = Appearance80
        Appearance81.BackColor = System.Drawing.SystemColors.Highlight
        Appearance81.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSchoolSpecific.DisplayLayout.Override.ActiveRowAppearance = Appearance81
        Me.cbxSchoolSpecific.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSchoolSpecific.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance82.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolSpecific.DisplayLayout.Override.CardAreaAppearance = Appearance82
        Appearance83.BorderColor = System.Drawing.Color.Silver
        Appearance83.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSchoolSpecific.DisplayLayout.Override.CellAppearance = Appearance83
        Me.cbxSchoolSpecific.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxSchoolSpecific.DisplayLayout.Override.CellPadding = 0
        Appearance84.BackColor = System.Drawing.SystemColors.Control
        Appearance84.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance84.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance84.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance84.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolSpecific.DisplayLayout.Override.GroupByRowAppearance = Appearance84
        Appearance85.TextHAlignAsString = "Left"
        Me.cbxSchoolSpecific.DisplayLayout.Override.HeaderAppearance = Appearance85
        Me.cbxSchoolSpecific.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxSchoolSpecific.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance86.BackColor = System.Drawing.SystemColors.Window
        Appearance86.BorderColor = System.Drawing.Color.Silver
        Me.cbxSchoolSpecific.DisplayLayout.Override.RowAppearance = Appearance86
        Me.cbxSchoolSpecific.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance87.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSchoolSpecific.DisplayLayout.Override.TemplateAddRowAppearance = Appearance87
        Me.cbxSchoolSpecific.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSchoolSpecific.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSchoolSpecific.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSchoolSpecific.Location = New System.Drawing.Point(283, 229)
        Me.cbxSchoolSpecific.Name = "cbxSchoolSpecific"
        Me.cbxSchoolSpecific.Size = New System.Drawing.Size(259, 22)
        Me.cbxSchoolSpecific.TabIndex = 20
        UltraToolTipInfo14.ToolTipText = "Select the relevant school from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchoolSpecific, UltraToolTipInfo14)
        Me.cbxSchoolSpecific.Visible = False
        '
        'chkCentreSpecific
        '
        Appearance88.TextHAlignAsString = "Right"
        Me.chkCentreSpecific.Appearance = Appearance88
        Me.chkCentreSpecific.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCentreSpecific.Location = New System.Drawing.Point(134, 353)
        Me.chkCentreSpecific.Name = "chkCentreSpecific"
        Me.chkCentreSpecific.Size = New System.Drawing.Size(120, 20)
        Me.chkCentreSpecific.TabIndex = 18
        Me.chkCentreSpecific.Text = "Specific"
        UltraToolTipInfo15.ToolTipText = "Tick for a specific centre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCentreSpecific, UltraToolTipInfo15)
        Me.chkCentreSpecific.Visible = False
        '
        'chkTeacherSpecific
        '
        Appearance89.TextHAlignAsString = "Right"
        Me.chkTeacherSpecific.Appearance = Appearance89
        Me.chkTeacherSpecific.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacherSpecific.Location = New System.Drawing.Point(134, 312)
        Me.chkTeacherSpecific.Name = "chkTeacherSpecific"
        Me.chkTeacherSpecific.Size = New System.Drawing.Size(120, 20)
        Me.chkTeacherSpecific.TabIndex = 16
        Me.chkTeacherSpecific.Text = "Specific"
        UltraToolTipInfo16.ToolTipText = "Tick for a specific teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacherSpecific, UltraToolTipInfo16)
        Me.chkTeacherSpecific.Visible = False
        '
        'chkSchoolSpecific
        '
        Appearance90.TextHAlignAsString = "Right"
        Me.chkSchoolSpecific.Appearance = Appearance90
        Me.chkSchoolSpecific.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSchoolSpecific.Location = New System.Drawing.Point(134, 230)
        Me.chkSchoolSpecific.Name = "chkSchoolSpecific"
        Me.chkSchoolSpecific.Size = New System.Drawing.Size(120, 20)
        Me.chkSchoolSpecific.TabIndex = 15
        Me.chkSchoolSpecific.Text = "Specific"
        UltraToolTipInfo17.ToolTipText = "Tick for a specific school"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchoolSpecific, UltraToolTipInfo17)
        Me.chkSchoolSpecific.Visible = False
        '
        'rdoHirePupil
        '
        Me.rdoHirePupil.AutoSize = True
        Me.rdoHirePupil.BackColor = System.Drawing.Color.Transparent
        Me.rdoHirePupil.Location = New System.Drawing.Point(34, 190)
        Me.rdoHirePupil.Name = "rdoHirePupil"
        Me.rdoHirePupil.Size = New System.Drawing.Size(64, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoHirePupil, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoHirePupil.TabIndex = 13
        Me.rdoHirePupil.Text = "To Pupil"
        UltraToolTipInfo18.ToolTipText = "Tick if the resources are on loan to a pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoHirePupil, UltraToolTipInfo18)
        Me.rdoHirePupil.UseVisualStyleBackColor = False
        '
        'rdoHireSchool
        '
        Me.rdoHireSchool.AutoSize = True
        Me.rdoHireSchool.BackColor = System.Drawing.Color.Transparent
        Me.rdoHireSchool.Location = New System.Drawing.Point(34, 231)
        Me.rdoHireSchool.Name = "rdoHireSchool"
        Me.rdoHireSchool.Size = New System.Drawing.Size(74, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoHireSchool, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoHireSchool.TabIndex = 12
        Me.rdoHireSchool.Text = "To School"
        UltraToolTipInfo19.ToolTipText = "Tick if the resources are on loan to a school"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoHireSchool, UltraToolTipInfo19)
        Me.rdoHireSchool.UseVisualStyleBackColor = False
        '
        'rdoHireSchoolPupil
        '
        Me.rdoHireSchoolPupil.AutoSize = True
        Me.rdoHireSchoolPupil.BackColor = System.Drawing.Color.Transparent
        Me.rdoHireSchoolPupil.Location = New System.Drawing.Point(34, 272)
        Me.rdoHireSchoolPupil.Name = "rdoHireSchoolPupil"
        Me.rdoHireSchoolPupil.Size = New System.Drawing.Size(100, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoHireSchoolPupil, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoHireSchoolPupil.TabIndex = 11
        Me.rdoHireSchoolPupil.Text = "To School Pupil"
        UltraToolTipInfo20.ToolTipText = "Tick if the resources are on loan to a school pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoHireSchoolPupil, UltraToolTipInfo20)
        Me.rdoHireSchoolPupil.UseVisualStyleBackColor = False
        '
        'rdoHireTeacher
        '
        Me.rdoHireTeacher.AutoSize = True
        Me.rdoHireTeacher.BackColor = System.Drawing.Color.Transparent
        Me.rdoHireTeacher.Location = New System.Drawing.Point(34, 313)
        Me.rdoHireTeacher.Name = "rdoHireTeacher"
        Me.rdoHireTeacher.Size = New System.Drawing.Size(81, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoHireTeacher, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoHireTeacher.TabIndex = 10
        Me.rdoHireTeacher.Text = "To Teacher"
        UltraToolTipInfo21.ToolTipText = "Tick if the resources are on loan to a teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoHireTeacher, UltraToolTipInfo21)
        Me.rdoHireTeacher.UseVisualStyleBackColor = False
        '
        'rdoHireCentre
        '
        Me.rdoHireCentre.AutoSize = True
        Me.rdoHireCentre.BackColor = System.Drawing.Color.Transparent
        Me.rdoHireCentre.Location = New System.Drawing.Point(34, 354)
        Me.rdoHireCentre.Name = "rdoHireCentre"
        Me.rdoHireCentre.Size = New System.Drawing.Size(72, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoHireCentre, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoHireCentre.TabIndex = 9
        Me.rdoHireCentre.Text = "To Centre"
        UltraToolTipInfo22.ToolTipText = "Tick if the resources are on loan to a centre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoHireCentre, UltraToolTipInfo22)
        Me.rdoHireCentre.UseVisualStyleBackColor = False
        '
        'rdoHireNotRelevant
        '
        Me.rdoHireNotRelevant.AutoSize = True
        Me.rdoHireNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoHireNotRelevant.Checked = True
        Me.rdoHireNotRelevant.Location = New System.Drawing.Point(34, 149)
        Me.rdoHireNotRelevant.Name = "rdoHireNotRelevant"
        Me.rdoHireNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoHireNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoHireNotRelevant.TabIndex = 8
        Me.rdoHireNotRelevant.TabStop = True
        Me.rdoHireNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo23.ToolTipText = "Tick if it is not relevant that the resource is on hire/loan"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoHireNotRelevant, UltraToolTipInfo23)
        Me.rdoHireNotRelevant.UseVisualStyleBackColor = False
        '
        'UltraLabel17
        '
        Me.UltraLabel17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel17.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(109, 27)
        Me.UltraLabel17.TabIndex = 7
        Me.UltraLabel17.Text = "On Hire/Loan"
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Controls.Add(Me.PDRRepair)
        Me.UltraTabPageControl11.Controls.Add(Me.PictureBox5)
        Me.UltraTabPageControl11.Controls.Add(Me.rdoRepair)
        Me.UltraTabPageControl11.Controls.Add(Me.rdoRepairNotRelevant)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel18)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(827, 454)
        '
        'PDRRepair
        '
        Me.PDRRepair.BackColor = System.Drawing.Color.Transparent
        Me.PDRRepair.CalendarDateRangeDescription = "Include instruments in repair during a specified Period"
        Me.PDRRepair.DateRangeDescription = "Include instruments in repair during a specified Date Range"
        Me.PDRRepair.Location = New System.Drawing.Point(366, 32)
        Me.PDRRepair.Name = "PDRRepair"
        Me.PDRRepair.ProvisionPeriodType = "T"
        Me.PDRRepair.Size = New System.Drawing.Size(397, 175)
        Me.PDRRepair.SpecificDateDescription = "Include instruments in repair on a Specific Date"
        Me.PDRRepair.TabIndex = 27
        Me.PDRRepair.Title = Nothing
        UltraToolTipInfo24.ToolTipText = "Select resources in repair on a specific date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.PDRRepair, UltraToolTipInfo24)
        Me.PDRRepair.Visible = False
        Me.PDRRepair.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.PDRRepair.WeekStartVisible = False
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox5.TabIndex = 17
        Me.PictureBox5.TabStop = False
        '
        'rdoRepair
        '
        Me.rdoRepair.AutoSize = True
        Me.rdoRepair.BackColor = System.Drawing.Color.Transparent
        Me.rdoRepair.Location = New System.Drawing.Point(90, 136)
        Me.rdoRepair.Name = "rdoRepair"
        Me.rdoRepair.Size = New System.Drawing.Size(68, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoRepair, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoRepair.TabIndex = 16
        Me.rdoRepair.Text = "In Repair"
        UltraToolTipInfo25.ToolTipText = "Tick to select the resources in repair"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoRepair, UltraToolTipInfo25)
        Me.rdoRepair.UseVisualStyleBackColor = False
        '
        'rdoRepairNotRelevant
        '
        Me.rdoRepairNotRelevant.AutoSize = True
        Me.rdoRepairNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoRepairNotRelevant.Checked = True
        Me.rdoRepairNotRelevant.Location = New System.Drawing.Point(90, 90)
        Me.rdoRepairNotRelevant.Name = "rdoRepairNotRelevant"
        Me.rdoRepairNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoRepairNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoRepairNotRelevant.TabIndex = 15
        Me.rdoRepairNotRelevant.TabStop = True
        Me.rdoRepairNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo26.ToolTipText = "Tick if it is not relevant that the resource is on hire/loan"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoRepairNotRelevant, UltraToolTipInfo26)
        Me.rdoRepairNotRelevant.UseVisualStyleBackColor = False
        '
        'UltraLabel18
        '
        Me.UltraLabel18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel18.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(109, 27)
        Me.UltraLabel18.TabIndex = 14
        Me.UltraLabel18.Text = "Repair"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl4.Controls.Add(Me.PictureBox4)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(827, 454)
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel11.Location = New System.Drawing.Point(66, 69)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(379, 53)
        Me.UltraLabel11.TabIndex = 13
        Me.UltraLabel11.Text = "Click on the Extract Date button on the Tool Ribbon above to extract data"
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
        Me.calEndLesson.BackColor = System.Drawing.SystemColors.Window
        Me.calEndLesson.DateButtons.Add(DateButton2)
        Me.calEndLesson.Location = New System.Drawing.Point(291, 61)
        Me.calEndLesson.Name = "calEndLesson"
        Me.calEndLesson.NonAutoSizeHeight = 21
        Me.calEndLesson.Size = New System.Drawing.Size(96, 21)
        Me.calEndLesson.TabIndex = 21
        '
        'calStartLesson
        '
        Me.calStartLesson.BackColor = System.Drawing.SystemColors.Window
        Me.calStartLesson.DateButtons.Add(DateButton3)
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
        Me.frmReportWizard_Fill_Panel.Size = New System.Drawing.Size(829, 500)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmReportWizard_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmReportWizard_Fill_Panel.TabIndex = 0
        '
        'tcWizard
        '
        Me.tcWizard.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl4)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl2)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl10)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl11)
        Me.tcWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcWizard.Location = New System.Drawing.Point(0, 0)
        Me.tcWizard.Name = "tcWizard"
        Me.tcWizard.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcWizard.Size = New System.Drawing.Size(829, 477)
        Me.tcWizard.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.WindowsVistaCalendar
        Me.tcWizard.TabIndex = 0
        UltraTab1.Key = "Start"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Start"
        UltraTab2.Key = "Resources"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Resources"
        UltraTab3.Key = "Hire"
        UltraTab3.TabPage = Me.UltraTabPageControl10
        UltraTab3.Text = "Hire"
        UltraTab4.Key = "Repair"
        UltraTab4.TabPage = Me.UltraTabPageControl11
        UltraTab4.Text = "Repair"
        UltraTab5.Key = "Finish"
        UltraTab5.TabPage = Me.UltraTabPageControl4
        UltraTab5.Text = "Finish"
        Me.tcWizard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(827, 454)
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 477)
        Me.StatusBar.Name = "StatusBar"
        StatusBar_Message_Panel.Key = "Message"
        StatusBar_Message_Panel.Width = 300
        StatusBar_Progress_Pane.Key = "Progress"
        StatusBar_Progress_Pane.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        StatusBar_Progress_Pane.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.TextAndProgressBar
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {StatusBar_Message_Panel, StatusBar_Progress_Pane})
        Me.StatusBar.Size = New System.Drawing.Size(829, 23)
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
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 500)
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
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonGroup2.Caption = "Navigate"
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance104.Image = resources.GetObject("Appearance104.Image")
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance104
        Appearance105.Image = resources.GetObject("Appearance105.Image")
        ButtonTool5.SharedPropsInternal.AppearancesSmall.Appearance = Appearance105
        ButtonTool5.SharedPropsInternal.Caption = "Extract Data"
        Appearance106.Image = resources.GetObject("Appearance106.Image")
        ButtonTool6.SharedPropsInternal.AppearancesLarge.Appearance = Appearance106
        Appearance107.Image = resources.GetObject("Appearance107.Image")
        ButtonTool6.SharedPropsInternal.AppearancesSmall.Appearance = Appearance107
        ButtonTool6.SharedPropsInternal.Caption = "Quit"
        Appearance108.Image = resources.GetObject("Appearance108.Image")
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance108
        Appearance109.Image = resources.GetObject("Appearance109.Image")
        ButtonTool7.SharedPropsInternal.AppearancesSmall.Appearance = Appearance109
        ButtonTool7.SharedPropsInternal.Caption = "Previous"
        Appearance110.Image = resources.GetObject("Appearance110.Image")
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance110
        Appearance111.Image = resources.GetObject("Appearance111.Image")
        ButtonTool8.SharedPropsInternal.AppearancesSmall.Appearance = Appearance111
        ButtonTool8.SharedPropsInternal.Caption = "Next"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8})
        '
        '_frmReportWizard_Toolbars_Dock_Area_Right
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmReportWizard_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(829, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Name = "_frmReportWizard_Toolbars_Dock_Area_Right"
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 500)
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
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(829, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmReportWizard_Toolbars_Dock_Area_Bottom
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 662)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Name = "_frmReportWizard_Toolbars_Dock_Area_Bottom"
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(829, 0)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'frmExtractResources
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(829, 662)
        Me.Controls.Add(Me.frmReportWizard_Fill_Panel)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmExtractResources"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Extract Resources"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceCategory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkResourceType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkResourceCategory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl10.ResumeLayout(False)
        Me.UltraTabPageControl10.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCentreSpecific, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacherSpecific, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchoolSpecific, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCentreSpecific, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacherSpecific, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchoolSpecific, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl11.ResumeLayout(False)
        Me.UltraTabPageControl11.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.ResumeLayout(False)

    End Sub
End Class
