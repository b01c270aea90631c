Partial Class frmReportWizard
    Inherits Tortenix.CoreV4.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportWizard))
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
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Navigate")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Report")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateReport")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateReport")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenReportDefinition")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveReportDefinition")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.rdoDocumentManager = New System.Windows.Forms.RadioButton()
        Me.rdoNewDefinition = New System.Windows.Forms.RadioButton()
        Me.pnlExistingDefinition = New System.Windows.Forms.Panel()
        Me.btnExistingDefinition = New Infragistics.Win.Misc.UltraButton()
        Me.txtExistingDefinition = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.rdoExistingDefinition = New System.Windows.Forms.RadioButton()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtReportName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DocumentDefinitions = New Tortenix.CoreV4.DocumentDefinitions()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnGroupDown = New Infragistics.Win.Misc.UltraButton()
        Me.btnGroupUp = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.tvSelectedGroups = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.tvAvailableGroups = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.btnRemoveGroupAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemoveGroup = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddGroupAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddGroup = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnReportColumnsDown = New Infragistics.Win.Misc.UltraButton()
        Me.btnReportColumnsUp = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.tvSelected = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.tvAvailable = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.btnRemoveReportColumnAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemoveReportColumn = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddReportColumnAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddReportColumn = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnSummaryDown = New Infragistics.Win.Misc.UltraButton()
        Me.btnSummaryUp = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.tvSelectedSummaryFields = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.tvAvailableSummaryFields = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.btnRemoveSummaryAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemoveSummary = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddSummaryAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddSummary = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.AnalysisFieldSelectOrderBy = New Tortenix.Insight.AnalysisFieldSelect()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pnlSection = New System.Windows.Forms.Panel()
        Me.cboSectionDescription = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel21 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel()
        Me.optSection = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel20 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.frmReportWizard_Fill_Panel = New System.Windows.Forms.Panel()
        Me.tcWizard = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me._frmReportWizard_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmReportWizard_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmReportWizard_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.RibbonExtender = New Tortenix.CoreV4.RibbonExtender(Me.components)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.pnlExistingDefinition.SuspendLayout()
        CType(Me.txtExistingDefinition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl11.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.tvSelectedGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvAvailableGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.tvSelected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvAvailable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl9.SuspendLayout()
        CType(Me.tvSelectedSummaryFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvAvailableSummaryFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl8.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl10.SuspendLayout()
        Me.pnlSection.SuspendLayout()
        CType(Me.cboSectionDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmReportWizard_Fill_Panel.SuspendLayout()
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcWizard.SuspendLayout()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.rdoDocumentManager)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoNewDefinition)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlExistingDefinition)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExistingDefinition)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel4)
        Me.UltraTabPageControl1.Controls.Add(Me.txtReportName)
        Me.UltraTabPageControl1.Controls.Add(Me.PictureBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel3)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(774, 398)
        '
        'rdoDocumentManager
        '
        Me.rdoDocumentManager.AutoSize = True
        Me.rdoDocumentManager.BackColor = System.Drawing.Color.Transparent
        Me.rdoDocumentManager.Location = New System.Drawing.Point(195, 233)
        Me.rdoDocumentManager.Name = "rdoDocumentManager"
        Me.rdoDocumentManager.Size = New System.Drawing.Size(226, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDocumentManager, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDocumentManager.TabIndex = 35
        Me.rdoDocumentManager.Text = "Use definition saved in document manager"
        Me.rdoDocumentManager.UseVisualStyleBackColor = False
        '
        'rdoNewDefinition
        '
        Me.rdoNewDefinition.AutoSize = True
        Me.rdoNewDefinition.BackColor = System.Drawing.Color.Transparent
        Me.rdoNewDefinition.Checked = True
        Me.rdoNewDefinition.Location = New System.Drawing.Point(195, 201)
        Me.rdoNewDefinition.Name = "rdoNewDefinition"
        Me.rdoNewDefinition.Size = New System.Drawing.Size(166, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoNewDefinition, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoNewDefinition.TabIndex = 34
        Me.rdoNewDefinition.TabStop = True
        Me.rdoNewDefinition.Text = "Create a new report definition."
        Me.rdoNewDefinition.UseVisualStyleBackColor = False
        '
        'pnlExistingDefinition
        '
        Me.pnlExistingDefinition.Controls.Add(Me.btnExistingDefinition)
        Me.pnlExistingDefinition.Controls.Add(Me.txtExistingDefinition)
        Me.pnlExistingDefinition.Location = New System.Drawing.Point(211, 288)
        Me.pnlExistingDefinition.Name = "pnlExistingDefinition"
        Me.pnlExistingDefinition.Size = New System.Drawing.Size(509, 31)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlExistingDefinition, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlExistingDefinition.TabIndex = 33
        Me.pnlExistingDefinition.Visible = False
        '
        'btnExistingDefinition
        '
        Me.btnExistingDefinition.Location = New System.Drawing.Point(473, 2)
        Me.btnExistingDefinition.Name = "btnExistingDefinition"
        Me.btnExistingDefinition.Size = New System.Drawing.Size(31, 23)
        Me.btnExistingDefinition.TabIndex = 28
        Me.btnExistingDefinition.Text = "...."
        '
        'txtExistingDefinition
        '
        Me.txtExistingDefinition.Location = New System.Drawing.Point(3, 3)
        Me.txtExistingDefinition.Name = "txtExistingDefinition"
        Me.txtExistingDefinition.Size = New System.Drawing.Size(464, 21)
        Me.txtExistingDefinition.TabIndex = 27
        '
        'rdoExistingDefinition
        '
        Me.rdoExistingDefinition.AutoSize = True
        Me.rdoExistingDefinition.BackColor = System.Drawing.Color.Transparent
        Me.rdoExistingDefinition.Location = New System.Drawing.Point(195, 265)
        Me.rdoExistingDefinition.Name = "rdoExistingDefinition"
        Me.rdoExistingDefinition.Size = New System.Drawing.Size(175, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoExistingDefinition, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExistingDefinition.TabIndex = 32
        Me.rdoExistingDefinition.Text = "Use an existing report definition."
        Me.rdoExistingDefinition.UseVisualStyleBackColor = False
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(447, 82)
        Me.UltraLabel4.TabIndex = 5
        Me.UltraLabel4.Text = "Welcome to the Tortenix Insight Report Wizard.   This wizard will help you place t" & _
    "he selected data on to a report.  Use the Navigate buttons to move through the o" & _
    "ptions."
        '
        'txtReportName
        '
        Me.txtReportName.Location = New System.Drawing.Point(195, 154)
        Me.txtReportName.Name = "txtReportName"
        Me.txtReportName.Size = New System.Drawing.Size(498, 21)
        Me.txtReportName.TabIndex = 7
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(24, 25)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'UltraLabel3
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance1
        Me.UltraLabel3.Location = New System.Drawing.Point(86, 154)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel3.TabIndex = 6
        Me.UltraLabel3.Text = "Report Name:"
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Controls.Add(Me.DocumentDefinitions)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel13)
        Me.UltraTabPageControl11.Controls.Add(Me.PictureBox8)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(774, 398)
        '
        'DocumentDefinitions
        '
        Me.DocumentDefinitions.Location = New System.Drawing.Point(76, 69)
        Me.DocumentDefinitions.Name = "DocumentDefinitions"
        Me.DocumentDefinitions.Size = New System.Drawing.Size(654, 269)
        Me.DocumentDefinitions.TabIndex = 10
        '
        'UltraLabel13
        '
        Me.UltraLabel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel13.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel13.TabIndex = 9
        Me.UltraLabel13.Text = "Select Document Definition"
        '
        'PictureBox8
        '
        Me.PictureBox8.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(24, 25)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox8, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox8.TabIndex = 8
        Me.PictureBox8.TabStop = False
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel15)
        Me.UltraTabPageControl2.Controls.Add(Me.btnGroupDown)
        Me.UltraTabPageControl2.Controls.Add(Me.btnGroupUp)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel8)
        Me.UltraTabPageControl2.Controls.Add(Me.tvSelectedGroups)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel9)
        Me.UltraTabPageControl2.Controls.Add(Me.tvAvailableGroups)
        Me.UltraTabPageControl2.Controls.Add(Me.btnRemoveGroupAll)
        Me.UltraTabPageControl2.Controls.Add(Me.btnRemoveGroup)
        Me.UltraTabPageControl2.Controls.Add(Me.btnAddGroupAll)
        Me.UltraTabPageControl2.Controls.Add(Me.btnAddGroup)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl2.Controls.Add(Me.PictureBox2)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(774, 398)
        '
        'UltraLabel15
        '
        Me.UltraLabel15.Location = New System.Drawing.Point(598, 93)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(160, 207)
        Me.UltraLabel15.TabIndex = 33
        Me.UltraLabel15.Text = resources.GetString("UltraLabel15.Text")
        '
        'btnGroupDown
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnGroupDown.Appearance = Appearance2
        Me.btnGroupDown.AutoSize = True
        Me.btnGroupDown.Location = New System.Drawing.Point(529, 64)
        Me.btnGroupDown.Name = "btnGroupDown"
        Me.btnGroupDown.Size = New System.Drawing.Size(26, 26)
        Me.btnGroupDown.TabIndex = 32
        '
        'btnGroupUp
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.btnGroupUp.Appearance = Appearance3
        Me.btnGroupUp.AutoSize = True
        Me.btnGroupUp.Location = New System.Drawing.Point(496, 64)
        Me.btnGroupUp.Name = "btnGroupUp"
        Me.btnGroupUp.Size = New System.Drawing.Size(26, 26)
        Me.btnGroupUp.TabIndex = 31
        '
        'UltraLabel8
        '
        Appearance4.TextVAlignAsString = "Bottom"
        Me.UltraLabel8.Appearance = Appearance4
        Me.UltraLabel8.Location = New System.Drawing.Point(347, 64)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel8.TabIndex = 30
        Me.UltraLabel8.Text = "Group By:"
        '
        'tvSelectedGroups
        '
        Me.tvSelectedGroups.Location = New System.Drawing.Point(346, 93)
        Me.tvSelectedGroups.Name = "tvSelectedGroups"
        Me.tvSelectedGroups.Size = New System.Drawing.Size(208, 272)
        Me.tvSelectedGroups.TabIndex = 29
        '
        'UltraLabel9
        '
        Appearance5.TextVAlignAsString = "Bottom"
        Me.UltraLabel9.Appearance = Appearance5
        Me.UltraLabel9.Location = New System.Drawing.Point(64, 64)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(134, 23)
        Me.UltraLabel9.TabIndex = 28
        Me.UltraLabel9.Text = "Available Columns:"
        '
        'tvAvailableGroups
        '
        Me.tvAvailableGroups.Location = New System.Drawing.Point(64, 93)
        Me.tvAvailableGroups.Name = "tvAvailableGroups"
        Me.tvAvailableGroups.Size = New System.Drawing.Size(208, 272)
        Me.tvAvailableGroups.TabIndex = 27
        '
        'btnRemoveGroupAll
        '
        Me.btnRemoveGroupAll.Location = New System.Drawing.Point(289, 207)
        Me.btnRemoveGroupAll.Name = "btnRemoveGroupAll"
        Me.btnRemoveGroupAll.Size = New System.Drawing.Size(43, 23)
        Me.btnRemoveGroupAll.TabIndex = 26
        Me.btnRemoveGroupAll.Text = "<<"
        '
        'btnRemoveGroup
        '
        Me.btnRemoveGroup.Location = New System.Drawing.Point(289, 178)
        Me.btnRemoveGroup.Name = "btnRemoveGroup"
        Me.btnRemoveGroup.Size = New System.Drawing.Size(43, 23)
        Me.btnRemoveGroup.TabIndex = 25
        Me.btnRemoveGroup.Text = "<"
        '
        'btnAddGroupAll
        '
        Me.btnAddGroupAll.Location = New System.Drawing.Point(287, 142)
        Me.btnAddGroupAll.Name = "btnAddGroupAll"
        Me.btnAddGroupAll.Size = New System.Drawing.Size(45, 23)
        Me.btnAddGroupAll.TabIndex = 24
        Me.btnAddGroupAll.Text = ">>"
        '
        'btnAddGroup
        '
        Me.btnAddGroup.Location = New System.Drawing.Point(287, 113)
        Me.btnAddGroup.Name = "btnAddGroup"
        Me.btnAddGroup.Size = New System.Drawing.Size(45, 23)
        Me.btnAddGroup.TabIndex = 23
        Me.btnAddGroup.Text = ">"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel1.TabIndex = 7
        Me.UltraLabel1.Text = "Select the Group By columns"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(24, 25)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox2.TabIndex = 6
        Me.PictureBox2.TabStop = False
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.UltraLabel16)
        Me.UltraTabPageControl3.Controls.Add(Me.btnReportColumnsDown)
        Me.UltraTabPageControl3.Controls.Add(Me.btnReportColumnsUp)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraLabel7)
        Me.UltraTabPageControl3.Controls.Add(Me.tvSelected)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraLabel6)
        Me.UltraTabPageControl3.Controls.Add(Me.tvAvailable)
        Me.UltraTabPageControl3.Controls.Add(Me.btnRemoveReportColumnAll)
        Me.UltraTabPageControl3.Controls.Add(Me.btnRemoveReportColumn)
        Me.UltraTabPageControl3.Controls.Add(Me.btnAddReportColumnAll)
        Me.UltraTabPageControl3.Controls.Add(Me.btnAddReportColumn)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraLabel2)
        Me.UltraTabPageControl3.Controls.Add(Me.PictureBox3)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(774, 398)
        '
        'UltraLabel16
        '
        Me.UltraLabel16.Location = New System.Drawing.Point(600, 94)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(160, 207)
        Me.UltraLabel16.TabIndex = 34
        Me.UltraLabel16.Text = "Select the columns you want to appear on your report from the list of available fi" & _
    "elds."
        '
        'btnReportColumnsDown
        '
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        Me.btnReportColumnsDown.Appearance = Appearance6
        Me.btnReportColumnsDown.AutoSize = True
        Me.btnReportColumnsDown.Location = New System.Drawing.Point(529, 64)
        Me.btnReportColumnsDown.Name = "btnReportColumnsDown"
        Me.btnReportColumnsDown.Size = New System.Drawing.Size(26, 26)
        Me.btnReportColumnsDown.TabIndex = 22
        '
        'btnReportColumnsUp
        '
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Me.btnReportColumnsUp.Appearance = Appearance7
        Me.btnReportColumnsUp.AutoSize = True
        Me.btnReportColumnsUp.Location = New System.Drawing.Point(496, 64)
        Me.btnReportColumnsUp.Name = "btnReportColumnsUp"
        Me.btnReportColumnsUp.Size = New System.Drawing.Size(26, 26)
        Me.btnReportColumnsUp.TabIndex = 21
        '
        'UltraLabel7
        '
        Appearance8.TextVAlignAsString = "Bottom"
        Me.UltraLabel7.Appearance = Appearance8
        Me.UltraLabel7.Location = New System.Drawing.Point(346, 64)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel7.TabIndex = 20
        Me.UltraLabel7.Text = "Selected Fields:"
        '
        'tvSelected
        '
        Me.tvSelected.Location = New System.Drawing.Point(346, 93)
        Me.tvSelected.Name = "tvSelected"
        Me.tvSelected.Size = New System.Drawing.Size(208, 272)
        Me.tvSelected.TabIndex = 19
        '
        'UltraLabel6
        '
        Appearance9.TextVAlignAsString = "Bottom"
        Me.UltraLabel6.Appearance = Appearance9
        Me.UltraLabel6.Location = New System.Drawing.Point(64, 64)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel6.TabIndex = 18
        Me.UltraLabel6.Text = "Available Fields:"
        '
        'tvAvailable
        '
        Me.tvAvailable.Location = New System.Drawing.Point(64, 93)
        Me.tvAvailable.Name = "tvAvailable"
        Me.tvAvailable.Size = New System.Drawing.Size(208, 272)
        Me.tvAvailable.TabIndex = 17
        '
        'btnRemoveReportColumnAll
        '
        Me.btnRemoveReportColumnAll.Location = New System.Drawing.Point(289, 207)
        Me.btnRemoveReportColumnAll.Name = "btnRemoveReportColumnAll"
        Me.btnRemoveReportColumnAll.Size = New System.Drawing.Size(43, 23)
        Me.btnRemoveReportColumnAll.TabIndex = 16
        Me.btnRemoveReportColumnAll.Text = "<<"
        '
        'btnRemoveReportColumn
        '
        Me.btnRemoveReportColumn.Location = New System.Drawing.Point(289, 178)
        Me.btnRemoveReportColumn.Name = "btnRemoveReportColumn"
        Me.btnRemoveReportColumn.Size = New System.Drawing.Size(43, 23)
        Me.btnRemoveReportColumn.TabIndex = 15
        Me.btnRemoveReportColumn.Text = "<"
        '
        'btnAddReportColumnAll
        '
        Me.btnAddReportColumnAll.Location = New System.Drawing.Point(287, 142)
        Me.btnAddReportColumnAll.Name = "btnAddReportColumnAll"
        Me.btnAddReportColumnAll.Size = New System.Drawing.Size(45, 23)
        Me.btnAddReportColumnAll.TabIndex = 14
        Me.btnAddReportColumnAll.Text = ">>"
        '
        'btnAddReportColumn
        '
        Me.btnAddReportColumn.Location = New System.Drawing.Point(287, 113)
        Me.btnAddReportColumn.Name = "btnAddReportColumn"
        Me.btnAddReportColumn.Size = New System.Drawing.Size(45, 23)
        Me.btnAddReportColumn.TabIndex = 13
        Me.btnAddReportColumn.Text = ">"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(506, 38)
        Me.UltraLabel2.TabIndex = 12
        Me.UltraLabel2.Text = "Select the Report columns"
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(24, 25)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox3.TabIndex = 11
        Me.PictureBox3.TabStop = False
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.UltraLabel17)
        Me.UltraTabPageControl9.Controls.Add(Me.btnSummaryDown)
        Me.UltraTabPageControl9.Controls.Add(Me.btnSummaryUp)
        Me.UltraTabPageControl9.Controls.Add(Me.UltraLabel10)
        Me.UltraTabPageControl9.Controls.Add(Me.tvSelectedSummaryFields)
        Me.UltraTabPageControl9.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl9.Controls.Add(Me.tvAvailableSummaryFields)
        Me.UltraTabPageControl9.Controls.Add(Me.btnRemoveSummaryAll)
        Me.UltraTabPageControl9.Controls.Add(Me.btnRemoveSummary)
        Me.UltraTabPageControl9.Controls.Add(Me.btnAddSummaryAll)
        Me.UltraTabPageControl9.Controls.Add(Me.btnAddSummary)
        Me.UltraTabPageControl9.Controls.Add(Me.UltraLabel14)
        Me.UltraTabPageControl9.Controls.Add(Me.PictureBox5)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(774, 398)
        '
        'UltraLabel17
        '
        Me.UltraLabel17.Location = New System.Drawing.Point(600, 93)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(160, 207)
        Me.UltraLabel17.TabIndex = 45
        Me.UltraLabel17.Text = "The Available Fields larea contains a list of columns you have selected to appear " & _
    "on the report.  Select those columns you want the report to summerize in each of" & _
    " the Groups"
        '
        'btnSummaryDown
        '
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        Me.btnSummaryDown.Appearance = Appearance10
        Me.btnSummaryDown.AutoSize = True
        Me.btnSummaryDown.Location = New System.Drawing.Point(529, 64)
        Me.btnSummaryDown.Name = "btnSummaryDown"
        Me.btnSummaryDown.Size = New System.Drawing.Size(26, 26)
        Me.btnSummaryDown.TabIndex = 44
        '
        'btnSummaryUp
        '
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        Me.btnSummaryUp.Appearance = Appearance11
        Me.btnSummaryUp.AutoSize = True
        Me.btnSummaryUp.Location = New System.Drawing.Point(496, 64)
        Me.btnSummaryUp.Name = "btnSummaryUp"
        Me.btnSummaryUp.Size = New System.Drawing.Size(26, 26)
        Me.btnSummaryUp.TabIndex = 43
        '
        'UltraLabel10
        '
        Appearance12.TextVAlignAsString = "Bottom"
        Me.UltraLabel10.Appearance = Appearance12
        Me.UltraLabel10.Location = New System.Drawing.Point(347, 64)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(143, 23)
        Me.UltraLabel10.TabIndex = 42
        Me.UltraLabel10.Text = "Summarized Fields:"
        '
        'tvSelectedSummaryFields
        '
        Me.tvSelectedSummaryFields.Location = New System.Drawing.Point(346, 93)
        Me.tvSelectedSummaryFields.Name = "tvSelectedSummaryFields"
        Me.tvSelectedSummaryFields.Size = New System.Drawing.Size(208, 272)
        Me.tvSelectedSummaryFields.TabIndex = 41
        '
        'UltraLabel11
        '
        Appearance13.TextVAlignAsString = "Bottom"
        Me.UltraLabel11.Appearance = Appearance13
        Me.UltraLabel11.Location = New System.Drawing.Point(64, 64)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel11.TabIndex = 40
        Me.UltraLabel11.Text = "Available Fields:"
        '
        'tvAvailableSummaryFields
        '
        Me.tvAvailableSummaryFields.Location = New System.Drawing.Point(64, 93)
        Me.tvAvailableSummaryFields.Name = "tvAvailableSummaryFields"
        Me.tvAvailableSummaryFields.Size = New System.Drawing.Size(208, 272)
        Me.tvAvailableSummaryFields.TabIndex = 39
        '
        'btnRemoveSummaryAll
        '
        Me.btnRemoveSummaryAll.Location = New System.Drawing.Point(289, 207)
        Me.btnRemoveSummaryAll.Name = "btnRemoveSummaryAll"
        Me.btnRemoveSummaryAll.Size = New System.Drawing.Size(43, 23)
        Me.btnRemoveSummaryAll.TabIndex = 38
        Me.btnRemoveSummaryAll.Text = "<<"
        '
        'btnRemoveSummary
        '
        Me.btnRemoveSummary.Location = New System.Drawing.Point(289, 178)
        Me.btnRemoveSummary.Name = "btnRemoveSummary"
        Me.btnRemoveSummary.Size = New System.Drawing.Size(43, 23)
        Me.btnRemoveSummary.TabIndex = 37
        Me.btnRemoveSummary.Text = "<"
        '
        'btnAddSummaryAll
        '
        Me.btnAddSummaryAll.Location = New System.Drawing.Point(287, 142)
        Me.btnAddSummaryAll.Name = "btnAddSummaryAll"
        Me.btnAddSummaryAll.Size = New System.Drawing.Size(45, 23)
        Me.btnAddSummaryAll.TabIndex = 36
        Me.btnAddSummaryAll.Text = ">>"
        '
        'btnAddSummary
        '
        Me.btnAddSummary.Location = New System.Drawing.Point(287, 113)
        Me.btnAddSummary.Name = "btnAddSummary"
        Me.btnAddSummary.Size = New System.Drawing.Size(45, 23)
        Me.btnAddSummary.TabIndex = 35
        Me.btnAddSummary.Text = ">"
        '
        'UltraLabel14
        '
        Me.UltraLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel14.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel14.TabIndex = 34
        Me.UltraLabel14.Text = "Select the Summary Options"
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(24, 25)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox5.TabIndex = 33
        Me.PictureBox5.TabStop = False
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.AnalysisFieldSelectOrderBy)
        Me.UltraTabPageControl8.Controls.Add(Me.UltraLabel12)
        Me.UltraTabPageControl8.Controls.Add(Me.PictureBox7)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(774, 398)
        '
        'AnalysisFieldSelectOrderBy
        '
        Me.AnalysisFieldSelectOrderBy.BackColor = System.Drawing.Color.Transparent
        Me.AnalysisFieldSelectOrderBy.FieldSelectMode = Tortenix.Insight.AnalysisFieldSelect.FieldSelectModeEnum.OrderBy
        Me.AnalysisFieldSelectOrderBy.Location = New System.Drawing.Point(64, 69)
        Me.AnalysisFieldSelectOrderBy.Name = "AnalysisFieldSelectOrderBy"
        Me.AnalysisFieldSelectOrderBy.Size = New System.Drawing.Size(543, 287)
        Me.AnalysisFieldSelectOrderBy.TabIndex = 52
        '
        'UltraLabel12
        '
        Me.UltraLabel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel12.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel12.TabIndex = 36
        Me.UltraLabel12.Text = "Select how you want the detail lines ordered."
        '
        'PictureBox7
        '
        Me.PictureBox7.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(24, 25)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox7, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox7.TabIndex = 35
        Me.PictureBox7.TabStop = False
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.pnlSection)
        Me.UltraTabPageControl10.Controls.Add(Me.UltraLabel19)
        Me.UltraTabPageControl10.Controls.Add(Me.optSection)
        Me.UltraTabPageControl10.Controls.Add(Me.UltraLabel18)
        Me.UltraTabPageControl10.Controls.Add(Me.PictureBox6)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(774, 398)
        '
        'pnlSection
        '
        Me.pnlSection.BackColor = System.Drawing.Color.Transparent
        Me.pnlSection.Controls.Add(Me.cboSectionDescription)
        Me.pnlSection.Controls.Add(Me.UltraLabel21)
        Me.pnlSection.Controls.Add(Me.UltraLabel22)
        Me.pnlSection.Location = New System.Drawing.Point(64, 333)
        Me.pnlSection.Name = "pnlSection"
        Me.pnlSection.Size = New System.Drawing.Size(675, 41)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlSection, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlSection.TabIndex = 50
        '
        'cboSectionDescription
        '
        Me.cboSectionDescription.LimitToList = True
        Me.cboSectionDescription.Location = New System.Drawing.Point(155, 8)
        Me.cboSectionDescription.Name = "cboSectionDescription"
        Me.cboSectionDescription.Size = New System.Drawing.Size(280, 22)
        Me.cboSectionDescription.TabIndex = 47
        '
        'UltraLabel21
        '
        Appearance14.TextVAlignAsString = "Bottom"
        Me.UltraLabel21.Appearance = Appearance14
        Me.UltraLabel21.Location = New System.Drawing.Point(3, 3)
        Me.UltraLabel21.Name = "UltraLabel21"
        Me.UltraLabel21.Size = New System.Drawing.Size(155, 23)
        Me.UltraLabel21.TabIndex = 48
        Me.UltraLabel21.Text = "Section Description Column:"
        '
        'UltraLabel22
        '
        Me.UltraLabel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.UltraLabel22.Location = New System.Drawing.Point(478, 0)
        Me.UltraLabel22.Name = "UltraLabel22"
        Me.UltraLabel22.Size = New System.Drawing.Size(194, 37)
        Me.UltraLabel22.TabIndex = 49
        Me.UltraLabel22.Text = "Select the column you want to use to identify each section"
        '
        'UltraLabel19
        '
        Me.UltraLabel19.Location = New System.Drawing.Point(545, 83)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(194, 152)
        Me.UltraLabel19.TabIndex = 46
        Me.UltraLabel19.Text = resources.GetString("UltraLabel19.Text")
        '
        'optSection
        '
        Me.optSection.CheckedIndex = 0
        ValueListItem1.DataValue = ""
        ValueListItem1.DisplayText = "Single Section"
        Me.optSection.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1})
        Me.optSection.ItemSpacingVertical = 5
        Me.optSection.Location = New System.Drawing.Point(64, 83)
        Me.optSection.Name = "optSection"
        Me.optSection.Size = New System.Drawing.Size(435, 244)
        Me.optSection.TabIndex = 37
        Me.optSection.Text = "Single Section"
        '
        'UltraLabel18
        '
        Me.UltraLabel18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel18.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel18.TabIndex = 36
        Me.UltraLabel18.Text = "Select the Section Group"
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(24, 25)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox6.TabIndex = 35
        Me.PictureBox6.TabStop = False
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel20)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl4.Controls.Add(Me.PictureBox4)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(774, 398)
        '
        'UltraLabel20
        '
        Me.UltraLabel20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel20.Location = New System.Drawing.Point(78, 114)
        Me.UltraLabel20.Name = "UltraLabel20"
        Me.UltraLabel20.Size = New System.Drawing.Size(347, 152)
        Me.UltraLabel20.TabIndex = 12
        Me.UltraLabel20.Text = "Click on the Create Report button on the Tool Ribbon above to create the Report."
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(341, 78)
        Me.UltraLabel5.TabIndex = 7
        Me.UltraLabel5.Text = "The Wizard now has all the information it requires to create your report"
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(24, 25)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox4.TabIndex = 6
        Me.PictureBox4.TabStop = False
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(766, 396)
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(766, 396)
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(766, 396)
        '
        'frmReportWizard_Fill_Panel
        '
        Me.frmReportWizard_Fill_Panel.Controls.Add(Me.tcWizard)
        Me.frmReportWizard_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmReportWizard_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmReportWizard_Fill_Panel.Location = New System.Drawing.Point(0, 158)
        Me.frmReportWizard_Fill_Panel.Name = "frmReportWizard_Fill_Panel"
        Me.frmReportWizard_Fill_Panel.Size = New System.Drawing.Size(774, 398)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmReportWizard_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmReportWizard_Fill_Panel.TabIndex = 0
        '
        'tcWizard
        '
        Me.tcWizard.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl2)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl3)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl4)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl9)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl10)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl8)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl11)
        Me.tcWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcWizard.Location = New System.Drawing.Point(0, 0)
        Me.tcWizard.Name = "tcWizard"
        Me.tcWizard.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcWizard.Size = New System.Drawing.Size(774, 398)
        Me.tcWizard.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        Me.tcWizard.TabIndex = 0
        UltraTab1.Key = "Start"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Start"
        UltraTab2.Key = "DocumentDefinition"
        UltraTab2.TabPage = Me.UltraTabPageControl11
        UltraTab2.Text = "DocumentDefinition"
        UltraTab3.Key = "GroupColumns"
        UltraTab3.TabPage = Me.UltraTabPageControl2
        UltraTab3.Text = "GroupColumns"
        UltraTab4.Key = "ReportColumns"
        UltraTab4.TabPage = Me.UltraTabPageControl3
        UltraTab4.Text = "ReportColumns"
        UltraTab5.Key = "Summarized"
        UltraTab5.TabPage = Me.UltraTabPageControl9
        UltraTab5.Text = "Summarized Fields"
        UltraTab6.Key = "OrderBy"
        UltraTab6.TabPage = Me.UltraTabPageControl8
        UltraTab6.Text = "OrderBy"
        UltraTab7.Key = "Section"
        UltraTab7.TabPage = Me.UltraTabPageControl10
        UltraTab7.Text = "Section"
        UltraTab8.Key = "Finish"
        UltraTab8.TabPage = Me.UltraTabPageControl4
        UltraTab8.Text = "Finish"
        Me.tcWizard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab7, UltraTab8})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(774, 398)
        '
        '_frmReportWizard_Toolbars_Dock_Area_Left
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmReportWizard_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 158)
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Name = "_frmReportWizard_Toolbars_Dock_Area_Left"
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 398)
        Me._frmReportWizard_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.tbManager.Ribbon.ApplicationMenuButtonImage = CType(resources.GetObject("tbManager.Ribbon.ApplicationMenuButtonImage"), System.Drawing.Image)
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "File"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1})
        RibbonGroup2.Caption = "Navigate"
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2, ButtonTool3})
        RibbonGroup3.Caption = "Report"
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2, RibbonGroup3})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance15
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        ButtonTool5.SharedPropsInternal.AppearancesSmall.Appearance = Appearance16
        ButtonTool5.SharedPropsInternal.Caption = "Create Report"
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        ButtonTool6.SharedPropsInternal.AppearancesLarge.Appearance = Appearance17
        Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        ButtonTool6.SharedPropsInternal.AppearancesSmall.Appearance = Appearance18
        ButtonTool6.SharedPropsInternal.Caption = "Quit"
        Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance19
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        ButtonTool7.SharedPropsInternal.AppearancesSmall.Appearance = Appearance20
        ButtonTool7.SharedPropsInternal.Caption = "Previous"
        Appearance21.Image = CType(resources.GetObject("Appearance21.Image"), Object)
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance21
        Appearance22.Image = CType(resources.GetObject("Appearance22.Image"), Object)
        ButtonTool8.SharedPropsInternal.AppearancesSmall.Appearance = Appearance22
        ButtonTool8.SharedPropsInternal.Caption = "Next"
        Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        ButtonTool9.SharedPropsInternal.AppearancesLarge.Appearance = Appearance23
        Appearance24.Image = CType(resources.GetObject("Appearance24.Image"), Object)
        ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance24
        ButtonTool9.SharedPropsInternal.Caption = "Open Report  Definition"
        Appearance25.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        ButtonTool10.SharedPropsInternal.AppearancesLarge.Appearance = Appearance25
        Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        ButtonTool10.SharedPropsInternal.AppearancesSmall.Appearance = Appearance26
        ButtonTool10.SharedPropsInternal.Caption = "Save Report Definition"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10})
        '
        '_frmReportWizard_Toolbars_Dock_Area_Right
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmReportWizard_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(774, 158)
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Name = "_frmReportWizard_Toolbars_Dock_Area_Right"
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 398)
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
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(774, 158)
        Me._frmReportWizard_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmReportWizard_Toolbars_Dock_Area_Bottom
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 556)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Name = "_frmReportWizard_Toolbars_Dock_Area_Bottom"
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(774, 0)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'RibbonExtender
        '
        Me.RibbonExtender.ExtendCoreHelp = False
        Me.RibbonExtender.ExtendHelp = True
        Me.RibbonExtender.ExtendSupportTickets = False
        Me.RibbonExtender.ParentToolbarManager = Me.tbManager
        '
        'frmReportWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(774, 556)
        Me.Controls.Add(Me.frmReportWizard_Fill_Panel)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReportWizard"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Report Wizard"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        Me.pnlExistingDefinition.ResumeLayout(False)
        Me.pnlExistingDefinition.PerformLayout()
        CType(Me.txtExistingDefinition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl11.ResumeLayout(False)
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.tvSelectedGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvAvailableGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.tvSelected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvAvailable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.UltraTabPageControl9.PerformLayout()
        CType(Me.tvSelectedSummaryFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvAvailableSummaryFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl8.ResumeLayout(False)
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl10.ResumeLayout(False)
        Me.pnlSection.ResumeLayout(False)
        Me.pnlSection.PerformLayout()
        CType(Me.cboSectionDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmReportWizard_Fill_Panel.ResumeLayout(False)
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcWizard.ResumeLayout(False)
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
