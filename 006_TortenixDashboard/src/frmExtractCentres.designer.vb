Partial Class frmExtractCentres
    Inherits Tortenix.CoreV4.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Mail Merge to Centres", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send data to Excel", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce a report on Centre Data", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send an SMS to Centres", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractCentres))
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Email Centres", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Write Letters to Centres", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Produce Labels for Centres", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce report in Insight", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Centre from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Charge Category from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Department from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Centre from menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Charge Category", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Department", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Area", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Centre", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to use all Centres in the Database", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant date range for the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include Activity Plans", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include Lesson dates and times", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to not show lesson detail", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this for particular lessons", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if the returned data does not include lesson attendance in a particular lesson", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if partaking in lessons is not relevant", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StartTab As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim CentresTab As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim LessonsTab As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ActivitiesTab As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim FinishTab As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Navigate")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim ButtonTool1Instance1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool2Instance1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool3Instance1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4Instance1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgSQL = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.rdoMailMerge = New System.Windows.Forms.RadioButton()
        Me.rdoExcel = New System.Windows.Forms.RadioButton()
        Me.rdoReport = New System.Windows.Forms.RadioButton()
        Me.rdoSendSMS = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.rdoEmail = New System.Windows.Forms.RadioButton()
        Me.rdoWrite = New System.Windows.Forms.RadioButton()
        Me.rdoProduceLabels = New System.Windows.Forms.RadioButton()
        Me.rdoExtractSQL = New System.Windows.Forms.RadioButton()
        Me.lblStart = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkIncludeNotes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.cbxCentreSpecific = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlCentreCriteria = New System.Windows.Forms.Panel()
        Me.cbxChargeCategory = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSector = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxArea = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkChargeCategory = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSector = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkArea = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.rdoCentreSpecific = New System.Windows.Forms.RadioButton()
        Me.rdoCentresAll = New System.Windows.Forms.RadioButton()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PDRLessons = New TortenixDateRange()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlLessons = New System.Windows.Forms.Panel()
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
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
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
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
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
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.chkIncludeNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCentreSpecific, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCentreCriteria.SuspendLayout()
        CType(Me.cbxChargeCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSector, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.UltraTabPageControl1.Controls.Add(Me.rdoSendSMS)
        Me.UltraTabPageControl1.Controls.Add(Me.PictureBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoEmail)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoWrite)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoProduceLabels)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExtractSQL)
        Me.UltraTabPageControl1.Controls.Add(Me.lblStart)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(775, 418)
        '
        'dgSQL
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgSQL.DisplayLayout.Appearance = Appearance1
        Me.dgSQL.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgSQL.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance17.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.GroupByBox.Appearance = Appearance17
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSQL.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance18
        Me.dgSQL.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance13.BackColor2 = System.Drawing.SystemColors.Control
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance13.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSQL.DisplayLayout.GroupByBox.PromptAppearance = Appearance13
        Me.dgSQL.DisplayLayout.MaxColScrollRegions = 1
        Me.dgSQL.DisplayLayout.MaxRowScrollRegions = 1
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSQL.DisplayLayout.Override.ActiveCellAppearance = Appearance15
        Appearance25.BackColor = System.Drawing.SystemColors.Highlight
        Appearance25.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgSQL.DisplayLayout.Override.ActiveRowAppearance = Appearance25
        Me.dgSQL.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgSQL.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.Override.CardAreaAppearance = Appearance26
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Appearance22.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgSQL.DisplayLayout.Override.CellAppearance = Appearance22
        Me.dgSQL.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgSQL.DisplayLayout.Override.CellPadding = 0
        Appearance24.BackColor = System.Drawing.SystemColors.Control
        Appearance24.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance24.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance24.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.Override.GroupByRowAppearance = Appearance24
        Appearance20.TextHAlignAsString = "Left"
        Me.dgSQL.DisplayLayout.Override.HeaderAppearance = Appearance20
        Me.dgSQL.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgSQL.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BorderColor = System.Drawing.Color.Silver
        Me.dgSQL.DisplayLayout.Override.RowAppearance = Appearance27
        Me.dgSQL.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgSQL.DisplayLayout.Override.TemplateAddRowAppearance = Appearance28
        Me.dgSQL.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgSQL.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgSQL.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgSQL.Location = New System.Drawing.Point(402, 255)
        Me.dgSQL.Name = "dgSQL"
        Me.dgSQL.Size = New System.Drawing.Size(343, 134)
        Me.dgSQL.TabIndex = 28
        Me.dgSQL.Text = "UltraGrid1"
        Me.dgSQL.Visible = False
        '
        'rdoMailMerge
        '
        Me.rdoMailMerge.AutoSize = True
        Me.rdoMailMerge.BackColor = System.Drawing.Color.Transparent
        Me.rdoMailMerge.Location = New System.Drawing.Point(90, 161)
        Me.rdoMailMerge.Name = "rdoMailMerge"
        Me.rdoMailMerge.Size = New System.Drawing.Size(116, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoMailMerge, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoMailMerge.TabIndex = 27
        Me.rdoMailMerge.Text = "Mail Merge Centres"
        UltraToolTipInfo5.ToolTipText = "Tick to Mail Merge to Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoMailMerge, UltraToolTipInfo5)
        Me.rdoMailMerge.UseVisualStyleBackColor = False
        '
        'rdoExcel
        '
        Me.rdoExcel.AutoSize = True
        Me.rdoExcel.BackColor = System.Drawing.Color.Transparent
        Me.rdoExcel.Location = New System.Drawing.Point(90, 366)
        Me.rdoExcel.Name = "rdoExcel"
        Me.rdoExcel.Size = New System.Drawing.Size(170, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoExcel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExcel.TabIndex = 26
        Me.rdoExcel.Text = "Extract data and send to Excel"
        UltraToolTipInfo1.ToolTipText = "Tick to send data to Excel"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExcel, UltraToolTipInfo1)
        Me.rdoExcel.UseVisualStyleBackColor = False
        '
        'rdoReport
        '
        Me.rdoReport.AutoSize = True
        Me.rdoReport.BackColor = System.Drawing.Color.Transparent
        Me.rdoReport.Location = New System.Drawing.Point(90, 325)
        Me.rdoReport.Name = "rdoReport"
        Me.rdoReport.Size = New System.Drawing.Size(209, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoReport, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoReport.TabIndex = 20
        Me.rdoReport.Text = "Produce a report based on Centre data"
        UltraToolTipInfo4.ToolTipText = "Tick to produce a report on Centre Data"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoReport, UltraToolTipInfo4)
        Me.rdoReport.UseVisualStyleBackColor = False
        '
        'rdoSendSMS
        '
        Me.rdoSendSMS.AutoSize = True
        Me.rdoSendSMS.BackColor = System.Drawing.Color.Transparent
        Me.rdoSendSMS.Location = New System.Drawing.Point(90, 243)
        Me.rdoSendSMS.Name = "rdoSendSMS"
        Me.rdoSendSMS.Size = New System.Drawing.Size(127, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSendSMS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSendSMS.TabIndex = 17
        Me.rdoSendSMS.Text = "Send SMS to Centres"
        UltraToolTipInfo2.ToolTipText = "Tick to send an SMS to Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSendSMS, UltraToolTipInfo2)
        Me.rdoSendSMS.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 38)
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'rdoEmail
        '
        Me.rdoEmail.AutoSize = True
        Me.rdoEmail.BackColor = System.Drawing.Color.Transparent
        Me.rdoEmail.Location = New System.Drawing.Point(90, 202)
        Me.rdoEmail.Name = "rdoEmail"
        Me.rdoEmail.Size = New System.Drawing.Size(89, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoEmail, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEmail.TabIndex = 15
        Me.rdoEmail.Text = "Email Centres"
        UltraToolTipInfo8.ToolTipText = "Tick to Email Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoEmail, UltraToolTipInfo8)
        Me.rdoEmail.UseVisualStyleBackColor = False
        '
        'rdoWrite
        '
        Me.rdoWrite.AutoSize = True
        Me.rdoWrite.BackColor = System.Drawing.Color.Transparent
        Me.rdoWrite.Location = New System.Drawing.Point(90, 120)
        Me.rdoWrite.Name = "rdoWrite"
        Me.rdoWrite.Size = New System.Drawing.Size(101, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoWrite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoWrite.TabIndex = 14
        Me.rdoWrite.Text = "Write to Centres"
        UltraToolTipInfo7.ToolTipText = "Tick to Write Letters to Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoWrite, UltraToolTipInfo7)
        Me.rdoWrite.UseVisualStyleBackColor = False
        '
        'rdoProduceLabels
        '
        Me.rdoProduceLabels.AutoSize = True
        Me.rdoProduceLabels.BackColor = System.Drawing.Color.Transparent
        Me.rdoProduceLabels.Location = New System.Drawing.Point(90, 284)
        Me.rdoProduceLabels.Name = "rdoProduceLabels"
        Me.rdoProduceLabels.Size = New System.Drawing.Size(153, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoProduceLabels, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoProduceLabels.TabIndex = 13
        Me.rdoProduceLabels.Text = "Produce Labels for Centres"
        UltraToolTipInfo6.ToolTipText = "Tick to Produce Labels for Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoProduceLabels, UltraToolTipInfo6)
        Me.rdoProduceLabels.UseVisualStyleBackColor = False
        '
        'rdoExtractSQL
        '
        Me.rdoExtractSQL.AutoSize = True
        Me.rdoExtractSQL.BackColor = System.Drawing.Color.Transparent
        Me.rdoExtractSQL.Checked = True
        Me.rdoExtractSQL.Location = New System.Drawing.Point(90, 79)
        Me.rdoExtractSQL.Name = "rdoExtractSQL"
        Me.rdoExtractSQL.Size = New System.Drawing.Size(196, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoExtractSQL, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExtractSQL.TabIndex = 11
        Me.rdoExtractSQL.TabStop = True
        Me.rdoExtractSQL.Text = "Send Extract Query to Tortenix Insight"
        UltraToolTipInfo3.ToolTipText = "Tick to produce report in Insight"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExtractSQL, UltraToolTipInfo3)
        Me.rdoExtractSQL.UseVisualStyleBackColor = False
        '
        'lblStart
        '
        Me.lblStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStart.Location = New System.Drawing.Point(64, 25)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(551, 45)
        Me.lblStart.TabIndex = 5
        Me.lblStart.Text = "This wizard will guide you through the options available when extracting centres " &
    "information from the database"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.chkIncludeUserFields)
        Me.UltraTabPageControl2.Controls.Add(Me.chkIncludeNotes)
        Me.UltraTabPageControl2.Controls.Add(Me.PictureBox2)
        Me.UltraTabPageControl2.Controls.Add(Me.cbxCentreSpecific)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel10)
        Me.UltraTabPageControl2.Controls.Add(Me.pnlCentreCriteria)
        Me.UltraTabPageControl2.Controls.Add(Me.rdoCentreSpecific)
        Me.UltraTabPageControl2.Controls.Add(Me.rdoCentresAll)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(1, 22)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(775, 418)
        '
        'chkIncludeNotes
        '
        Appearance44.TextHAlignAsString = "Left"
        Me.chkIncludeNotes.Appearance = Appearance44
        Me.chkIncludeNotes.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeNotes.Location = New System.Drawing.Point(548, 80)
        Me.chkIncludeNotes.Name = "chkIncludeNotes"
        Me.chkIncludeNotes.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludeNotes.TabIndex = 68
        Me.chkIncludeNotes.Text = "Include Notes"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(34, 38)
        Me.PictureBox2.TabIndex = 9
        Me.PictureBox2.TabStop = False
        '
        'cbxCentreSpecific
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxCentreSpecific.DisplayLayout.Appearance = Appearance2
        Me.cbxCentreSpecific.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxCentreSpecific.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCentreSpecific.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCentreSpecific.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.cbxCentreSpecific.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCentreSpecific.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.cbxCentreSpecific.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxCentreSpecific.DisplayLayout.MaxRowScrollRegions = 1
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxCentreSpecific.DisplayLayout.Override.ActiveCellAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxCentreSpecific.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.cbxCentreSpecific.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxCentreSpecific.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.cbxCentreSpecific.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxCentreSpecific.DisplayLayout.Override.CellAppearance = Appearance9
        Me.cbxCentreSpecific.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxCentreSpecific.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCentreSpecific.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance11.TextHAlignAsString = "Left"
        Me.cbxCentreSpecific.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.cbxCentreSpecific.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxCentreSpecific.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.cbxCentreSpecific.DisplayLayout.Override.RowAppearance = Appearance12
        Me.cbxCentreSpecific.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxCentreSpecific.DisplayLayout.Override.TemplateAddRowAppearance = Appearance14
        Me.cbxCentreSpecific.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxCentreSpecific.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxCentreSpecific.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxCentreSpecific.Location = New System.Drawing.Point(123, 297)
        Me.cbxCentreSpecific.Name = "cbxCentreSpecific"
        Me.cbxCentreSpecific.Size = New System.Drawing.Size(248, 22)
        Me.cbxCentreSpecific.TabIndex = 8
        UltraToolTipInfo9.ToolTipText = "Select the relevant Centre from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCentreSpecific, UltraToolTipInfo9)
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel10.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(89, 27)
        Me.UltraLabel10.TabIndex = 6
        Me.UltraLabel10.Text = "Centres"
        '
        'pnlCentreCriteria
        '
        Me.pnlCentreCriteria.BackColor = System.Drawing.Color.Transparent
        Me.pnlCentreCriteria.Controls.Add(Me.cbxChargeCategory)
        Me.pnlCentreCriteria.Controls.Add(Me.cbxSector)
        Me.pnlCentreCriteria.Controls.Add(Me.cbxArea)
        Me.pnlCentreCriteria.Controls.Add(Me.chkChargeCategory)
        Me.pnlCentreCriteria.Controls.Add(Me.chkSector)
        Me.pnlCentreCriteria.Controls.Add(Me.chkArea)
        Me.pnlCentreCriteria.Location = New System.Drawing.Point(99, 134)
        Me.pnlCentreCriteria.Name = "pnlCentreCriteria"
        Me.pnlCentreCriteria.Size = New System.Drawing.Size(347, 108)
        Me.pnlCentreCriteria.TabIndex = 2
        '
        'cbxChargeCategory
        '
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxChargeCategory.DisplayLayout.Appearance = Appearance29
        Me.cbxChargeCategory.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxChargeCategory.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance30.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance30.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance30.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxChargeCategory.DisplayLayout.GroupByBox.Appearance = Appearance30
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxChargeCategory.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance31
        Me.cbxChargeCategory.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance32.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance32.BackColor2 = System.Drawing.SystemColors.Control
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance32.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxChargeCategory.DisplayLayout.GroupByBox.PromptAppearance = Appearance32
        Me.cbxChargeCategory.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxChargeCategory.DisplayLayout.MaxRowScrollRegions = 1
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxChargeCategory.DisplayLayout.Override.ActiveCellAppearance = Appearance33
        Appearance34.BackColor = System.Drawing.SystemColors.Highlight
        Appearance34.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxChargeCategory.DisplayLayout.Override.ActiveRowAppearance = Appearance34
        Me.cbxChargeCategory.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxChargeCategory.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Me.cbxChargeCategory.DisplayLayout.Override.CardAreaAppearance = Appearance35
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Appearance36.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxChargeCategory.DisplayLayout.Override.CellAppearance = Appearance36
        Me.cbxChargeCategory.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxChargeCategory.DisplayLayout.Override.CellPadding = 0
        Appearance57.BackColor = System.Drawing.SystemColors.Control
        Appearance57.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance57.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance57.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance57.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxChargeCategory.DisplayLayout.Override.GroupByRowAppearance = Appearance57
        Appearance58.TextHAlignAsString = "Left"
        Me.cbxChargeCategory.DisplayLayout.Override.HeaderAppearance = Appearance58
        Me.cbxChargeCategory.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxChargeCategory.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Me.cbxChargeCategory.DisplayLayout.Override.RowAppearance = Appearance47
        Me.cbxChargeCategory.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance52.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxChargeCategory.DisplayLayout.Override.TemplateAddRowAppearance = Appearance52
        Me.cbxChargeCategory.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxChargeCategory.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxChargeCategory.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxChargeCategory.Location = New System.Drawing.Point(123, 54)
        Me.cbxChargeCategory.Name = "cbxChargeCategory"
        Me.cbxChargeCategory.Size = New System.Drawing.Size(218, 22)
        Me.cbxChargeCategory.TabIndex = 10
        UltraToolTipInfo10.ToolTipText = "Select the relevant Charge Category from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxChargeCategory, UltraToolTipInfo10)
        '
        'cbxSector
        '
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSector.DisplayLayout.Appearance = Appearance59
        Me.cbxSector.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSector.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance60.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance60.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance60.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance60.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSector.DisplayLayout.GroupByBox.Appearance = Appearance60
        Appearance61.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSector.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance61
        Me.cbxSector.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance62.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance62.BackColor2 = System.Drawing.SystemColors.Control
        Appearance62.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance62.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSector.DisplayLayout.GroupByBox.PromptAppearance = Appearance62
        Me.cbxSector.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSector.DisplayLayout.MaxRowScrollRegions = 1
        Appearance63.BackColor = System.Drawing.SystemColors.Window
        Appearance63.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSector.DisplayLayout.Override.ActiveCellAppearance = Appearance63
        Appearance64.BackColor = System.Drawing.SystemColors.Highlight
        Appearance64.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSector.DisplayLayout.Override.ActiveRowAppearance = Appearance64
        Me.cbxSector.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSector.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSector.DisplayLayout.Override.CardAreaAppearance = Appearance65
        Appearance66.BorderColor = System.Drawing.Color.Silver
        Appearance66.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSector.DisplayLayout.Override.CellAppearance = Appearance66
        Me.cbxSector.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxSector.DisplayLayout.Override.CellPadding = 0
        Appearance48.BackColor = System.Drawing.SystemColors.Control
        Appearance48.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance48.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance48.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSector.DisplayLayout.Override.GroupByRowAppearance = Appearance48
        Appearance49.TextHAlignAsString = "Left"
        Me.cbxSector.DisplayLayout.Override.HeaderAppearance = Appearance49
        Me.cbxSector.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxSector.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BorderColor = System.Drawing.Color.Silver
        Me.cbxSector.DisplayLayout.Override.RowAppearance = Appearance50
        Me.cbxSector.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance51.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSector.DisplayLayout.Override.TemplateAddRowAppearance = Appearance51
        Me.cbxSector.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSector.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSector.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSector.Location = New System.Drawing.Point(123, 29)
        Me.cbxSector.Name = "cbxSector"
        Me.cbxSector.Size = New System.Drawing.Size(218, 22)
        Me.cbxSector.TabIndex = 11
        UltraToolTipInfo11.ToolTipText = "Select the relevant Department from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSector, UltraToolTipInfo11)
        '
        'cbxArea
        '
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxArea.DisplayLayout.Appearance = Appearance37
        Me.cbxArea.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxArea.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxArea.DisplayLayout.GroupByBox.Appearance = Appearance38
        Appearance39.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxArea.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance39
        Me.cbxArea.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance40.BackColor2 = System.Drawing.SystemColors.Control
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxArea.DisplayLayout.GroupByBox.PromptAppearance = Appearance40
        Me.cbxArea.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxArea.DisplayLayout.MaxRowScrollRegions = 1
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxArea.DisplayLayout.Override.ActiveCellAppearance = Appearance53
        Appearance54.BackColor = System.Drawing.SystemColors.Highlight
        Appearance54.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxArea.DisplayLayout.Override.ActiveRowAppearance = Appearance54
        Me.cbxArea.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxArea.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Me.cbxArea.DisplayLayout.Override.CardAreaAppearance = Appearance55
        Appearance56.BorderColor = System.Drawing.Color.Silver
        Appearance56.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxArea.DisplayLayout.Override.CellAppearance = Appearance56
        Me.cbxArea.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxArea.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxArea.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance16.TextHAlignAsString = "Left"
        Me.cbxArea.DisplayLayout.Override.HeaderAppearance = Appearance16
        Me.cbxArea.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxArea.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.Color.Silver
        Me.cbxArea.DisplayLayout.Override.RowAppearance = Appearance19
        Me.cbxArea.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance23.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxArea.DisplayLayout.Override.TemplateAddRowAppearance = Appearance23
        Me.cbxArea.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxArea.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxArea.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxArea.Location = New System.Drawing.Point(123, 3)
        Me.cbxArea.Name = "cbxArea"
        Me.cbxArea.Size = New System.Drawing.Size(218, 22)
        Me.cbxArea.TabIndex = 12
        UltraToolTipInfo12.ToolTipText = "Select relevant Centre from menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxArea, UltraToolTipInfo12)
        '
        'chkChargeCategory
        '
        Appearance41.TextHAlignAsString = "Right"
        Me.chkChargeCategory.Appearance = Appearance41
        Me.chkChargeCategory.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkChargeCategory.Location = New System.Drawing.Point(3, 56)
        Me.chkChargeCategory.Name = "chkChargeCategory"
        Me.chkChargeCategory.Size = New System.Drawing.Size(112, 20)
        Me.chkChargeCategory.TabIndex = 4
        Me.chkChargeCategory.Text = "Charge Category"
        UltraToolTipInfo14.ToolTipText = "Tick for specific Charge Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkChargeCategory, UltraToolTipInfo14)
        '
        'chkSector
        '
        Appearance42.TextHAlignAsString = "Right"
        Me.chkSector.Appearance = Appearance42
        Me.chkSector.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSector.Location = New System.Drawing.Point(3, 30)
        Me.chkSector.Name = "chkSector"
        Me.chkSector.Size = New System.Drawing.Size(112, 20)
        Me.chkSector.TabIndex = 3
        Me.chkSector.Text = "Department"
        UltraToolTipInfo16.ToolTipText = "Tick for specific Department"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSector, UltraToolTipInfo16)
        '
        'chkArea
        '
        Appearance43.TextHAlignAsString = "Right"
        Me.chkArea.Appearance = Appearance43
        Me.chkArea.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkArea.Location = New System.Drawing.Point(3, 4)
        Me.chkArea.Name = "chkArea"
        Me.chkArea.Size = New System.Drawing.Size(112, 20)
        Me.chkArea.TabIndex = 0
        Me.chkArea.Text = "Area"
        UltraToolTipInfo18.ToolTipText = "Tick for a specific Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkArea, UltraToolTipInfo18)
        '
        'rdoCentreSpecific
        '
        Me.rdoCentreSpecific.AutoSize = True
        Me.rdoCentreSpecific.BackColor = System.Drawing.Color.Transparent
        Me.rdoCentreSpecific.Location = New System.Drawing.Point(108, 264)
        Me.rdoCentreSpecific.Name = "rdoCentreSpecific"
        Me.rdoCentreSpecific.Size = New System.Drawing.Size(97, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentreSpecific, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentreSpecific.TabIndex = 1
        Me.rdoCentreSpecific.Text = "Specific Centre"
        UltraToolTipInfo13.ToolTipText = "Tick for a specific Centre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCentreSpecific, UltraToolTipInfo13)
        Me.rdoCentreSpecific.UseVisualStyleBackColor = False
        '
        'rdoCentresAll
        '
        Me.rdoCentresAll.AutoSize = True
        Me.rdoCentresAll.BackColor = System.Drawing.Color.Transparent
        Me.rdoCentresAll.Checked = True
        Me.rdoCentresAll.Location = New System.Drawing.Point(108, 100)
        Me.rdoCentresAll.Name = "rdoCentresAll"
        Me.rdoCentresAll.Size = New System.Drawing.Size(222, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentresAll, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentresAll.TabIndex = 0
        Me.rdoCentresAll.TabStop = True
        Me.rdoCentresAll.Text = "All Centres in Database that match criteria"
        UltraToolTipInfo15.ToolTipText = "Tick to use all Centres in the Database"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCentresAll, UltraToolTipInfo15)
        Me.rdoCentresAll.UseVisualStyleBackColor = False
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
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(775, 418)
        '
        'PDRLessons
        '
        Me.PDRLessons.BackColor = System.Drawing.Color.Transparent
        Me.PDRLessons.CalendarDateRangeDescription = "Select centres taking lessons during a specified Period"
        Me.PDRLessons.DateRangeDescription = "Select centres taking lessons during a specified Date Range"
        Me.PDRLessons.Location = New System.Drawing.Point(231, 25)
        Me.PDRLessons.Name = "PDRLessons"
        Me.PDRLessons.ProvisionPeriodType = "T"
        Me.PDRLessons.Size = New System.Drawing.Size(397, 175)
        Me.PDRLessons.SpecificDateDescription = "Select centres taking lessons on a Specific Date"
        Me.PDRLessons.TabIndex = 22
        Me.PDRLessons.Title = "Lesson Date Range"
        UltraToolTipInfo17.ToolTipText = "Select the relevant date range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.PDRLessons, UltraToolTipInfo17)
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
        Me.pnlLessons.Location = New System.Drawing.Point(87, 221)
        Me.pnlLessons.Name = "pnlLessons"
        Me.pnlLessons.Size = New System.Drawing.Size(541, 192)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlLessons, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlLessons.TabIndex = 17
        '
        'UltraLabel8
        '
        Me.UltraLabel8.Location = New System.Drawing.Point(23, 150)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(438, 32)
        Me.UltraLabel8.TabIndex = 19
        Me.UltraLabel8.Text = "Select this option to select each activity plan with a provision which falls with" &
    "in the chosen date range"
        '
        'UltraLabel7
        '
        Me.UltraLabel7.Location = New System.Drawing.Point(23, 85)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(438, 36)
        Me.UltraLabel7.TabIndex = 18
        Me.UltraLabel7.Text = "Select this option to select each entry from the diary for each centre which fall" &
    "s within the chosen date range"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Location = New System.Drawing.Point(23, 26)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(438, 19)
        Me.UltraLabel4.TabIndex = 17
        Me.UltraLabel4.Text = "This option will return one record for each centre that matches the specified crit" &
    "eria"
        '
        'rdoIncludeActivityPlan
        '
        Me.rdoIncludeActivityPlan.AutoSize = True
        Me.rdoIncludeActivityPlan.Location = New System.Drawing.Point(4, 127)
        Me.rdoIncludeActivityPlan.Name = "rdoIncludeActivityPlan"
        Me.rdoIncludeActivityPlan.Size = New System.Drawing.Size(126, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoIncludeActivityPlan, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoIncludeActivityPlan.TabIndex = 16
        Me.rdoIncludeActivityPlan.Text = "Include Activity Plans"
        UltraToolTipInfo23.ToolTipText = "Tick to include Activity Plans"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoIncludeActivityPlan, UltraToolTipInfo23)
        Me.rdoIncludeActivityPlan.UseVisualStyleBackColor = True
        '
        'rdoIncludeLessons
        '
        Me.rdoIncludeLessons.AutoSize = True
        Me.rdoIncludeLessons.Location = New System.Drawing.Point(4, 62)
        Me.rdoIncludeLessons.Name = "rdoIncludeLessons"
        Me.rdoIncludeLessons.Size = New System.Drawing.Size(180, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoIncludeLessons, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoIncludeLessons.TabIndex = 15
        Me.rdoIncludeLessons.Text = "Include Lesson Dates and Times"
        UltraToolTipInfo22.ToolTipText = "Tick to include Lesson dates and times"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoIncludeLessons, UltraToolTipInfo22)
        Me.rdoIncludeLessons.UseVisualStyleBackColor = True
        '
        'rdoDontIncludeLessons
        '
        Me.rdoDontIncludeLessons.AutoSize = True
        Me.rdoDontIncludeLessons.Checked = True
        Me.rdoDontIncludeLessons.Location = New System.Drawing.Point(4, 3)
        Me.rdoDontIncludeLessons.Name = "rdoDontIncludeLessons"
        Me.rdoDontIncludeLessons.Size = New System.Drawing.Size(164, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDontIncludeLessons, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDontIncludeLessons.TabIndex = 14
        Me.rdoDontIncludeLessons.TabStop = True
        Me.rdoDontIncludeLessons.Text = "Do Not Include Lesson Detail"
        UltraToolTipInfo19.ToolTipText = "Tick to not show lesson detail"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoDontIncludeLessons, UltraToolTipInfo19)
        Me.rdoDontIncludeLessons.UseVisualStyleBackColor = True
        '
        'rdoLessons
        '
        Me.rdoLessons.AutoSize = True
        Me.rdoLessons.BackColor = System.Drawing.Color.Transparent
        Me.rdoLessons.Location = New System.Drawing.Point(66, 188)
        Me.rdoLessons.Name = "rdoLessons"
        Me.rdoLessons.Size = New System.Drawing.Size(104, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoLessons, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoLessons.TabIndex = 16
        Me.rdoLessons.Text = "Take Lessons In"
        UltraToolTipInfo20.ToolTipText = "Tick this for particular lessons"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoLessons, UltraToolTipInfo20)
        Me.rdoLessons.UseVisualStyleBackColor = False
        '
        'rdoLessonsNone
        '
        Me.rdoLessonsNone.AutoSize = True
        Me.rdoLessonsNone.BackColor = System.Drawing.Color.Transparent
        Me.rdoLessonsNone.Location = New System.Drawing.Point(66, 154)
        Me.rdoLessonsNone.Name = "rdoLessonsNone"
        Me.rdoLessonsNone.Size = New System.Drawing.Size(132, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoLessonsNone, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoLessonsNone.TabIndex = 15
        Me.rdoLessonsNone.Text = "Don't Take Lessons In"
        UltraToolTipInfo21.ToolTipText = "Tick if the returned data does not include lesson attendance in a particular less" &
    "on"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoLessonsNone, UltraToolTipInfo21)
        Me.rdoLessonsNone.UseVisualStyleBackColor = False
        '
        'rdoLessonNotRelevant
        '
        Me.rdoLessonNotRelevant.AutoSize = True
        Me.rdoLessonNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoLessonNotRelevant.Checked = True
        Me.rdoLessonNotRelevant.Location = New System.Drawing.Point(66, 122)
        Me.rdoLessonNotRelevant.Name = "rdoLessonNotRelevant"
        Me.rdoLessonNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoLessonNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoLessonNotRelevant.TabIndex = 14
        Me.rdoLessonNotRelevant.TabStop = True
        Me.rdoLessonNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo24.ToolTipText = "Tick if partaking in lessons is not relevant"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoLessonNotRelevant, UltraToolTipInfo24)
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
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(775, 418)
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(34, 38)
        Me.PictureBox5.TabIndex = 59
        Me.PictureBox5.TabStop = False
        '
        'UltraLabel15
        '
        Me.UltraLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel15.Location = New System.Drawing.Point(60, 25)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(89, 27)
        Me.UltraLabel15.TabIndex = 58
        Me.UltraLabel15.Text = "Activites"
        '
        'rdoActivitiesSpecific
        '
        Me.rdoActivitiesSpecific.AutoSize = True
        Me.rdoActivitiesSpecific.BackColor = System.Drawing.Color.Transparent
        Me.rdoActivitiesSpecific.Location = New System.Drawing.Point(90, 123)
        Me.rdoActivitiesSpecific.Name = "rdoActivitiesSpecific"
        Me.rdoActivitiesSpecific.Size = New System.Drawing.Size(63, 17)
        Me.rdoActivitiesSpecific.TabIndex = 57
        Me.rdoActivitiesSpecific.Text = "Specific"
        Me.rdoActivitiesSpecific.UseVisualStyleBackColor = False
        '
        'rdoActivitiesAny
        '
        Me.rdoActivitiesAny.AutoSize = True
        Me.rdoActivitiesAny.BackColor = System.Drawing.Color.Transparent
        Me.rdoActivitiesAny.Checked = True
        Me.rdoActivitiesAny.Location = New System.Drawing.Point(90, 83)
        Me.rdoActivitiesAny.Name = "rdoActivitiesAny"
        Me.rdoActivitiesAny.Size = New System.Drawing.Size(43, 17)
        Me.rdoActivitiesAny.TabIndex = 56
        Me.rdoActivitiesAny.TabStop = True
        Me.rdoActivitiesAny.Text = "Any"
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
        Me.pnlActivities.Location = New System.Drawing.Point(99, 155)
        Me.pnlActivities.Name = "pnlActivities"
        Me.pnlActivities.Size = New System.Drawing.Size(643, 235)
        Me.pnlActivities.TabIndex = 55
        '
        'lvSelectedActivities
        '
        Me.lvSelectedActivities.Location = New System.Drawing.Point(300, 15)
        Me.lvSelectedActivities.MainColumn.Width = 238
        Me.lvSelectedActivities.Name = "lvSelectedActivities"
        Me.lvSelectedActivities.Size = New System.Drawing.Size(238, 217)
        Me.lvSelectedActivities.TabIndex = 61
        Me.lvSelectedActivities.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.List
        '
        'lvAvailableActivities
        '
        Me.lvAvailableActivities.Location = New System.Drawing.Point(10, 15)
        Me.lvAvailableActivities.MainColumn.Width = 238
        Me.lvAvailableActivities.Name = "lvAvailableActivities"
        Me.lvAvailableActivities.Size = New System.Drawing.Size(238, 217)
        Me.lvAvailableActivities.TabIndex = 60
        Me.lvAvailableActivities.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.List
        '
        'btnActivityRemoveAll
        '
        Me.btnActivityRemoveAll.Location = New System.Drawing.Point(254, 165)
        Me.btnActivityRemoveAll.Name = "btnActivityRemoveAll"
        Me.btnActivityRemoveAll.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityRemoveAll.TabIndex = 59
        Me.btnActivityRemoveAll.Text = "<<"
        '
        'btnActivityRemove
        '
        Me.btnActivityRemove.Location = New System.Drawing.Point(254, 125)
        Me.btnActivityRemove.Name = "btnActivityRemove"
        Me.btnActivityRemove.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityRemove.TabIndex = 58
        Me.btnActivityRemove.Text = "<"
        '
        'btnActivityAddAll
        '
        Me.btnActivityAddAll.Location = New System.Drawing.Point(254, 87)
        Me.btnActivityAddAll.Name = "btnActivityAddAll"
        Me.btnActivityAddAll.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityAddAll.TabIndex = 57
        Me.btnActivityAddAll.Text = ">>"
        '
        'btnActivityAdd
        '
        Me.btnActivityAdd.Location = New System.Drawing.Point(254, 48)
        Me.btnActivityAdd.Name = "btnActivityAdd"
        Me.btnActivityAdd.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityAdd.TabIndex = 56
        Me.btnActivityAdd.Text = ">"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl4.Controls.Add(Me.PictureBox4)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(775, 418)
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel11.Location = New System.Drawing.Point(81, 69)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(380, 53)
        Me.UltraLabel11.TabIndex = 13
        Me.UltraLabel11.Text = "Click on the Extract Data button on the Tool Ribbon above to extract data."
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(368, 57)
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
        Me.PictureBox4.TabIndex = 6
        Me.PictureBox4.TabStop = False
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
        Appearance45.TextHAlignAsString = "Right"
        Appearance45.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance45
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
        Me.UltraLabel13.Text = "Each Section of the Document will be published to the associated recipient.  These" &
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
        Me.frmReportWizard_Fill_Panel.Size = New System.Drawing.Size(777, 464)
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
        Me.tcWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcWizard.Location = New System.Drawing.Point(0, 0)
        Me.tcWizard.Name = "tcWizard"
        Me.tcWizard.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcWizard.Size = New System.Drawing.Size(777, 441)
        Me.tcWizard.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        Me.tcWizard.TabIndex = 0
        StartTab.Key = "Start"
        StartTab.TabPage = Me.UltraTabPageControl1
        StartTab.Text = "Start"
        CentresTab.Key = "Centres"
        CentresTab.TabPage = Me.UltraTabPageControl2
        CentresTab.Text = "Centres"
        LessonsTab.Key = "Lessons"
        LessonsTab.TabPage = Me.UltraTabPageControl6
        LessonsTab.Text = "Lessons"
        ActivitiesTab.Key = "Activities"
        ActivitiesTab.TabPage = Me.UltraTabPageControl8
        ActivitiesTab.Text = "Activities"
        FinishTab.Key = "Finish"
        FinishTab.TabPage = Me.UltraTabPageControl4
        FinishTab.Text = "Finish"
        Me.tcWizard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {StartTab, CentresTab, LessonsTab, ActivitiesTab, FinishTab})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(775, 418)
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 441)
        Me.StatusBar.Name = "StatusBar"
        UltraStatusPanel1.Key = "Message"
        UltraStatusPanel1.Width = 300
        UltraStatusPanel2.Key = "Progress"
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2})
        Me.StatusBar.Size = New System.Drawing.Size(777, 23)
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
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 464)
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
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool3})
        RibbonGroup3.Caption = "Navigate"
        ButtonTool13.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool14.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool13, ButtonTool14})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup3})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance67.Image = resources.GetObject("Appearance67.Image")
        ButtonTool1Instance1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance67
        Appearance68.Image = resources.GetObject("Appearance68.Image")
        ButtonTool1Instance1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance68
        ButtonTool1Instance1.SharedPropsInternal.Caption = "Extract Data"
        Appearance69.Image = resources.GetObject("Appearance69.Image")
        ButtonTool2Instance1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance69
        Appearance70.Image = resources.GetObject("Appearance70.Image")
        ButtonTool2Instance1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance70
        ButtonTool2Instance1.SharedPropsInternal.Caption = "Quit"
        Appearance71.Image = resources.GetObject("Appearance71.Image")
        ButtonTool3Instance1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance71
        Appearance72.Image = resources.GetObject("Appearance72.Image")
        ButtonTool3Instance1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance72
        ButtonTool3Instance1.SharedPropsInternal.Caption = "Previous"
        Appearance73.Image = resources.GetObject("Appearance73.Image")
        ButtonTool4Instance1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance73
        Appearance74.Image = resources.GetObject("Appearance74.Image")
        ButtonTool4Instance1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance74
        ButtonTool4Instance1.SharedPropsInternal.Caption = "Next"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1Instance1, ButtonTool2Instance1, ButtonTool3Instance1, ButtonTool4Instance1})
        '
        '_frmReportWizard_Toolbars_Dock_Area_Right
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmReportWizard_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(777, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Name = "_frmReportWizard_Toolbars_Dock_Area_Right"
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 464)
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
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(777, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmReportWizard_Toolbars_Dock_Area_Bottom
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 626)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Name = "_frmReportWizard_Toolbars_Dock_Area_Bottom"
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(777, 0)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'chkIncludeUserFields
        '
        Appearance75.TextHAlignAsString = "Left"
        Me.chkIncludeUserFields.Appearance = Appearance75
        Me.chkIncludeUserFields.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeUserFields.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeUserFields.Location = New System.Drawing.Point(548, 108)
        Me.chkIncludeUserFields.Name = "chkIncludeUserFields"
        Me.chkIncludeUserFields.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludeUserFields.TabIndex = 71
        Me.chkIncludeUserFields.Text = "Include User Fields"
        '
        'frmExtractCentres
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(777, 626)
        Me.Controls.Add(Me.frmReportWizard_Fill_Panel)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmExtractCentres"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Extract Centres"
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
        CType(Me.chkIncludeNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCentreSpecific, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCentreCriteria.ResumeLayout(False)
        Me.pnlCentreCriteria.PerformLayout()
        CType(Me.cbxChargeCategory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSector, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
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
