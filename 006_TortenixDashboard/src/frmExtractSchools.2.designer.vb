Partial Class frmExtractSchools
	Inherits Tortenix.CoreV4.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to mail merge a selection of the schools", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send the extracted data to excel", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce a report based on the school data", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce labels for a selection of the schools", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send an SMS to a selection of the schools", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to email a selection of the schools", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to write to schools", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this option to send the extracted data to Insight", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractSchools))
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant school from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance126 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance127 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant type from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance128 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant category from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant department from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant area from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance168 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to filter by type", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance169 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to filter by charge category", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance170 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to filter by department", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance171 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to filter by area", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select a specific school", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to refine school using a custom criteria", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select specified date or period", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include activity plans", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include the dates and time of the lessons", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to not include lesson detail", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select schools that do take lessons at a specified date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select schools that don't take lessons at a specified date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if it is not relevant that the school takes lesson at a specific date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select schools with specific activities", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select schools with any activities", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("List of activities specified", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("List of activities not specified", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Move all activities to the not-specified list", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Move selected activity to the not-specified list", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Move all activities to specified list", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Move selected activity to specified list", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select schools with no outstanding debt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo48 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select schools with an outstanding debt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if the outstanding debt is not relevant", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance172 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab12 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraStatusPanel15 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel16 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Navigate")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim Appearance173 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance174 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance175 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance176 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance177 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance178 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim Appearance179 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance180 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.dgSQL = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.rdoMailMerge = New System.Windows.Forms.RadioButton
        Me.rdoExcel = New System.Windows.Forms.RadioButton
        Me.rdoReport = New System.Windows.Forms.RadioButton
        Me.rdoProduceLabels = New System.Windows.Forms.RadioButton
        Me.rdoSendSMS = New System.Windows.Forms.RadioButton
        Me.rdoEmail = New System.Windows.Forms.RadioButton
        Me.rdoWrite = New System.Windows.Forms.RadioButton
        Me.rdoExtractSQL = New System.Windows.Forms.RadioButton
        Me.lblStart = New Infragistics.Win.Misc.UltraLabel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkIncludeUserFields = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkIncludeNotes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.cbxSchoolSpecific = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.pnlSchoolCriteria = New System.Windows.Forms.Panel
        Me.cbxSchoolType = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxChargeCategory = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxSector = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxArea = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chkSchoolType = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkChargeCategory = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkSector = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkArea = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.rdoSchoolSpecific = New System.Windows.Forms.RadioButton
        Me.rdoSchoolsAll = New System.Windows.Forms.RadioButton
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.PDRLessons = New Tortenix.Dashboard.TortenixDateRange
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel
        Me.pnlLessons = New System.Windows.Forms.Panel
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.rdoIncludeActivityPlan = New System.Windows.Forms.RadioButton
        Me.rdoIncludeLessons = New System.Windows.Forms.RadioButton
        Me.rdoDontIncludeLessons = New System.Windows.Forms.RadioButton
        Me.rdoLessons = New System.Windows.Forms.RadioButton
        Me.rdoLessonsNone = New System.Windows.Forms.RadioButton
        Me.rdoLessonNotRelevant = New System.Windows.Forms.RadioButton
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel
        Me.rdoActivitiesSpecific = New System.Windows.Forms.RadioButton
        Me.rdoActivitiesAny = New System.Windows.Forms.RadioButton
        Me.pnlActivities = New System.Windows.Forms.Panel
        Me.lvSelectedActivities = New Infragistics.Win.UltraWinListView.UltraListView
        Me.lvAvailableActivities = New Infragistics.Win.UltraWinListView.UltraListView
        Me.btnActivityRemoveAll = New Infragistics.Win.Misc.UltraButton
        Me.btnActivityRemove = New Infragistics.Win.Misc.UltraButton
        Me.btnActivityAddAll = New Infragistics.Win.Misc.UltraButton
        Me.btnActivityAdd = New Infragistics.Win.Misc.UltraButton
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel
        Me.rdoNoDebt = New System.Windows.Forms.RadioButton
        Me.rdoOutstandingDebt = New System.Windows.Forms.RadioButton
        Me.rdoDebtNotRelevant = New System.Windows.Forms.RadioButton
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtReportTitle = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel
        Me.frmReportWizard_Fill_Panel = New System.Windows.Forms.Panel
        Me.tcWizard = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar
        Me._frmReportWizard_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmReportWizard_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmReportWizard_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.chkIncludeUserFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchoolSpecific, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSchoolCriteria.SuspendLayout()
        CType(Me.cbxSchoolType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxChargeCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSector, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchoolType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChargeCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSector, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl6.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLessons.SuspendLayout()
        Me.UltraTabPageControl8.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlActivities.SuspendLayout()
        CType(Me.lvSelectedActivities, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvAvailableActivities, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl9.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.UltraTabPageControl1.Controls.Add(Me.rdoMailMerge)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExcel)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoReport)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoProduceLabels)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoSendSMS)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoEmail)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoWrite)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExtractSQL)
        Me.UltraTabPageControl1.Controls.Add(Me.lblStart)
        Me.UltraTabPageControl1.Controls.Add(Me.PictureBox1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 22)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(783, 432)
        '
        'dgSQL
        '
        Appearance95.BackColor = System.Drawing.SystemColors.Window
        Appearance95.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgSQL.DisplayLayout.Appearance = Appearance95
        Me.dgSQL.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgSQL.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance96.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance96.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance96.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance96.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.GroupByBox.Appearance = Appearance96
        Appearance97.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSQL.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance97
        Me.dgSQL.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance98.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance98.BackColor2 = System.Drawing.SystemColors.Control
        Appearance98.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance98.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSQL.DisplayLayout.GroupByBox.PromptAppearance = Appearance98
        Me.dgSQL.DisplayLayout.MaxColScrollRegions = 1
        Me.dgSQL.DisplayLayout.MaxRowScrollRegions = 1
        Appearance99.BackColor = System.Drawing.SystemColors.Window
        Appearance99.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSQL.DisplayLayout.Override.ActiveCellAppearance = Appearance99
        Appearance100.BackColor = System.Drawing.SystemColors.Highlight
        Appearance100.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgSQL.DisplayLayout.Override.ActiveRowAppearance = Appearance100
        Me.dgSQL.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgSQL.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance101.BackColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.Override.CardAreaAppearance = Appearance101
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgSQL.DisplayLayout.Override.CellAppearance = Appearance9
        Me.dgSQL.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgSQL.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance11.TextHAlignAsString = "Left"
        Me.dgSQL.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.dgSQL.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgSQL.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.dgSQL.DisplayLayout.Override.RowAppearance = Appearance12
        Me.dgSQL.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgSQL.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.dgSQL.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgSQL.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgSQL.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgSQL.Location = New System.Drawing.Point(386, 276)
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
        Me.rdoMailMerge.Location = New System.Drawing.Point(93, 172)
        Me.rdoMailMerge.Name = "rdoMailMerge"
        Me.rdoMailMerge.Size = New System.Drawing.Size(113, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoMailMerge, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoMailMerge.TabIndex = 27
        Me.rdoMailMerge.Text = "Mail Merge School"
        UltraToolTipInfo13.ToolTipText = "Tick to mail merge a selection of the schools"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoMailMerge, UltraToolTipInfo13)
        Me.rdoMailMerge.UseVisualStyleBackColor = False
        '
        'rdoExcel
        '
        Me.rdoExcel.AutoSize = True
        Me.rdoExcel.BackColor = System.Drawing.Color.Transparent
        Me.rdoExcel.Location = New System.Drawing.Point(93, 393)
        Me.rdoExcel.Name = "rdoExcel"
        Me.rdoExcel.Size = New System.Drawing.Size(170, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoExcel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExcel.TabIndex = 26
        Me.rdoExcel.Text = "Extract data and send to Excel"
        UltraToolTipInfo14.ToolTipText = "Tick to send the extracted data to excel"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExcel, UltraToolTipInfo14)
        Me.rdoExcel.UseVisualStyleBackColor = False
        '
        'rdoReport
        '
        Me.rdoReport.AutoSize = True
        Me.rdoReport.BackColor = System.Drawing.Color.Transparent
        Me.rdoReport.Location = New System.Drawing.Point(93, 348)
        Me.rdoReport.Name = "rdoReport"
        Me.rdoReport.Size = New System.Drawing.Size(211, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoReport, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoReport.TabIndex = 19
        Me.rdoReport.Text = "Produce a report based on School data"
        UltraToolTipInfo15.ToolTipText = "Tick to produce a report based on the school data"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoReport, UltraToolTipInfo15)
        Me.rdoReport.UseVisualStyleBackColor = False
        '
        'rdoProduceLabels
        '
        Me.rdoProduceLabels.AutoSize = True
        Me.rdoProduceLabels.BackColor = System.Drawing.Color.Transparent
        Me.rdoProduceLabels.Location = New System.Drawing.Point(93, 304)
        Me.rdoProduceLabels.Name = "rdoProduceLabels"
        Me.rdoProduceLabels.Size = New System.Drawing.Size(155, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoProduceLabels, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoProduceLabels.TabIndex = 18
        Me.rdoProduceLabels.Text = "Produce Labels for Schools"
        UltraToolTipInfo16.ToolTipText = "Tick to produce labels for a selection of the schools"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoProduceLabels, UltraToolTipInfo16)
        Me.rdoProduceLabels.UseVisualStyleBackColor = False
        '
        'rdoSendSMS
        '
        Me.rdoSendSMS.AutoSize = True
        Me.rdoSendSMS.BackColor = System.Drawing.Color.Transparent
        Me.rdoSendSMS.Location = New System.Drawing.Point(93, 260)
        Me.rdoSendSMS.Name = "rdoSendSMS"
        Me.rdoSendSMS.Size = New System.Drawing.Size(129, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoSendSMS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSendSMS.TabIndex = 17
        Me.rdoSendSMS.Text = "Send SMS to Schools"
        UltraToolTipInfo17.ToolTipText = "Tick to send an SMS to a selection of the schools"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSendSMS, UltraToolTipInfo17)
        Me.rdoSendSMS.UseVisualStyleBackColor = False
        '
        'rdoEmail
        '
        Me.rdoEmail.AutoSize = True
        Me.rdoEmail.BackColor = System.Drawing.Color.Transparent
        Me.rdoEmail.Location = New System.Drawing.Point(93, 216)
        Me.rdoEmail.Name = "rdoEmail"
        Me.rdoEmail.Size = New System.Drawing.Size(91, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoEmail, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEmail.TabIndex = 15
        Me.rdoEmail.Text = "Email Schools"
        UltraToolTipInfo18.ToolTipText = "Tick to email a selection of the schools"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoEmail, UltraToolTipInfo18)
        Me.rdoEmail.UseVisualStyleBackColor = False
        '
        'rdoWrite
        '
        Me.rdoWrite.AutoSize = True
        Me.rdoWrite.BackColor = System.Drawing.Color.Transparent
        Me.rdoWrite.Location = New System.Drawing.Point(93, 128)
        Me.rdoWrite.Name = "rdoWrite"
        Me.rdoWrite.Size = New System.Drawing.Size(103, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoWrite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoWrite.TabIndex = 14
        Me.rdoWrite.Text = "Write to Schools"
        UltraToolTipInfo19.ToolTipText = "Tick to write to schools"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoWrite, UltraToolTipInfo19)
        Me.rdoWrite.UseVisualStyleBackColor = False
        '
        'rdoExtractSQL
        '
        Me.rdoExtractSQL.AutoSize = True
        Me.rdoExtractSQL.BackColor = System.Drawing.Color.Transparent
        Me.rdoExtractSQL.Checked = True
        Me.rdoExtractSQL.Location = New System.Drawing.Point(93, 90)
        Me.rdoExtractSQL.Name = "rdoExtractSQL"
        Me.rdoExtractSQL.Size = New System.Drawing.Size(196, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoExtractSQL, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExtractSQL.TabIndex = 11
        Me.rdoExtractSQL.TabStop = True
        Me.rdoExtractSQL.Text = "Send Extract Query to Tortenix Insight"
        UltraToolTipInfo20.ToolTipText = "Tick this option to send the extracted data to Insight"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExtractSQL, UltraToolTipInfo20)
        Me.rdoExtractSQL.UseVisualStyleBackColor = False
        '
        'lblStart
        '
        Me.lblStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStart.Location = New System.Drawing.Point(64, 25)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(551, 45)
        Me.lblStart.TabIndex = 5
        Me.lblStart.Text = "This wizard will guide you through the options available when extracting school i" & _
            "nformation from the database"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 38)
        InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.chkIncludeUserFields)
        Me.UltraTabPageControl2.Controls.Add(Me.chkIncludeNotes)
        Me.UltraTabPageControl2.Controls.Add(Me.PictureBox2)
        Me.UltraTabPageControl2.Controls.Add(Me.cbxSchoolSpecific)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel10)
        Me.UltraTabPageControl2.Controls.Add(Me.pnlSchoolCriteria)
        Me.UltraTabPageControl2.Controls.Add(Me.rdoSchoolSpecific)
        Me.UltraTabPageControl2.Controls.Add(Me.rdoSchoolsAll)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(783, 432)
        '
        'chkIncludeUserFields
        '
        Appearance102.TextHAlignAsString = "Left"
        Me.chkIncludeUserFields.Appearance = Appearance102
        Me.chkIncludeUserFields.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeUserFields.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeUserFields.Location = New System.Drawing.Point(562, 93)
        Me.chkIncludeUserFields.Name = "chkIncludeUserFields"
        Me.chkIncludeUserFields.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludeUserFields.TabIndex = 71
        Me.chkIncludeUserFields.Text = "Include User Fields"
        '
        'chkIncludeNotes
        '
        Appearance103.TextHAlignAsString = "Left"
        Me.chkIncludeNotes.Appearance = Appearance103
        Me.chkIncludeNotes.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeNotes.Location = New System.Drawing.Point(562, 65)
        Me.chkIncludeNotes.Name = "chkIncludeNotes"
        Me.chkIncludeNotes.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludeNotes.TabIndex = 69
        Me.chkIncludeNotes.Text = "Include Notes"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(34, 38)
        InboxControlStyler1.SetStyleSettings(Me.PictureBox2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox2.TabIndex = 9
        Me.PictureBox2.TabStop = False
        '
        'cbxSchoolSpecific
        '
        Appearance104.BackColor = System.Drawing.SystemColors.Window
        Appearance104.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSchoolSpecific.DisplayLayout.Appearance = Appearance104
        Me.cbxSchoolSpecific.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSchoolSpecific.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance105.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance105.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance105.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance105.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolSpecific.DisplayLayout.GroupByBox.Appearance = Appearance105
        Appearance106.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolSpecific.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance106
        Me.cbxSchoolSpecific.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance107.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance107.BackColor2 = System.Drawing.SystemColors.Control
        Appearance107.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance107.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolSpecific.DisplayLayout.GroupByBox.PromptAppearance = Appearance107
        Me.cbxSchoolSpecific.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSchoolSpecific.DisplayLayout.MaxRowScrollRegions = 1
        Appearance108.BackColor = System.Drawing.SystemColors.Window
        Appearance108.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSchoolSpecific.DisplayLayout.Override.ActiveCellAppearance = Appearance108
        Appearance109.BackColor = System.Drawing.SystemColors.Highlight
        Appearance109.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSchoolSpecific.DisplayLayout.Override.ActiveRowAppearance = Appearance109
        Me.cbxSchoolSpecific.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSchoolSpecific.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance110.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolSpecific.DisplayLayout.Override.CardAreaAppearance = Appearance110
        Appearance111.BorderColor = System.Drawing.Color.Silver
        Appearance111.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSchoolSpecific.DisplayLayout.Override.CellAppearance = Appearance111
        Me.cbxSchoolSpecific.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxSchoolSpecific.DisplayLayout.Override.CellPadding = 0
        Appearance112.BackColor = System.Drawing.SystemColors.Control
        Appearance112.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance112.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance112.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance112.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolSpecific.DisplayLayout.Override.GroupByRowAppearance = Appearance112
        Appearance113.TextHAlignAsString = "Left"
        Me.cbxSchoolSpecific.DisplayLayout.Override.HeaderAppearance = Appearance113
        Me.cbxSchoolSpecific.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxSchoolSpecific.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance114.BackColor = System.Drawing.SystemColors.Window
        Appearance114.BorderColor = System.Drawing.Color.Silver
        Me.cbxSchoolSpecific.DisplayLayout.Override.RowAppearance = Appearance114
        Me.cbxSchoolSpecific.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance115.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSchoolSpecific.DisplayLayout.Override.TemplateAddRowAppearance = Appearance115
        Me.cbxSchoolSpecific.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSchoolSpecific.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSchoolSpecific.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSchoolSpecific.Location = New System.Drawing.Point(107, 286)
        Me.cbxSchoolSpecific.Name = "cbxSchoolSpecific"
        Me.cbxSchoolSpecific.Size = New System.Drawing.Size(248, 22)
        Me.cbxSchoolSpecific.TabIndex = 8
        UltraToolTipInfo21.ToolTipText = "Select the relevant school from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchoolSpecific, UltraToolTipInfo21)
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel10.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(89, 27)
        Me.UltraLabel10.TabIndex = 6
        Me.UltraLabel10.Text = "Schools"
        '
        'pnlSchoolCriteria
        '
        Me.pnlSchoolCriteria.BackColor = System.Drawing.Color.Transparent
        Me.pnlSchoolCriteria.Controls.Add(Me.cbxSchoolType)
        Me.pnlSchoolCriteria.Controls.Add(Me.cbxChargeCategory)
        Me.pnlSchoolCriteria.Controls.Add(Me.cbxSector)
        Me.pnlSchoolCriteria.Controls.Add(Me.cbxArea)
        Me.pnlSchoolCriteria.Controls.Add(Me.chkSchoolType)
        Me.pnlSchoolCriteria.Controls.Add(Me.chkChargeCategory)
        Me.pnlSchoolCriteria.Controls.Add(Me.chkSector)
        Me.pnlSchoolCriteria.Controls.Add(Me.chkArea)
        Me.pnlSchoolCriteria.Location = New System.Drawing.Point(107, 101)
        Me.pnlSchoolCriteria.Name = "pnlSchoolCriteria"
        Me.pnlSchoolCriteria.Size = New System.Drawing.Size(449, 108)
        InboxControlStyler1.SetStyleSettings(Me.pnlSchoolCriteria, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlSchoolCriteria.TabIndex = 2
        '
        'cbxSchoolType
        '
        Appearance116.BackColor = System.Drawing.SystemColors.Window
        Appearance116.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSchoolType.DisplayLayout.Appearance = Appearance116
        Me.cbxSchoolType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSchoolType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance117.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance117.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance117.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance117.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolType.DisplayLayout.GroupByBox.Appearance = Appearance117
        Appearance118.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance118
        Me.cbxSchoolType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance119.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance119.BackColor2 = System.Drawing.SystemColors.Control
        Appearance119.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance119.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolType.DisplayLayout.GroupByBox.PromptAppearance = Appearance119
        Me.cbxSchoolType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSchoolType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance120.BackColor = System.Drawing.SystemColors.Window
        Appearance120.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSchoolType.DisplayLayout.Override.ActiveCellAppearance = Appearance120
        Appearance121.BackColor = System.Drawing.SystemColors.Highlight
        Appearance121.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSchoolType.DisplayLayout.Override.ActiveRowAppearance = Appearance121
        Me.cbxSchoolType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSchoolType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance122.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolType.DisplayLayout.Override.CardAreaAppearance = Appearance122
        Appearance123.BorderColor = System.Drawing.Color.Silver
        Appearance123.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSchoolType.DisplayLayout.Override.CellAppearance = Appearance123
        Me.cbxSchoolType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxSchoolType.DisplayLayout.Override.CellPadding = 0
        Appearance124.BackColor = System.Drawing.SystemColors.Control
        Appearance124.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance124.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance124.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance124.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolType.DisplayLayout.Override.GroupByRowAppearance = Appearance124
        Appearance125.TextHAlignAsString = "Left"
        Me.cbxSchoolType.DisplayLayout.Override.HeaderAppearance = Appearance125
        Me.cbxSchoolType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxSchoolType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance126.BackColor = System.Drawing.SystemColors.Window
        Appearance126.BorderColor = System.Drawing.Color.Silver
        Me.cbxSchoolType.DisplayLayout.Override.RowAppearance = Appearance126
        Me.cbxSchoolType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance127.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSchoolType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance127
        Me.cbxSchoolType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSchoolType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSchoolType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSchoolType.Location = New System.Drawing.Point(131, 80)
        Me.cbxSchoolType.Name = "cbxSchoolType"
        Me.cbxSchoolType.Size = New System.Drawing.Size(218, 22)
        Me.cbxSchoolType.TabIndex = 9
        UltraToolTipInfo22.ToolTipText = "Select the relevant type from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchoolType, UltraToolTipInfo22)
        '
        'cbxChargeCategory
        '
        Appearance128.BackColor = System.Drawing.SystemColors.Window
        Appearance128.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxChargeCategory.DisplayLayout.Appearance = Appearance128
        Me.cbxChargeCategory.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxChargeCategory.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance129.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance129.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance129.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance129.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxChargeCategory.DisplayLayout.GroupByBox.Appearance = Appearance129
        Appearance130.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxChargeCategory.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance130
        Me.cbxChargeCategory.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance131.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance131.BackColor2 = System.Drawing.SystemColors.Control
        Appearance131.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance131.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxChargeCategory.DisplayLayout.GroupByBox.PromptAppearance = Appearance131
        Me.cbxChargeCategory.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxChargeCategory.DisplayLayout.MaxRowScrollRegions = 1
        Appearance132.BackColor = System.Drawing.SystemColors.Window
        Appearance132.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxChargeCategory.DisplayLayout.Override.ActiveCellAppearance = Appearance132
        Appearance72.BackColor = System.Drawing.SystemColors.Highlight
        Appearance72.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxChargeCategory.DisplayLayout.Override.ActiveRowAppearance = Appearance72
        Me.cbxChargeCategory.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxChargeCategory.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Me.cbxChargeCategory.DisplayLayout.Override.CardAreaAppearance = Appearance73
        Appearance74.BorderColor = System.Drawing.Color.Silver
        Appearance74.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxChargeCategory.DisplayLayout.Override.CellAppearance = Appearance74
        Me.cbxChargeCategory.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxChargeCategory.DisplayLayout.Override.CellPadding = 0
        Appearance75.BackColor = System.Drawing.SystemColors.Control
        Appearance75.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance75.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance75.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance75.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxChargeCategory.DisplayLayout.Override.GroupByRowAppearance = Appearance75
        Appearance76.TextHAlignAsString = "Left"
        Me.cbxChargeCategory.DisplayLayout.Override.HeaderAppearance = Appearance76
        Me.cbxChargeCategory.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxChargeCategory.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance77.BackColor = System.Drawing.SystemColors.Window
        Appearance77.BorderColor = System.Drawing.Color.Silver
        Me.cbxChargeCategory.DisplayLayout.Override.RowAppearance = Appearance77
        Me.cbxChargeCategory.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance78.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxChargeCategory.DisplayLayout.Override.TemplateAddRowAppearance = Appearance78
        Me.cbxChargeCategory.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxChargeCategory.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxChargeCategory.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxChargeCategory.Location = New System.Drawing.Point(131, 53)
        Me.cbxChargeCategory.Name = "cbxChargeCategory"
        Me.cbxChargeCategory.Size = New System.Drawing.Size(218, 22)
        Me.cbxChargeCategory.TabIndex = 10
        UltraToolTipInfo23.ToolTipText = "Select the relevant category from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxChargeCategory, UltraToolTipInfo23)
        '
        'cbxSector
        '
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Appearance79.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSector.DisplayLayout.Appearance = Appearance79
        Me.cbxSector.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSector.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance80.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance80.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance80.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance80.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSector.DisplayLayout.GroupByBox.Appearance = Appearance80
        Appearance81.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSector.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance81
        Me.cbxSector.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance82.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance82.BackColor2 = System.Drawing.SystemColors.Control
        Appearance82.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance82.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSector.DisplayLayout.GroupByBox.PromptAppearance = Appearance82
        Me.cbxSector.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSector.DisplayLayout.MaxRowScrollRegions = 1
        Appearance83.BackColor = System.Drawing.SystemColors.Window
        Appearance83.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSector.DisplayLayout.Override.ActiveCellAppearance = Appearance83
        Appearance84.BackColor = System.Drawing.SystemColors.Highlight
        Appearance84.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSector.DisplayLayout.Override.ActiveRowAppearance = Appearance84
        Me.cbxSector.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSector.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance85.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSector.DisplayLayout.Override.CardAreaAppearance = Appearance85
        Appearance86.BorderColor = System.Drawing.Color.Silver
        Appearance86.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSector.DisplayLayout.Override.CellAppearance = Appearance86
        Me.cbxSector.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxSector.DisplayLayout.Override.CellPadding = 0
        Appearance87.BackColor = System.Drawing.SystemColors.Control
        Appearance87.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance87.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance87.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance87.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSector.DisplayLayout.Override.GroupByRowAppearance = Appearance87
        Appearance88.TextHAlignAsString = "Left"
        Me.cbxSector.DisplayLayout.Override.HeaderAppearance = Appearance88
        Me.cbxSector.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxSector.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance89.BackColor = System.Drawing.SystemColors.Window
        Appearance89.BorderColor = System.Drawing.Color.Silver
        Me.cbxSector.DisplayLayout.Override.RowAppearance = Appearance89
        Me.cbxSector.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance90.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSector.DisplayLayout.Override.TemplateAddRowAppearance = Appearance90
        Me.cbxSector.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSector.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSector.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSector.Location = New System.Drawing.Point(131, 28)
        Me.cbxSector.Name = "cbxSector"
        Me.cbxSector.Size = New System.Drawing.Size(218, 22)
        Me.cbxSector.TabIndex = 11
        UltraToolTipInfo24.ToolTipText = "Select the relevant department from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSector, UltraToolTipInfo24)
        '
        'cbxArea
        '
        Appearance91.BackColor = System.Drawing.SystemColors.Window
        Appearance91.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxArea.DisplayLayout.Appearance = Appearance91
        Me.cbxArea.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxArea.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance92.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance92.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance92.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance92.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxArea.DisplayLayout.GroupByBox.Appearance = Appearance92
        Appearance93.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxArea.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance93
        Me.cbxArea.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance94.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance94.BackColor2 = System.Drawing.SystemColors.Control
        Appearance94.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance94.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxArea.DisplayLayout.GroupByBox.PromptAppearance = Appearance94
        Me.cbxArea.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxArea.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxArea.DisplayLayout.Override.ActiveCellAppearance = Appearance1
        Appearance2.BackColor = System.Drawing.SystemColors.Highlight
        Appearance2.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxArea.DisplayLayout.Override.ActiveRowAppearance = Appearance2
        Me.cbxArea.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxArea.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Me.cbxArea.DisplayLayout.Override.CardAreaAppearance = Appearance3
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Appearance4.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxArea.DisplayLayout.Override.CellAppearance = Appearance4
        Me.cbxArea.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxArea.DisplayLayout.Override.CellPadding = 0
        Appearance5.BackColor = System.Drawing.SystemColors.Control
        Appearance5.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance5.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxArea.DisplayLayout.Override.GroupByRowAppearance = Appearance5
        Appearance6.TextHAlignAsString = "Left"
        Me.cbxArea.DisplayLayout.Override.HeaderAppearance = Appearance6
        Me.cbxArea.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxArea.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Me.cbxArea.DisplayLayout.Override.RowAppearance = Appearance7
        Me.cbxArea.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance8.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxArea.DisplayLayout.Override.TemplateAddRowAppearance = Appearance8
        Me.cbxArea.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxArea.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxArea.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxArea.Location = New System.Drawing.Point(131, 2)
        Me.cbxArea.Name = "cbxArea"
        Me.cbxArea.Size = New System.Drawing.Size(218, 22)
        Me.cbxArea.TabIndex = 12
        UltraToolTipInfo25.ToolTipText = "Select the relevant area from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxArea, UltraToolTipInfo25)
        '
        'chkSchoolType
        '
        Appearance168.TextHAlignAsString = "Right"
        Me.chkSchoolType.Appearance = Appearance168
        Me.chkSchoolType.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSchoolType.Location = New System.Drawing.Point(3, 81)
        Me.chkSchoolType.Name = "chkSchoolType"
        Me.chkSchoolType.Size = New System.Drawing.Size(113, 20)
        Me.chkSchoolType.TabIndex = 5
        Me.chkSchoolType.Text = "School Type"
        UltraToolTipInfo26.ToolTipText = "Tick to filter by type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchoolType, UltraToolTipInfo26)
        '
        'chkChargeCategory
        '
        Appearance169.TextHAlignAsString = "Right"
        Me.chkChargeCategory.Appearance = Appearance169
        Me.chkChargeCategory.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkChargeCategory.Location = New System.Drawing.Point(3, 55)
        Me.chkChargeCategory.Name = "chkChargeCategory"
        Me.chkChargeCategory.Size = New System.Drawing.Size(113, 20)
        Me.chkChargeCategory.TabIndex = 4
        Me.chkChargeCategory.Text = "Charge Category"
        UltraToolTipInfo27.ToolTipText = "Tick to filter by charge category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkChargeCategory, UltraToolTipInfo27)
        '
        'chkSector
        '
        Appearance170.TextHAlignAsString = "Right"
        Me.chkSector.Appearance = Appearance170
        Me.chkSector.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSector.Location = New System.Drawing.Point(3, 29)
        Me.chkSector.Name = "chkSector"
        Me.chkSector.Size = New System.Drawing.Size(113, 20)
        Me.chkSector.TabIndex = 3
        Me.chkSector.Text = "Department"
        UltraToolTipInfo28.ToolTipText = "Tick to filter by department"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSector, UltraToolTipInfo28)
        '
        'chkArea
        '
        Appearance171.TextHAlignAsString = "Right"
        Me.chkArea.Appearance = Appearance171
        Me.chkArea.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkArea.Location = New System.Drawing.Point(3, 3)
        Me.chkArea.Name = "chkArea"
        Me.chkArea.Size = New System.Drawing.Size(113, 20)
        Me.chkArea.TabIndex = 0
        Me.chkArea.Text = "Area"
        UltraToolTipInfo29.ToolTipText = "Tick to filter by area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkArea, UltraToolTipInfo29)
        '
        'rdoSchoolSpecific
        '
        Me.rdoSchoolSpecific.AutoSize = True
        Me.rdoSchoolSpecific.BackColor = System.Drawing.Color.Transparent
        Me.rdoSchoolSpecific.Location = New System.Drawing.Point(90, 253)
        Me.rdoSchoolSpecific.Name = "rdoSchoolSpecific"
        Me.rdoSchoolSpecific.Size = New System.Drawing.Size(99, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoSchoolSpecific, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSchoolSpecific.TabIndex = 1
        Me.rdoSchoolSpecific.Text = "Specific School"
        UltraToolTipInfo30.ToolTipText = "Tick to select a specific school"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSchoolSpecific, UltraToolTipInfo30)
        Me.rdoSchoolSpecific.UseVisualStyleBackColor = False
        '
        'rdoSchoolsAll
        '
        Me.rdoSchoolsAll.AutoSize = True
        Me.rdoSchoolsAll.BackColor = System.Drawing.Color.Transparent
        Me.rdoSchoolsAll.Checked = True
        Me.rdoSchoolsAll.Location = New System.Drawing.Point(90, 65)
        Me.rdoSchoolsAll.Name = "rdoSchoolsAll"
        Me.rdoSchoolsAll.Size = New System.Drawing.Size(224, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoSchoolsAll, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSchoolsAll.TabIndex = 0
        Me.rdoSchoolsAll.TabStop = True
        Me.rdoSchoolsAll.Text = "All Schools in Database that match criteria"
        UltraToolTipInfo31.ToolTipText = "Tick to refine school using a custom criteria"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSchoolsAll, UltraToolTipInfo31)
        Me.rdoSchoolsAll.UseVisualStyleBackColor = False
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.PDRLessons)
        Me.UltraTabPageControl6.Controls.Add(Me.PictureBox3)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel14)
        Me.UltraTabPageControl6.Controls.Add(Me.pnlLessons)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoLessons)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoLessonsNone)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoLessonNotRelevant)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(783, 432)
        '
        'PDRLessons
        '
        Me.PDRLessons.BackColor = System.Drawing.Color.Transparent
        Me.PDRLessons.CalendarDateRangeDescription = "Select schools taking lessons during a specified Period"
        Me.PDRLessons.DateRangeDescription = "Select schools taking lessons during a specified Date Range"
        Me.PDRLessons.Location = New System.Drawing.Point(197, 25)
        Me.PDRLessons.Name = "PDRLessons"
        Me.PDRLessons.ProvisionPeriodType = "T"
        Me.PDRLessons.Size = New System.Drawing.Size(397, 175)
        Me.PDRLessons.SpecificDateDescription = "Select schools taking lessons on a Specific Date"
        Me.PDRLessons.TabIndex = 23
        Me.PDRLessons.Title = "Lesson Date Range"
        UltraToolTipInfo32.ToolTipText = "Select specified date or period"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.PDRLessons, UltraToolTipInfo32)
        Me.PDRLessons.Visible = False
        Me.PDRLessons.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.PDRLessons.WeekStartVisible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(34, 38)
        InboxControlStyler1.SetStyleSettings(Me.PictureBox3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox3.TabIndex = 21
        Me.PictureBox3.TabStop = False
        '
        'UltraLabel14
        '
        Me.UltraLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel14.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(89, 27)
        Me.UltraLabel14.TabIndex = 19
        Me.UltraLabel14.Text = "Lessons"
        '
        'pnlLessons
        '
        Me.pnlLessons.BackColor = System.Drawing.Color.Transparent
        Me.pnlLessons.Controls.Add(Me.UltraLabel8)
        Me.pnlLessons.Controls.Add(Me.UltraLabel7)
        Me.pnlLessons.Controls.Add(Me.UltraLabel4)
        Me.pnlLessons.Controls.Add(Me.rdoIncludeActivityPlan)
        Me.pnlLessons.Controls.Add(Me.rdoIncludeLessons)
        Me.pnlLessons.Controls.Add(Me.rdoDontIncludeLessons)
        Me.pnlLessons.Location = New System.Drawing.Point(53, 226)
        Me.pnlLessons.Name = "pnlLessons"
        Me.pnlLessons.Size = New System.Drawing.Size(541, 197)
        InboxControlStyler1.SetStyleSettings(Me.pnlLessons, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlLessons.TabIndex = 17
        Me.pnlLessons.Visible = False
        '
        'UltraLabel8
        '
        Me.UltraLabel8.Location = New System.Drawing.Point(19, 74)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(438, 32)
        Me.UltraLabel8.TabIndex = 21
        Me.UltraLabel8.Text = "Select this option to select each activity plan with a provision which falls with" & _
            "in the chosen date range"
        '
        'UltraLabel7
        '
        Me.UltraLabel7.Location = New System.Drawing.Point(19, 135)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(438, 36)
        Me.UltraLabel7.TabIndex = 20
        Me.UltraLabel7.Text = "Select this option to select each entry from the diary for each school which fall" & _
            "s within the chosen date range"
        Me.UltraLabel7.Visible = False
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Location = New System.Drawing.Point(20, 26)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(438, 19)
        Me.UltraLabel4.TabIndex = 18
        Me.UltraLabel4.Text = "This option will return one record for each school that matches the specified crit" & _
            "eria"
        '
        'rdoIncludeActivityPlan
        '
        Me.rdoIncludeActivityPlan.AutoSize = True
        Me.rdoIncludeActivityPlan.BackColor = System.Drawing.Color.Transparent
        Me.rdoIncludeActivityPlan.Location = New System.Drawing.Point(3, 51)
        Me.rdoIncludeActivityPlan.Name = "rdoIncludeActivityPlan"
        Me.rdoIncludeActivityPlan.Size = New System.Drawing.Size(126, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoIncludeActivityPlan, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoIncludeActivityPlan.TabIndex = 16
        Me.rdoIncludeActivityPlan.Text = "Include Activity Plans"
        UltraToolTipInfo33.ToolTipText = "Tick to include activity plans"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoIncludeActivityPlan, UltraToolTipInfo33)
        Me.rdoIncludeActivityPlan.UseVisualStyleBackColor = False
        '
        'rdoIncludeLessons
        '
        Me.rdoIncludeLessons.AutoSize = True
        Me.rdoIncludeLessons.BackColor = System.Drawing.Color.Transparent
        Me.rdoIncludeLessons.Location = New System.Drawing.Point(3, 112)
        Me.rdoIncludeLessons.Name = "rdoIncludeLessons"
        Me.rdoIncludeLessons.Size = New System.Drawing.Size(185, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoIncludeLessons, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoIncludeLessons.TabIndex = 15
        Me.rdoIncludeLessons.Text = "Include Lessons Dates and Times"
        UltraToolTipInfo34.ToolTipText = "Tick to include the dates and time of the lessons"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoIncludeLessons, UltraToolTipInfo34)
        Me.rdoIncludeLessons.UseVisualStyleBackColor = False
        Me.rdoIncludeLessons.Visible = False
        '
        'rdoDontIncludeLessons
        '
        Me.rdoDontIncludeLessons.AutoSize = True
        Me.rdoDontIncludeLessons.BackColor = System.Drawing.Color.Transparent
        Me.rdoDontIncludeLessons.Checked = True
        Me.rdoDontIncludeLessons.Location = New System.Drawing.Point(4, 3)
        Me.rdoDontIncludeLessons.Name = "rdoDontIncludeLessons"
        Me.rdoDontIncludeLessons.Size = New System.Drawing.Size(164, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoDontIncludeLessons, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDontIncludeLessons.TabIndex = 14
        Me.rdoDontIncludeLessons.TabStop = True
        Me.rdoDontIncludeLessons.Text = "Do Not Include Lesson Detail"
        UltraToolTipInfo35.ToolTipText = "Tick to not include lesson detail"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoDontIncludeLessons, UltraToolTipInfo35)
        Me.rdoDontIncludeLessons.UseVisualStyleBackColor = False
        '
        'rdoLessons
        '
        Me.rdoLessons.AutoSize = True
        Me.rdoLessons.BackColor = System.Drawing.Color.Transparent
        Me.rdoLessons.Location = New System.Drawing.Point(25, 190)
        Me.rdoLessons.Name = "rdoLessons"
        Me.rdoLessons.Size = New System.Drawing.Size(104, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoLessons, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoLessons.TabIndex = 16
        Me.rdoLessons.Text = "Take Lessons In"
        UltraToolTipInfo36.ToolTipText = "Tick to select schools that do take lessons at a specified date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoLessons, UltraToolTipInfo36)
        Me.rdoLessons.UseVisualStyleBackColor = False
        '
        'rdoLessonsNone
        '
        Me.rdoLessonsNone.AutoSize = True
        Me.rdoLessonsNone.BackColor = System.Drawing.Color.Transparent
        Me.rdoLessonsNone.Location = New System.Drawing.Point(25, 157)
        Me.rdoLessonsNone.Name = "rdoLessonsNone"
        Me.rdoLessonsNone.Size = New System.Drawing.Size(132, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoLessonsNone, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoLessonsNone.TabIndex = 15
        Me.rdoLessonsNone.Text = "Don't Take Lessons In"
        UltraToolTipInfo37.ToolTipText = "Tick to select schools that don't take lessons at a specified date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoLessonsNone, UltraToolTipInfo37)
        Me.rdoLessonsNone.UseVisualStyleBackColor = False
        '
        'rdoLessonNotRelevant
        '
        Me.rdoLessonNotRelevant.AutoSize = True
        Me.rdoLessonNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoLessonNotRelevant.Checked = True
        Me.rdoLessonNotRelevant.Location = New System.Drawing.Point(25, 124)
        Me.rdoLessonNotRelevant.Name = "rdoLessonNotRelevant"
        Me.rdoLessonNotRelevant.Size = New System.Drawing.Size(88, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoLessonNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoLessonNotRelevant.TabIndex = 14
        Me.rdoLessonNotRelevant.TabStop = True
        Me.rdoLessonNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo38.ToolTipText = "Tick if it is not relevant that the school takes lesson at a specific date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoLessonNotRelevant, UltraToolTipInfo38)
        Me.rdoLessonNotRelevant.UseVisualStyleBackColor = False
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.PictureBox5)
        Me.UltraTabPageControl8.Controls.Add(Me.UltraLabel15)
        Me.UltraTabPageControl8.Controls.Add(Me.rdoActivitiesSpecific)
        Me.UltraTabPageControl8.Controls.Add(Me.rdoActivitiesAny)
        Me.UltraTabPageControl8.Controls.Add(Me.pnlActivities)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(783, 432)
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(34, 38)
        InboxControlStyler1.SetStyleSettings(Me.PictureBox5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox5.TabIndex = 59
        Me.PictureBox5.TabStop = False
        '
        'UltraLabel15
        '
        Me.UltraLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel15.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(89, 27)
        Me.UltraLabel15.TabIndex = 58
        Me.UltraLabel15.Text = "Activites"
        '
        'rdoActivitiesSpecific
        '
        Me.rdoActivitiesSpecific.AutoSize = True
        Me.rdoActivitiesSpecific.BackColor = System.Drawing.Color.Transparent
        Me.rdoActivitiesSpecific.Location = New System.Drawing.Point(90, 117)
        Me.rdoActivitiesSpecific.Name = "rdoActivitiesSpecific"
        Me.rdoActivitiesSpecific.Size = New System.Drawing.Size(63, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoActivitiesSpecific, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoActivitiesSpecific.TabIndex = 57
        Me.rdoActivitiesSpecific.Text = "Specific"
        UltraToolTipInfo39.ToolTipText = "Tick to select schools with specific activities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoActivitiesSpecific, UltraToolTipInfo39)
        Me.rdoActivitiesSpecific.UseVisualStyleBackColor = False
        '
        'rdoActivitiesAny
        '
        Me.rdoActivitiesAny.AutoSize = True
        Me.rdoActivitiesAny.BackColor = System.Drawing.Color.Transparent
        Me.rdoActivitiesAny.Checked = True
        Me.rdoActivitiesAny.Location = New System.Drawing.Point(90, 75)
        Me.rdoActivitiesAny.Name = "rdoActivitiesAny"
        Me.rdoActivitiesAny.Size = New System.Drawing.Size(43, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoActivitiesAny, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoActivitiesAny.TabIndex = 56
        Me.rdoActivitiesAny.TabStop = True
        Me.rdoActivitiesAny.Text = "Any"
        UltraToolTipInfo40.ToolTipText = "Tick to select schools with any activities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoActivitiesAny, UltraToolTipInfo40)
        Me.rdoActivitiesAny.UseVisualStyleBackColor = False
        '
        'pnlActivities
        '
        Me.pnlActivities.BackColor = System.Drawing.Color.Transparent
        Me.pnlActivities.Controls.Add(Me.lvSelectedActivities)
        Me.pnlActivities.Controls.Add(Me.lvAvailableActivities)
        Me.pnlActivities.Controls.Add(Me.btnActivityRemoveAll)
        Me.pnlActivities.Controls.Add(Me.btnActivityRemove)
        Me.pnlActivities.Controls.Add(Me.btnActivityAddAll)
        Me.pnlActivities.Controls.Add(Me.btnActivityAdd)
        Me.pnlActivities.Location = New System.Drawing.Point(115, 150)
        Me.pnlActivities.Name = "pnlActivities"
        Me.pnlActivities.Size = New System.Drawing.Size(643, 238)
        InboxControlStyler1.SetStyleSettings(Me.pnlActivities, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlActivities.TabIndex = 55
        '
        'lvSelectedActivities
        '
        Me.lvSelectedActivities.Location = New System.Drawing.Point(293, 3)
        Me.lvSelectedActivities.MainColumn.Width = 238
        Me.lvSelectedActivities.Name = "lvSelectedActivities"
        Me.lvSelectedActivities.Size = New System.Drawing.Size(238, 232)
        Me.lvSelectedActivities.TabIndex = 61
        UltraToolTipInfo41.ToolTipText = "List of activities specified"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lvSelectedActivities, UltraToolTipInfo41)
        Me.lvSelectedActivities.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        '
        'lvAvailableActivities
        '
        Me.lvAvailableActivities.Location = New System.Drawing.Point(3, 3)
        Me.lvAvailableActivities.MainColumn.Width = 238
        Me.lvAvailableActivities.Name = "lvAvailableActivities"
        Me.lvAvailableActivities.Size = New System.Drawing.Size(238, 232)
        Me.lvAvailableActivities.TabIndex = 60
        UltraToolTipInfo42.ToolTipText = "List of activities not specified"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lvAvailableActivities, UltraToolTipInfo42)
        Me.lvAvailableActivities.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        '
        'btnActivityRemoveAll
        '
        Me.btnActivityRemoveAll.Location = New System.Drawing.Point(247, 164)
        Me.btnActivityRemoveAll.Name = "btnActivityRemoveAll"
        Me.btnActivityRemoveAll.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityRemoveAll.TabIndex = 59
        Me.btnActivityRemoveAll.Text = "<<"
        UltraToolTipInfo43.ToolTipText = "Move all activities to the not-specified list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnActivityRemoveAll, UltraToolTipInfo43)
        '
        'btnActivityRemove
        '
        Me.btnActivityRemove.Location = New System.Drawing.Point(247, 124)
        Me.btnActivityRemove.Name = "btnActivityRemove"
        Me.btnActivityRemove.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityRemove.TabIndex = 58
        Me.btnActivityRemove.Text = "<"
        UltraToolTipInfo44.ToolTipText = "Move selected activity to the not-specified list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnActivityRemove, UltraToolTipInfo44)
        '
        'btnActivityAddAll
        '
        Me.btnActivityAddAll.Location = New System.Drawing.Point(247, 86)
        Me.btnActivityAddAll.Name = "btnActivityAddAll"
        Me.btnActivityAddAll.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityAddAll.TabIndex = 57
        Me.btnActivityAddAll.Text = ">>"
        UltraToolTipInfo45.ToolTipText = "Move all activities to specified list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnActivityAddAll, UltraToolTipInfo45)
        '
        'btnActivityAdd
        '
        Me.btnActivityAdd.Location = New System.Drawing.Point(247, 47)
        Me.btnActivityAdd.Name = "btnActivityAdd"
        Me.btnActivityAdd.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityAdd.TabIndex = 56
        Me.btnActivityAdd.Text = ">"
        UltraToolTipInfo46.ToolTipText = "Move selected activity to specified list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnActivityAdd, UltraToolTipInfo46)
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.PictureBox6)
        Me.UltraTabPageControl9.Controls.Add(Me.UltraLabel16)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoNoDebt)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoOutstandingDebt)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoDebtNotRelevant)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(783, 432)
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(34, 38)
        InboxControlStyler1.SetStyleSettings(Me.PictureBox6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox6.TabIndex = 8
        Me.PictureBox6.TabStop = False
        '
        'UltraLabel16
        '
        Me.UltraLabel16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel16.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(183, 27)
        Me.UltraLabel16.TabIndex = 7
        Me.UltraLabel16.Text = "Outstanding Debt"
        '
        'rdoNoDebt
        '
        Me.rdoNoDebt.AutoSize = True
        Me.rdoNoDebt.BackColor = System.Drawing.Color.Transparent
        Me.rdoNoDebt.Location = New System.Drawing.Point(90, 146)
        Me.rdoNoDebt.Name = "rdoNoDebt"
        Me.rdoNoDebt.Size = New System.Drawing.Size(51, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoNoDebt, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoNoDebt.TabIndex = 2
        Me.rdoNoDebt.Text = "None"
        UltraToolTipInfo47.ToolTipText = "Tick to select schools with no outstanding debt"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoNoDebt, UltraToolTipInfo47)
        Me.rdoNoDebt.UseVisualStyleBackColor = False
        '
        'rdoOutstandingDebt
        '
        Me.rdoOutstandingDebt.AutoSize = True
        Me.rdoOutstandingDebt.BackColor = System.Drawing.Color.Transparent
        Me.rdoOutstandingDebt.Location = New System.Drawing.Point(90, 194)
        Me.rdoOutstandingDebt.Name = "rdoOutstandingDebt"
        Me.rdoOutstandingDebt.Size = New System.Drawing.Size(124, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoOutstandingDebt, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoOutstandingDebt.TabIndex = 1
        Me.rdoOutstandingDebt.Text = "An Outstanding Debt"
        UltraToolTipInfo48.ToolTipText = "Tick to select schools with an outstanding debt"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoOutstandingDebt, UltraToolTipInfo48)
        Me.rdoOutstandingDebt.UseVisualStyleBackColor = False
        '
        'rdoDebtNotRelevant
        '
        Me.rdoDebtNotRelevant.AutoSize = True
        Me.rdoDebtNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoDebtNotRelevant.Checked = True
        Me.rdoDebtNotRelevant.Location = New System.Drawing.Point(90, 96)
        Me.rdoDebtNotRelevant.Name = "rdoDebtNotRelevant"
        Me.rdoDebtNotRelevant.Size = New System.Drawing.Size(88, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoDebtNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDebtNotRelevant.TabIndex = 0
        Me.rdoDebtNotRelevant.TabStop = True
        Me.rdoDebtNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo49.ToolTipText = "Tick if the outstanding debt is not relevant"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoDebtNotRelevant, UltraToolTipInfo49)
        Me.rdoDebtNotRelevant.UseVisualStyleBackColor = False
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl4.Controls.Add(Me.PictureBox4)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(783, 432)
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel11.Location = New System.Drawing.Point(77, 69)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(375, 53)
        Me.UltraLabel11.TabIndex = 13
        Me.UltraLabel11.Text = "Click on the Extract Data button on the Tool Ribbon above to extract data."
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(60, 25)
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
        InboxControlStyler1.SetStyleSettings(Me.PictureBox4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox4.TabIndex = 6
        Me.PictureBox4.TabStop = False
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
        Appearance172.TextHAlignAsString = "Right"
        Appearance172.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance172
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
        Me.UltraLabel13.Text = "Each Section of the Document will be published to the associated recipient.  These" & _
            " are:"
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
        Me.frmReportWizard_Fill_Panel.Size = New System.Drawing.Size(785, 478)
        InboxControlStyler1.SetStyleSettings(Me.frmReportWizard_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmReportWizard_Fill_Panel.TabIndex = 0
        '
        'tcWizard
        '
        Me.tcWizard.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl4)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl2)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl6)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl8)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl9)
        Me.tcWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcWizard.Location = New System.Drawing.Point(0, 0)
        Me.tcWizard.Name = "tcWizard"
        Me.tcWizard.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcWizard.Size = New System.Drawing.Size(785, 455)
        Me.tcWizard.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        Me.tcWizard.TabIndex = 0
        UltraTab7.Key = "Start"
        UltraTab7.TabPage = Me.UltraTabPageControl1
        UltraTab7.Text = "Start"
        UltraTab8.Key = "Schools"
        UltraTab8.TabPage = Me.UltraTabPageControl2
        UltraTab8.Text = "Schools"
        UltraTab9.Key = "Lessons"
        UltraTab9.TabPage = Me.UltraTabPageControl6
        UltraTab9.Text = "Lessons"
        UltraTab10.Key = "Activities"
        UltraTab10.TabPage = Me.UltraTabPageControl8
        UltraTab10.Text = "Activities"
        UltraTab11.Key = "Ledger"
        UltraTab11.TabPage = Me.UltraTabPageControl9
        UltraTab11.Text = "Ledger"
        UltraTab12.Key = "Finish"
        UltraTab12.TabPage = Me.UltraTabPageControl4
        UltraTab12.Text = "Finish"
        Me.tcWizard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab7, UltraTab8, UltraTab9, UltraTab10, UltraTab11, UltraTab12})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(783, 432)
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 455)
        Me.StatusBar.Name = "StatusBar"
        UltraStatusPanel15.Key = "Message"
        UltraStatusPanel15.Width = 300
        UltraStatusPanel16.Key = "Progress"
        UltraStatusPanel16.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel16.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel15, UltraStatusPanel16})
        Me.StatusBar.Size = New System.Drawing.Size(785, 23)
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
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 478)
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
        ButtonTool17.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool18.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool17, ButtonTool18})
        RibbonGroup2.Caption = "Navigate"
        ButtonTool19.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool20.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool19, ButtonTool20})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance173.Image = resources.GetObject("Appearance80.Image")
        ButtonTool21.SharedPropsInternal.AppearancesLarge.Appearance = Appearance173
        Appearance174.Image = resources.GetObject("Appearance81.Image")
        ButtonTool21.SharedPropsInternal.AppearancesSmall.Appearance = Appearance174
        ButtonTool21.SharedPropsInternal.Caption = "Extract Data"
        Appearance175.Image = resources.GetObject("Appearance82.Image")
        ButtonTool22.SharedPropsInternal.AppearancesLarge.Appearance = Appearance175
        Appearance176.Image = resources.GetObject("Appearance83.Image")
        ButtonTool22.SharedPropsInternal.AppearancesSmall.Appearance = Appearance176
        ButtonTool22.SharedPropsInternal.Caption = "Quit"
        Appearance177.Image = resources.GetObject("Appearance84.Image")
        ButtonTool23.SharedPropsInternal.AppearancesLarge.Appearance = Appearance177
        Appearance178.Image = resources.GetObject("Appearance85.Image")
        ButtonTool23.SharedPropsInternal.AppearancesSmall.Appearance = Appearance178
        ButtonTool23.SharedPropsInternal.Caption = "Previous"
        Appearance179.Image = resources.GetObject("Appearance86.Image")
        ButtonTool24.SharedPropsInternal.AppearancesLarge.Appearance = Appearance179
        Appearance180.Image = resources.GetObject("Appearance87.Image")
        ButtonTool24.SharedPropsInternal.AppearancesSmall.Appearance = Appearance180
        ButtonTool24.SharedPropsInternal.Caption = "Next"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool21, ButtonTool22, ButtonTool23, ButtonTool24})
        '
        '_frmReportWizard_Toolbars_Dock_Area_Right
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmReportWizard_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(785, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Name = "_frmReportWizard_Toolbars_Dock_Area_Right"
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 478)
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
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(785, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmReportWizard_Toolbars_Dock_Area_Bottom
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 640)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Name = "_frmReportWizard_Toolbars_Dock_Area_Bottom"
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(785, 0)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'frmExtractSchools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(785, 640)
        Me.Controls.Add(Me.frmReportWizard_Fill_Panel)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmExtractSchools"
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Extract Schools"
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmReportWizard_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.chkIncludeUserFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchoolSpecific, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSchoolCriteria.ResumeLayout(False)
        Me.pnlSchoolCriteria.PerformLayout()
        CType(Me.cbxSchoolType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxChargeCategory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSector, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchoolType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChargeCategory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSector, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLessons.ResumeLayout(False)
        Me.pnlLessons.PerformLayout()
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.UltraTabPageControl8.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlActivities.ResumeLayout(False)
        CType(Me.lvSelectedActivities, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvAvailableActivities, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.UltraTabPageControl9.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmReportWizard_Fill_Panel.ResumeLayout(False)
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcWizard.ResumeLayout(False)
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
