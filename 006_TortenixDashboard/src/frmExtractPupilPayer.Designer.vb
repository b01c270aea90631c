Partial Class frmExtractPupilPayer
    Inherits Tortenix.CoreV4.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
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
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to mail merge a selection of Debtors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send the debtor information to Excel", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo48 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce a report on a selection of Debtors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractPupilPayer))
        Dim UltraToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send an SMS to a selection of Debtors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to email a selection of Debtors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to write to a selection of Debtors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce labels for a selection of Debtors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send the data extract to Insight", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick the relevant payment type for the Debtor", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick the relevant Debtor type", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter a date where transactions have occured since", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem456 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem457 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem458 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick the relevant date selection for the Debtors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1254 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1255 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1256 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1257 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1258 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1259 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1260 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1261 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1262 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1263 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1264 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1265 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1266 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1267 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1268 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1269 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1270 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1271 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1272 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1273 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1274 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1275 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1150 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1196 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1199 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab18 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab19 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab20 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab21 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraStatusPanel72 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel73 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim RibbonTab14 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup14 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim ButtonTool181 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonGroup15 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Navigate")
        Dim ButtonTool190 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim ButtonTool191 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim ButtonTool198 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim Appearance1092 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1093 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool57 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance1113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance1125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool60 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim Appearance1192 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1184 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1200 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgSQL = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.rdoMailMerge = New System.Windows.Forms.RadioButton()
        Me.rdoExcel = New System.Windows.Forms.RadioButton()
        Me.rdoReport = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.rdoSendSMS = New System.Windows.Forms.RadioButton()
        Me.rdoEmail = New System.Windows.Forms.RadioButton()
        Me.rdoWrite = New System.Windows.Forms.RadioButton()
        Me.rdoProduceLabels = New System.Windows.Forms.RadioButton()
        Me.rdoExtractSQL = New System.Windows.Forms.RadioButton()
        Me.lblStart = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkIncludeNotes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.gbxPupilPayers = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optDirectDebit = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optDebtorType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dtpTransaction = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.optDebtorTrans = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.pnlGroup = New System.Windows.Forms.Panel()
        Me.lvSelectedGroups = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lvAvailableGroups = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.btnActivityRemoveAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityAddAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnActivityAdd = New Infragistics.Win.Misc.UltraButton()
        Me.rdoGroupNotAttend = New System.Windows.Forms.RadioButton()
        Me.rdoGroupAny = New System.Windows.Forms.RadioButton()
        Me.rdoGroupSpecific = New System.Windows.Forms.RadioButton()
        Me.rdoGroupNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.cbxCentre = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoCentreNotAttend = New System.Windows.Forms.RadioButton()
        Me.rdoCentreAny = New System.Windows.Forms.RadioButton()
        Me.rdoCentreSpecific = New System.Windows.Forms.RadioButton()
        Me.rdoCentreNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.cbxInstrument = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoInstrumentNoHire = New System.Windows.Forms.RadioButton()
        Me.rdoInstrumentAny = New System.Windows.Forms.RadioButton()
        Me.rdoInstrumentSpecific = New System.Windows.Forms.RadioButton()
        Me.rdoInstrumentNotRelevant = New System.Windows.Forms.RadioButton()
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel()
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
        Me._frmBase_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmBase_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.chkIncludeUserFields = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.chkIncludeNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxPupilPayers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPupilPayers.SuspendLayout()
        CType(Me.optDirectDebit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDebtorType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl6.SuspendLayout()
        CType(Me.dtpTransaction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDebtorTrans, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl9.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl11.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGroup.SuspendLayout()
        CType(Me.lvSelectedGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvAvailableGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl10.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl12.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxInstrument, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmReportWizard_Fill_Panel.SuspendLayout()
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcWizard.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeUserFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.dgSQL)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoMailMerge)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExcel)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoReport)
        Me.UltraTabPageControl1.Controls.Add(Me.PictureBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoSendSMS)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoEmail)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoWrite)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoProduceLabels)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExtractSQL)
        Me.UltraTabPageControl1.Controls.Add(Me.lblStart)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(780, 372)
        '
        'dgSQL
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgSQL.DisplayLayout.Appearance = Appearance2
        Me.dgSQL.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgSQL.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSQL.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.dgSQL.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSQL.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.dgSQL.DisplayLayout.MaxColScrollRegions = 1
        Me.dgSQL.DisplayLayout.MaxRowScrollRegions = 1
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSQL.DisplayLayout.Override.ActiveCellAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgSQL.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.dgSQL.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgSQL.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.Override.CardAreaAppearance = Appearance8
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
        Me.dgSQL.Location = New System.Drawing.Point(401, 175)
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
        Me.rdoMailMerge.Location = New System.Drawing.Point(90, 152)
        Me.rdoMailMerge.Name = "rdoMailMerge"
        Me.rdoMailMerge.Size = New System.Drawing.Size(117, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoMailMerge, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoMailMerge.TabIndex = 27
        Me.rdoMailMerge.Text = "Mail Merge Debtors"
        UltraToolTipInfo46.ToolTipText = "Tick to mail merge a selection of Debtors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoMailMerge, UltraToolTipInfo46)
        Me.rdoMailMerge.UseVisualStyleBackColor = False
        '
        'rdoExcel
        '
        Me.rdoExcel.AutoSize = True
        Me.rdoExcel.BackColor = System.Drawing.Color.Transparent
        Me.rdoExcel.Location = New System.Drawing.Point(90, 327)
        Me.rdoExcel.Name = "rdoExcel"
        Me.rdoExcel.Size = New System.Drawing.Size(170, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoExcel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExcel.TabIndex = 26
        Me.rdoExcel.Text = "Extract data and send to Excel"
        UltraToolTipInfo47.ToolTipText = "Tick to send the debtor information to Excel"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExcel, UltraToolTipInfo47)
        Me.rdoExcel.UseVisualStyleBackColor = False
        '
        'rdoReport
        '
        Me.rdoReport.AutoSize = True
        Me.rdoReport.BackColor = System.Drawing.Color.Transparent
        Me.rdoReport.Location = New System.Drawing.Point(90, 292)
        Me.rdoReport.Name = "rdoReport"
        Me.rdoReport.Size = New System.Drawing.Size(210, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoReport, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoReport.TabIndex = 13
        Me.rdoReport.Text = "Produce a report based on Debtor data"
        UltraToolTipInfo48.ToolTipText = "Tick to produce a report on a selection of Debtors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoReport, UltraToolTipInfo48)
        Me.rdoReport.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'rdoSendSMS
        '
        Me.rdoSendSMS.AutoSize = True
        Me.rdoSendSMS.BackColor = System.Drawing.Color.Transparent
        Me.rdoSendSMS.Location = New System.Drawing.Point(90, 222)
        Me.rdoSendSMS.Name = "rdoSendSMS"
        Me.rdoSendSMS.Size = New System.Drawing.Size(128, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSendSMS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSendSMS.TabIndex = 11
        Me.rdoSendSMS.Text = "Send SMS to Debtors"
        UltraToolTipInfo49.ToolTipText = "Tick to send an SMS to a selection of Debtors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSendSMS, UltraToolTipInfo49)
        Me.rdoSendSMS.UseVisualStyleBackColor = False
        '
        'rdoEmail
        '
        Me.rdoEmail.AutoSize = True
        Me.rdoEmail.BackColor = System.Drawing.Color.Transparent
        Me.rdoEmail.Location = New System.Drawing.Point(90, 187)
        Me.rdoEmail.Name = "rdoEmail"
        Me.rdoEmail.Size = New System.Drawing.Size(90, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoEmail, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEmail.TabIndex = 10
        Me.rdoEmail.Text = "Email Debtors"
        UltraToolTipInfo50.ToolTipText = "Tick to email a selection of Debtors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoEmail, UltraToolTipInfo50)
        Me.rdoEmail.UseVisualStyleBackColor = False
        '
        'rdoWrite
        '
        Me.rdoWrite.AutoSize = True
        Me.rdoWrite.BackColor = System.Drawing.Color.Transparent
        Me.rdoWrite.Location = New System.Drawing.Point(90, 117)
        Me.rdoWrite.Name = "rdoWrite"
        Me.rdoWrite.Size = New System.Drawing.Size(102, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoWrite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoWrite.TabIndex = 9
        Me.rdoWrite.Text = "Write to Debtors"
        UltraToolTipInfo51.ToolTipText = "Tick to write to a selection of Debtors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoWrite, UltraToolTipInfo51)
        Me.rdoWrite.UseVisualStyleBackColor = False
        '
        'rdoProduceLabels
        '
        Me.rdoProduceLabels.AutoSize = True
        Me.rdoProduceLabels.BackColor = System.Drawing.Color.Transparent
        Me.rdoProduceLabels.Location = New System.Drawing.Point(90, 257)
        Me.rdoProduceLabels.Name = "rdoProduceLabels"
        Me.rdoProduceLabels.Size = New System.Drawing.Size(154, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoProduceLabels, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoProduceLabels.TabIndex = 8
        Me.rdoProduceLabels.Text = "Produce Labels for Debtors"
        UltraToolTipInfo52.ToolTipText = "Tick to produce labels for a selection of Debtors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoProduceLabels, UltraToolTipInfo52)
        Me.rdoProduceLabels.UseVisualStyleBackColor = False
        '
        'rdoExtractSQL
        '
        Me.rdoExtractSQL.AutoSize = True
        Me.rdoExtractSQL.BackColor = System.Drawing.Color.Transparent
        Me.rdoExtractSQL.Checked = True
        Me.rdoExtractSQL.Location = New System.Drawing.Point(90, 82)
        Me.rdoExtractSQL.Name = "rdoExtractSQL"
        Me.rdoExtractSQL.Size = New System.Drawing.Size(196, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoExtractSQL, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExtractSQL.TabIndex = 6
        Me.rdoExtractSQL.TabStop = True
        Me.rdoExtractSQL.Text = "Send Extract Query to Tortenix Insight"
        UltraToolTipInfo53.ToolTipText = "Tick to send the data extract to Insight"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExtractSQL, UltraToolTipInfo53)
        Me.rdoExtractSQL.UseVisualStyleBackColor = False
        '
        'lblStart
        '
        Me.lblStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStart.Location = New System.Drawing.Point(64, 25)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(680, 47)
        Me.lblStart.TabIndex = 5
        Me.lblStart.Text = "This wizard will guide you through the options available when extracting pupil pa" & _
    "yer information from the database"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.chkIncludeUserFields)
        Me.UltraTabPageControl2.Controls.Add(Me.chkIncludeNotes)
        Me.UltraTabPageControl2.Controls.Add(Me.gbxPupilPayers)
        Me.UltraTabPageControl2.Controls.Add(Me.optDebtorType)
        Me.UltraTabPageControl2.Controls.Add(Me.PictureBox2)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel22)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(1, 22)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(780, 372)
        '
        'chkIncludeNotes
        '
        Appearance14.TextHAlignAsString = "Left"
        Me.chkIncludeNotes.Appearance = Appearance14
        Me.chkIncludeNotes.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeNotes.Location = New System.Drawing.Point(426, 101)
        Me.chkIncludeNotes.Name = "chkIncludeNotes"
        Me.chkIncludeNotes.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludeNotes.TabIndex = 69
        Me.chkIncludeNotes.Text = "Include Notes"
        '
        'gbxPupilPayers
        '
        Me.gbxPupilPayers.Controls.Add(Me.optDirectDebit)
        Me.gbxPupilPayers.Location = New System.Drawing.Point(218, 150)
        Me.gbxPupilPayers.Name = "gbxPupilPayers"
        Me.gbxPupilPayers.Size = New System.Drawing.Size(206, 135)
        Me.gbxPupilPayers.TabIndex = 41
        Me.gbxPupilPayers.Text = "Pupil Payers Who:"
        Me.gbxPupilPayers.Visible = False
        '
        'optDirectDebit
        '
        Me.optDirectDebit.BackColor = System.Drawing.Color.Transparent
        Me.optDirectDebit.BackColorInternal = System.Drawing.Color.Transparent
        Me.optDirectDebit.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optDirectDebit.CheckedIndex = 0
        ValueListItem8.DataValue = Global.Microsoft.VisualBasic.ChrW(65)
        ValueListItem8.DisplayText = "Not Relevant"
        ValueListItem1.DataValue = Global.Microsoft.VisualBasic.ChrW(89)
        ValueListItem1.DisplayText = "Pay by Direct Debit"
        ValueListItem2.DataValue = Global.Microsoft.VisualBasic.ChrW(78)
        ValueListItem2.DisplayText = "Do not pay by Direct Debit"
        Me.optDirectDebit.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem8, ValueListItem1, ValueListItem2})
        Me.optDirectDebit.ItemSpacingHorizontal = 8
        Me.optDirectDebit.ItemSpacingVertical = 8
        Me.optDirectDebit.Location = New System.Drawing.Point(19, 23)
        Me.optDirectDebit.Name = "optDirectDebit"
        Me.optDirectDebit.Size = New System.Drawing.Size(163, 102)
        Me.optDirectDebit.TabIndex = 39
        Me.optDirectDebit.Text = "Not Relevant"
        UltraToolTipInfo15.ToolTipText = "Tick the relevant payment type for the Debtor"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optDirectDebit, UltraToolTipInfo15)
        '
        'optDebtorType
        '
        Me.optDebtorType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optDebtorType.CheckedIndex = 0
        ValueListItem10.DataValue = Global.Microsoft.VisualBasic.ChrW(65)
        ValueListItem10.DisplayText = "All Debtors"
        ValueListItem3.DataValue = Global.Microsoft.VisualBasic.ChrW(83)
        ValueListItem3.DisplayText = "Schools"
        ValueListItem11.DataValue = Global.Microsoft.VisualBasic.ChrW(80)
        ValueListItem11.DisplayText = "Individuals"
        ValueListItem12.DataValue = Global.Microsoft.VisualBasic.ChrW(79)
        ValueListItem12.DisplayText = "Organisations"
        Me.optDebtorType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem10, ValueListItem3, ValueListItem11, ValueListItem12})
        Me.optDebtorType.ItemSpacingHorizontal = 8
        Me.optDebtorType.ItemSpacingVertical = 8
        Me.optDebtorType.Location = New System.Drawing.Point(115, 101)
        Me.optDebtorType.Name = "optDebtorType"
        Me.optDebtorType.Size = New System.Drawing.Size(97, 102)
        Me.optDebtorType.TabIndex = 35
        Me.optDebtorType.Text = "All Debtors"
        UltraToolTipInfo24.ToolTipText = "Tick the relevant Debtor type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optDebtorType, UltraToolTipInfo24)
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox2.TabIndex = 34
        Me.PictureBox2.TabStop = False
        '
        'UltraLabel22
        '
        Me.UltraLabel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel22.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel22.Name = "UltraLabel22"
        Me.UltraLabel22.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel22.TabIndex = 18
        Me.UltraLabel22.Text = "Select"
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.dtpTransaction)
        Me.UltraTabPageControl6.Controls.Add(Me.optDebtorTrans)
        Me.UltraTabPageControl6.Controls.Add(Me.PictureBox3)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel9)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(780, 372)
        '
        'dtpTransaction
        '
        Me.dtpTransaction.Location = New System.Drawing.Point(250, 147)
        Me.dtpTransaction.Name = "dtpTransaction"
        Me.dtpTransaction.Size = New System.Drawing.Size(100, 21)
        Me.dtpTransaction.TabIndex = 76
        UltraToolTipInfo54.ToolTipText = "Enter a date where transactions have occured since"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpTransaction, UltraToolTipInfo54)
        Me.dtpTransaction.Visible = False
        '
        'optDebtorTrans
        '
        Me.optDebtorTrans.BackColor = System.Drawing.Color.Transparent
        Me.optDebtorTrans.BackColorInternal = System.Drawing.Color.Transparent
        Me.optDebtorTrans.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optDebtorTrans.CheckedIndex = 0
        ValueListItem456.DataValue = Global.Microsoft.VisualBasic.ChrW(65)
        ValueListItem456.DisplayText = "All Debtors"
        ValueListItem457.DataValue = Global.Microsoft.VisualBasic.ChrW(66)
        ValueListItem457.DisplayText = "Debtors with Balance"
        ValueListItem458.DataValue = Global.Microsoft.VisualBasic.ChrW(84)
        ValueListItem458.DisplayText = "Debtors with Transaction since"
        Me.optDebtorTrans.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem456, ValueListItem457, ValueListItem458})
        Me.optDebtorTrans.ItemSpacingHorizontal = 8
        Me.optDebtorTrans.ItemSpacingVertical = 8
        Me.optDebtorTrans.Location = New System.Drawing.Point(47, 100)
        Me.optDebtorTrans.Name = "optDebtorTrans"
        Me.optDebtorTrans.Size = New System.Drawing.Size(203, 102)
        Me.optDebtorTrans.TabIndex = 43
        Me.optDebtorTrans.Text = "All Debtors"
        UltraToolTipInfo17.ToolTipText = "Tick the relevant date selection for the Debtors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optDebtorTrans, UltraToolTipInfo17)
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox3.TabIndex = 26
        Me.PictureBox3.TabStop = False
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel9.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel9.TabIndex = 19
        Me.UltraLabel9.Text = "Select"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl4.Controls.Add(Me.PictureBox4)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(780, 372)
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel11.Location = New System.Drawing.Point(58, 69)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(381, 53)
        Me.UltraLabel11.TabIndex = 13
        Me.UltraLabel11.Text = "Click on the Extract Data button on the Tool Ribbon above to extract data."
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(377, 57)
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
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.PictureBox6)
        Me.UltraTabPageControl9.Controls.Add(Me.UltraLabel14)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(764, 381)
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox6.TabIndex = 35
        Me.PictureBox6.TabStop = False
        '
        'UltraLabel14
        '
        Me.UltraLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel14.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel14.TabIndex = 19
        Me.UltraLabel14.Text = "Select Debtors who"
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Controls.Add(Me.PictureBox8)
        Me.UltraTabPageControl11.Controls.Add(Me.pnlGroup)
        Me.UltraTabPageControl11.Controls.Add(Me.rdoGroupNotAttend)
        Me.UltraTabPageControl11.Controls.Add(Me.rdoGroupAny)
        Me.UltraTabPageControl11.Controls.Add(Me.rdoGroupSpecific)
        Me.UltraTabPageControl11.Controls.Add(Me.rdoGroupNotRelevant)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel16)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(766, 396)
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox8, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox8.TabIndex = 62
        Me.PictureBox8.TabStop = False
        '
        'pnlGroup
        '
        Me.pnlGroup.Controls.Add(Me.lvSelectedGroups)
        Me.pnlGroup.Controls.Add(Me.lvAvailableGroups)
        Me.pnlGroup.Controls.Add(Me.btnActivityRemoveAll)
        Me.pnlGroup.Controls.Add(Me.btnActivityRemove)
        Me.pnlGroup.Controls.Add(Me.btnActivityAddAll)
        Me.pnlGroup.Controls.Add(Me.btnActivityAdd)
        Me.pnlGroup.Location = New System.Drawing.Point(108, 184)
        Me.pnlGroup.Name = "pnlGroup"
        Me.pnlGroup.Size = New System.Drawing.Size(635, 197)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlGroup, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlGroup.TabIndex = 61
        Me.pnlGroup.Visible = False
        '
        'lvSelectedGroups
        '
        Me.lvSelectedGroups.Location = New System.Drawing.Point(335, 4)
        Me.lvSelectedGroups.MainColumn.DataType = GetType(Integer)
        Me.lvSelectedGroups.MainColumn.VisiblePositionInDetailsView = 0
        Me.lvSelectedGroups.MainColumn.Width = 278
        Me.lvSelectedGroups.Name = "lvSelectedGroups"
        Me.lvSelectedGroups.Size = New System.Drawing.Size(280, 190)
        Me.lvSelectedGroups.TabIndex = 56
        Me.lvSelectedGroups.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        '
        'lvAvailableGroups
        '
        Me.lvAvailableGroups.Location = New System.Drawing.Point(3, 4)
        Me.lvAvailableGroups.MainColumn.DataType = GetType(String)
        Me.lvAvailableGroups.MainColumn.VisiblePositionInDetailsView = 0
        Me.lvAvailableGroups.MainColumn.Width = 278
        Me.lvAvailableGroups.Name = "lvAvailableGroups"
        Me.lvAvailableGroups.Size = New System.Drawing.Size(280, 190)
        Me.lvAvailableGroups.TabIndex = 55
        Me.lvAvailableGroups.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        '
        'btnActivityRemoveAll
        '
        Me.btnActivityRemoveAll.Location = New System.Drawing.Point(289, 154)
        Me.btnActivityRemoveAll.Name = "btnActivityRemoveAll"
        Me.btnActivityRemoveAll.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityRemoveAll.TabIndex = 59
        Me.btnActivityRemoveAll.Text = "<<"
        '
        'btnActivityRemove
        '
        Me.btnActivityRemove.Location = New System.Drawing.Point(289, 112)
        Me.btnActivityRemove.Name = "btnActivityRemove"
        Me.btnActivityRemove.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityRemove.TabIndex = 58
        Me.btnActivityRemove.Text = "<"
        '
        'btnActivityAddAll
        '
        Me.btnActivityAddAll.Location = New System.Drawing.Point(289, 71)
        Me.btnActivityAddAll.Name = "btnActivityAddAll"
        Me.btnActivityAddAll.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityAddAll.TabIndex = 57
        Me.btnActivityAddAll.Text = ">>"
        '
        'btnActivityAdd
        '
        Me.btnActivityAdd.Location = New System.Drawing.Point(289, 29)
        Me.btnActivityAdd.Name = "btnActivityAdd"
        Me.btnActivityAdd.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityAdd.TabIndex = 56
        Me.btnActivityAdd.Text = ">"
        '
        'rdoGroupNotAttend
        '
        Me.rdoGroupNotAttend.AutoSize = True
        Me.rdoGroupNotAttend.Location = New System.Drawing.Point(90, 93)
        Me.rdoGroupNotAttend.Name = "rdoGroupNotAttend"
        Me.rdoGroupNotAttend.Size = New System.Drawing.Size(156, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoGroupNotAttend, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroupNotAttend.TabIndex = 60
        Me.rdoGroupNotAttend.Text = "And doesn't Attend a Group"
        Me.rdoGroupNotAttend.UseVisualStyleBackColor = True
        '
        'rdoGroupAny
        '
        Me.rdoGroupAny.AutoSize = True
        Me.rdoGroupAny.Location = New System.Drawing.Point(90, 127)
        Me.rdoGroupAny.Name = "rdoGroupAny"
        Me.rdoGroupAny.Size = New System.Drawing.Size(179, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoGroupAny, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroupAny.TabIndex = 59
        Me.rdoGroupAny.Text = "And Attends at Least One Group"
        Me.rdoGroupAny.UseVisualStyleBackColor = True
        '
        'rdoGroupSpecific
        '
        Me.rdoGroupSpecific.AutoSize = True
        Me.rdoGroupSpecific.Location = New System.Drawing.Point(90, 161)
        Me.rdoGroupSpecific.Name = "rdoGroupSpecific"
        Me.rdoGroupSpecific.Size = New System.Drawing.Size(83, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoGroupSpecific, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroupSpecific.TabIndex = 58
        Me.rdoGroupSpecific.Text = "And Attends"
        Me.rdoGroupSpecific.UseVisualStyleBackColor = True
        '
        'rdoGroupNotRelevant
        '
        Me.rdoGroupNotRelevant.AutoSize = True
        Me.rdoGroupNotRelevant.Checked = True
        Me.rdoGroupNotRelevant.Location = New System.Drawing.Point(90, 60)
        Me.rdoGroupNotRelevant.Name = "rdoGroupNotRelevant"
        Me.rdoGroupNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoGroupNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroupNotRelevant.TabIndex = 57
        Me.rdoGroupNotRelevant.TabStop = True
        Me.rdoGroupNotRelevant.Text = "Not Relevant"
        Me.rdoGroupNotRelevant.UseVisualStyleBackColor = True
        '
        'UltraLabel16
        '
        Me.UltraLabel16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel16.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel16.TabIndex = 56
        Me.UltraLabel16.Text = "Group Membership"
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.PictureBox7)
        Me.UltraTabPageControl10.Controls.Add(Me.cbxCentre)
        Me.UltraTabPageControl10.Controls.Add(Me.rdoCentreNotAttend)
        Me.UltraTabPageControl10.Controls.Add(Me.rdoCentreAny)
        Me.UltraTabPageControl10.Controls.Add(Me.rdoCentreSpecific)
        Me.UltraTabPageControl10.Controls.Add(Me.rdoCentreNotRelevant)
        Me.UltraTabPageControl10.Controls.Add(Me.UltraLabel15)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(766, 396)
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox7, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox7.TabIndex = 42
        Me.PictureBox7.TabStop = False
        '
        'cbxCentre
        '
        Appearance1254.BackColor = System.Drawing.SystemColors.Window
        Appearance1254.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxCentre.DisplayLayout.Appearance = Appearance1254
        Me.cbxCentre.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxCentre.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1255.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1255.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1255.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1255.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCentre.DisplayLayout.GroupByBox.Appearance = Appearance1255
        Appearance1256.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCentre.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance1256
        Me.cbxCentre.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance1257.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance1257.BackColor2 = System.Drawing.SystemColors.Control
        Appearance1257.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1257.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCentre.DisplayLayout.GroupByBox.PromptAppearance = Appearance1257
        Me.cbxCentre.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxCentre.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1258.BackColor = System.Drawing.SystemColors.Window
        Appearance1258.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxCentre.DisplayLayout.Override.ActiveCellAppearance = Appearance1258
        Appearance1259.BackColor = System.Drawing.SystemColors.Highlight
        Appearance1259.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxCentre.DisplayLayout.Override.ActiveRowAppearance = Appearance1259
        Me.cbxCentre.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxCentre.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance1260.BackColor = System.Drawing.SystemColors.Window
        Me.cbxCentre.DisplayLayout.Override.CardAreaAppearance = Appearance1260
        Appearance1261.BorderColor = System.Drawing.Color.Silver
        Appearance1261.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxCentre.DisplayLayout.Override.CellAppearance = Appearance1261
        Me.cbxCentre.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxCentre.DisplayLayout.Override.CellPadding = 0
        Appearance1262.BackColor = System.Drawing.SystemColors.Control
        Appearance1262.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1262.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance1262.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1262.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCentre.DisplayLayout.Override.GroupByRowAppearance = Appearance1262
        Appearance1263.TextHAlignAsString = "Left"
        Me.cbxCentre.DisplayLayout.Override.HeaderAppearance = Appearance1263
        Me.cbxCentre.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxCentre.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance1264.BackColor = System.Drawing.SystemColors.Window
        Appearance1264.BorderColor = System.Drawing.Color.Silver
        Me.cbxCentre.DisplayLayout.Override.RowAppearance = Appearance1264
        Me.cbxCentre.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1265.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxCentre.DisplayLayout.Override.TemplateAddRowAppearance = Appearance1265
        Me.cbxCentre.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxCentre.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxCentre.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxCentre.Location = New System.Drawing.Point(269, 236)
        Me.cbxCentre.Name = "cbxCentre"
        Me.cbxCentre.Size = New System.Drawing.Size(248, 22)
        Me.cbxCentre.TabIndex = 41
        Me.cbxCentre.Visible = False
        '
        'rdoCentreNotAttend
        '
        Me.rdoCentreNotAttend.AutoSize = True
        Me.rdoCentreNotAttend.Location = New System.Drawing.Point(90, 144)
        Me.rdoCentreNotAttend.Name = "rdoCentreNotAttend"
        Me.rdoCentreNotAttend.Size = New System.Drawing.Size(158, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentreNotAttend, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentreNotAttend.TabIndex = 36
        Me.rdoCentreNotAttend.Text = "And doesn't Attend a Centre"
        Me.rdoCentreNotAttend.UseVisualStyleBackColor = True
        '
        'rdoCentreAny
        '
        Me.rdoCentreAny.AutoSize = True
        Me.rdoCentreAny.Location = New System.Drawing.Point(90, 190)
        Me.rdoCentreAny.Name = "rdoCentreAny"
        Me.rdoCentreAny.Size = New System.Drawing.Size(181, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentreAny, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentreAny.TabIndex = 35
        Me.rdoCentreAny.Text = "And Attends at Least One Centre"
        Me.rdoCentreAny.UseVisualStyleBackColor = True
        '
        'rdoCentreSpecific
        '
        Me.rdoCentreSpecific.AutoSize = True
        Me.rdoCentreSpecific.Location = New System.Drawing.Point(90, 236)
        Me.rdoCentreSpecific.Name = "rdoCentreSpecific"
        Me.rdoCentreSpecific.Size = New System.Drawing.Size(117, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentreSpecific, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentreSpecific.TabIndex = 34
        Me.rdoCentreSpecific.Text = "And Attends Centre"
        Me.rdoCentreSpecific.UseVisualStyleBackColor = True
        '
        'rdoCentreNotRelevant
        '
        Me.rdoCentreNotRelevant.AutoSize = True
        Me.rdoCentreNotRelevant.Checked = True
        Me.rdoCentreNotRelevant.Location = New System.Drawing.Point(90, 100)
        Me.rdoCentreNotRelevant.Name = "rdoCentreNotRelevant"
        Me.rdoCentreNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentreNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentreNotRelevant.TabIndex = 33
        Me.rdoCentreNotRelevant.TabStop = True
        Me.rdoCentreNotRelevant.Text = "Not Relevant"
        Me.rdoCentreNotRelevant.UseVisualStyleBackColor = True
        '
        'UltraLabel15
        '
        Me.UltraLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel15.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel15.TabIndex = 19
        Me.UltraLabel15.Text = "Centre Attendance"
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Controls.Add(Me.PictureBox9)
        Me.UltraTabPageControl12.Controls.Add(Me.cbxInstrument)
        Me.UltraTabPageControl12.Controls.Add(Me.rdoInstrumentNoHire)
        Me.UltraTabPageControl12.Controls.Add(Me.rdoInstrumentAny)
        Me.UltraTabPageControl12.Controls.Add(Me.rdoInstrumentSpecific)
        Me.UltraTabPageControl12.Controls.Add(Me.rdoInstrumentNotRelevant)
        Me.UltraTabPageControl12.Controls.Add(Me.UltraLabel17)
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(766, 396)
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox9, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox9.TabIndex = 47
        Me.PictureBox9.TabStop = False
        '
        'cbxInstrument
        '
        Appearance1266.BackColor = System.Drawing.SystemColors.Window
        Appearance1266.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxInstrument.DisplayLayout.Appearance = Appearance1266
        Me.cbxInstrument.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxInstrument.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1267.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1267.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1267.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1267.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInstrument.DisplayLayout.GroupByBox.Appearance = Appearance1267
        Appearance1268.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInstrument.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance1268
        Me.cbxInstrument.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance1269.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance1269.BackColor2 = System.Drawing.SystemColors.Control
        Appearance1269.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1269.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInstrument.DisplayLayout.GroupByBox.PromptAppearance = Appearance1269
        Me.cbxInstrument.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxInstrument.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1270.BackColor = System.Drawing.SystemColors.Window
        Appearance1270.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxInstrument.DisplayLayout.Override.ActiveCellAppearance = Appearance1270
        Appearance1271.BackColor = System.Drawing.SystemColors.Highlight
        Appearance1271.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxInstrument.DisplayLayout.Override.ActiveRowAppearance = Appearance1271
        Me.cbxInstrument.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxInstrument.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance1272.BackColor = System.Drawing.SystemColors.Window
        Me.cbxInstrument.DisplayLayout.Override.CardAreaAppearance = Appearance1272
        Appearance1273.BorderColor = System.Drawing.Color.Silver
        Appearance1273.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxInstrument.DisplayLayout.Override.CellAppearance = Appearance1273
        Me.cbxInstrument.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxInstrument.DisplayLayout.Override.CellPadding = 0
        Appearance1274.BackColor = System.Drawing.SystemColors.Control
        Appearance1274.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1274.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance1274.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1274.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInstrument.DisplayLayout.Override.GroupByRowAppearance = Appearance1274
        Appearance1275.TextHAlignAsString = "Left"
        Me.cbxInstrument.DisplayLayout.Override.HeaderAppearance = Appearance1275
        Me.cbxInstrument.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxInstrument.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance1150.BackColor = System.Drawing.SystemColors.Window
        Appearance1150.BorderColor = System.Drawing.Color.Silver
        Me.cbxInstrument.DisplayLayout.Override.RowAppearance = Appearance1150
        Me.cbxInstrument.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1196.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxInstrument.DisplayLayout.Override.TemplateAddRowAppearance = Appearance1196
        Me.cbxInstrument.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxInstrument.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxInstrument.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxInstrument.Location = New System.Drawing.Point(267, 241)
        Me.cbxInstrument.Name = "cbxInstrument"
        Me.cbxInstrument.Size = New System.Drawing.Size(274, 22)
        Me.cbxInstrument.TabIndex = 46
        Me.cbxInstrument.Visible = False
        '
        'rdoInstrumentNoHire
        '
        Me.rdoInstrumentNoHire.AutoSize = True
        Me.rdoInstrumentNoHire.Location = New System.Drawing.Point(90, 149)
        Me.rdoInstrumentNoHire.Name = "rdoInstrumentNoHire"
        Me.rdoInstrumentNoHire.Size = New System.Drawing.Size(159, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoInstrumentNoHire, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoInstrumentNoHire.TabIndex = 43
        Me.rdoInstrumentNoHire.Text = "And don't Hire an Instrument"
        Me.rdoInstrumentNoHire.UseVisualStyleBackColor = True
        '
        'rdoInstrumentAny
        '
        Me.rdoInstrumentAny.AutoSize = True
        Me.rdoInstrumentAny.Location = New System.Drawing.Point(90, 195)
        Me.rdoInstrumentAny.Name = "rdoInstrumentAny"
        Me.rdoInstrumentAny.Size = New System.Drawing.Size(182, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoInstrumentAny, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoInstrumentAny.TabIndex = 42
        Me.rdoInstrumentAny.Text = "And Hire at Least One Instrument"
        Me.rdoInstrumentAny.UseVisualStyleBackColor = True
        '
        'rdoInstrumentSpecific
        '
        Me.rdoInstrumentSpecific.AutoSize = True
        Me.rdoInstrumentSpecific.Location = New System.Drawing.Point(90, 241)
        Me.rdoInstrumentSpecific.Name = "rdoInstrumentSpecific"
        Me.rdoInstrumentSpecific.Size = New System.Drawing.Size(118, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoInstrumentSpecific, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoInstrumentSpecific.TabIndex = 41
        Me.rdoInstrumentSpecific.Text = "And Hire Instrument"
        Me.rdoInstrumentSpecific.UseVisualStyleBackColor = True
        '
        'rdoInstrumentNotRelevant
        '
        Me.rdoInstrumentNotRelevant.AutoSize = True
        Me.rdoInstrumentNotRelevant.Checked = True
        Me.rdoInstrumentNotRelevant.Location = New System.Drawing.Point(90, 100)
        Me.rdoInstrumentNotRelevant.Name = "rdoInstrumentNotRelevant"
        Me.rdoInstrumentNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoInstrumentNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoInstrumentNotRelevant.TabIndex = 40
        Me.rdoInstrumentNotRelevant.TabStop = True
        Me.rdoInstrumentNotRelevant.Text = "Not Relevant"
        Me.rdoInstrumentNotRelevant.UseVisualStyleBackColor = True
        '
        'UltraLabel17
        '
        Me.UltraLabel17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel17.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel17.TabIndex = 19
        Me.UltraLabel17.Text = "Instrument Hire"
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
        Appearance1199.TextHAlignAsString = "Right"
        Appearance1199.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance1199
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
        Me.frmReportWizard_Fill_Panel.Size = New System.Drawing.Size(782, 418)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmReportWizard_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmReportWizard_Fill_Panel.TabIndex = 0
        '
        'tcWizard
        '
        Me.tcWizard.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl4)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl2)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl6)
        Me.tcWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcWizard.Location = New System.Drawing.Point(0, 0)
        Me.tcWizard.Name = "tcWizard"
        Me.tcWizard.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcWizard.Size = New System.Drawing.Size(782, 395)
        Me.tcWizard.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        Me.tcWizard.TabIndex = 0
        UltraTab18.Key = "One_Start"
        UltraTab18.TabPage = Me.UltraTabPageControl1
        UltraTab18.Text = "Start"
        UltraTab19.Key = "Two_DebtorType"
        UltraTab19.TabPage = Me.UltraTabPageControl2
        UltraTab19.Text = "Debtor Type"
        UltraTab20.Key = "Three_Transactions"
        UltraTab20.TabPage = Me.UltraTabPageControl6
        UltraTab20.Text = "Transactions"
        UltraTab21.Key = "Five_Finish"
        UltraTab21.TabPage = Me.UltraTabPageControl4
        UltraTab21.Text = "Finish"
        Me.tcWizard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab18, UltraTab19, UltraTab20, UltraTab21})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(780, 372)
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 395)
        Me.StatusBar.Name = "StatusBar"
        UltraStatusPanel72.Key = "Message"
        UltraStatusPanel72.Width = 300
        UltraStatusPanel73.Key = "Progress"
        UltraStatusPanel73.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel73.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel72, UltraStatusPanel73})
        Me.StatusBar.Size = New System.Drawing.Size(782, 23)
        Me.StatusBar.TabIndex = 2
        Me.StatusBar.Text = "UltraStatusBar1"
        '
        '_frmBase_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmBase_Toolbars_Dock_Area_Left.Name = "_frmBase_Toolbars_Dock_Area_Left"
        Me._frmBase_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 418)
        Me._frmBase_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.tbManager.IsGlassSupported = False
        Me.tbManager.Ribbon.ApplicationMenuButtonImage = CType(resources.GetObject("tbManager.Ribbon.ApplicationMenuButtonImage"), System.Drawing.Image)
        RibbonTab14.Caption = "Home"
        RibbonGroup14.Caption = "File"
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool181.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup14.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2, ButtonTool181})
        RibbonGroup15.Caption = "Navigate"
        ButtonTool190.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool191.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup15.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool190, ButtonTool191})
        RibbonTab14.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup14, RibbonGroup15})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab14})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance1092.Image = CType(resources.GetObject("Appearance40.Image"), Object)
        ButtonTool198.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1092
        Appearance1093.Image = CType(resources.GetObject("Appearance41.Image"), Object)
        ButtonTool198.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1093
        ButtonTool198.SharedPropsInternal.Caption = "Extract Data"
        Appearance1113.Image = CType(resources.GetObject("Appearance42.Image"), Object)
        ButtonTool57.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1113
        Appearance1105.Image = CType(resources.GetObject("Appearance43.Image"), Object)
        ButtonTool57.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1105
        ButtonTool57.SharedPropsInternal.Caption = "Quit"
        Appearance1125.Image = CType(resources.GetObject("Appearance44.Image"), Object)
        ButtonTool61.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1125
        Appearance1117.Image = CType(resources.GetObject("Appearance45.Image"), Object)
        ButtonTool61.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1117
        ButtonTool61.SharedPropsInternal.Caption = "Previous"
        Appearance1192.Image = CType(resources.GetObject("Appearance46.Image"), Object)
        ButtonTool60.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1192
        Appearance1184.Image = CType(resources.GetObject("Appearance47.Image"), Object)
        ButtonTool60.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1184
        ButtonTool60.SharedPropsInternal.Caption = "Next"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool198, ButtonTool57, ButtonTool61, ButtonTool60})
        '
        '_frmBase_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(782, 162)
        Me._frmBase_Toolbars_Dock_Area_Right.Name = "_frmBase_Toolbars_Dock_Area_Right"
        Me._frmBase_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 418)
        Me._frmBase_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_frmBase_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Toolbars_Dock_Area_Top.Name = "_frmBase_Toolbars_Dock_Area_Top"
        Me._frmBase_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(782, 162)
        Me._frmBase_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmBase_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 580)
        Me._frmBase_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(782, 0)
        Me._frmBase_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(298, 137)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(42, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.NumericUpDown1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.NumericUpDown1.TabIndex = 25
        Me.NumericUpDown1.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(96, 137)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(125, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.RadioButton1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.RadioButton1.TabIndex = 24
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Equal to School Year"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(96, 183)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(150, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.RadioButton2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.RadioButton2.TabIndex = 23
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Younger than School Year"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(96, 229)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(135, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.RadioButton3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.RadioButton3.TabIndex = 22
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Older than School Year"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(96, 275)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(72, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.RadioButton4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.RadioButton4.TabIndex = 21
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "Are adults"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(96, 91)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(104, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.RadioButton5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.RadioButton5.TabIndex = 20
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "Any School Year"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(64, 24)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel4.TabIndex = 19
        Me.UltraLabel4.Text = "And their School Year is"
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox5.TabIndex = 18
        Me.PictureBox5.TabStop = False
        '
        'chkIncludeUserFields
        '
        Appearance1200.TextHAlignAsString = "Left"
        Me.chkIncludeUserFields.Appearance = Appearance1200
        Me.chkIncludeUserFields.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeUserFields.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeUserFields.Location = New System.Drawing.Point(426, 129)
        Me.chkIncludeUserFields.Name = "chkIncludeUserFields"
        Me.chkIncludeUserFields.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludeUserFields.TabIndex = 71
        Me.chkIncludeUserFields.Text = "Include User Fields"
        '
        'frmExtractPupilPayer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(782, 580)
        Me.Controls.Add(Me.frmReportWizard_Fill_Panel)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmExtractPupilPayer"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Extract Debtors"
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmReportWizard_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.chkIncludeNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxPupilPayers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPupilPayers.ResumeLayout(False)
        CType(Me.optDirectDebit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDebtorType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        CType(Me.dtpTransaction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDebtorTrans, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl9.ResumeLayout(False)
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl11.ResumeLayout(False)
        Me.UltraTabPageControl11.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGroup.ResumeLayout(False)
        CType(Me.lvSelectedGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvAvailableGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl10.ResumeLayout(False)
        Me.UltraTabPageControl10.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl12.ResumeLayout(False)
        Me.UltraTabPageControl12.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxInstrument, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmReportWizard_Fill_Panel.ResumeLayout(False)
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcWizard.ResumeLayout(False)
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeUserFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
