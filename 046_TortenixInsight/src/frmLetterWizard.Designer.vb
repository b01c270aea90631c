Partial Class frmLetterWizard
    Inherits Tortenix.CoreV4.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLetterWizard))
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Navigate")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim RibbonGroup8 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Letters")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("InsertField")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("InsertSpecialField")
        Dim RibbonGroup10 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Create")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateLetters")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateLetters")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("InsertField")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("InsertSpecialField")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Spelling")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.rdoDocumentManager = New System.Windows.Forms.RadioButton
        Me.pnlExistingLetter = New System.Windows.Forms.Panel
        Me.btnExistingLetter = New Infragistics.Win.Misc.UltraButton
        Me.txtExistingLetter = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.rdoExistingLetter = New System.Windows.Forms.RadioButton
        Me.pnlNewDefinition = New System.Windows.Forms.Panel
        Me.rdoPreset = New System.Windows.Forms.RadioButton
        Me.rdoDataField = New System.Windows.Forms.RadioButton
        Me.rdoNewLetter = New System.Windows.Forms.RadioButton
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.UltraTabPageControl16 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.PictureBox12 = New System.Windows.Forms.PictureBox
        Me.DocumentDefinitions = New Tortenix.CoreV4.DocumentDefinitions
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkIncludeJobTitle = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkCombineCountyPostCode = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkIncludeCountry = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.lblPredefinedAddress = New Infragistics.Win.Misc.UltraLabel
        Me.dgPredefinedAddresses = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.AnalysisFieldSelect = New Tortenix.Insight.AnalysisFieldSelect
        Me.lblAddressBlock = New Infragistics.Win.Misc.UltraLabel
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.pnlLetterGroup = New System.Windows.Forms.Panel
        Me.tvAvailableGroups = New Infragistics.Win.UltraWinTree.UltraTree
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel
        Me.btnAddGroup = New Infragistics.Win.Misc.UltraButton
        Me.btnGroupDown = New Infragistics.Win.Misc.UltraButton
        Me.btnAddGroupAll = New Infragistics.Win.Misc.UltraButton
        Me.btnGroupUp = New Infragistics.Win.Misc.UltraButton
        Me.btnRemoveGroup = New Infragistics.Win.Misc.UltraButton
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.btnRemoveGroupAll = New Infragistics.Win.Misc.UltraButton
        Me.tvSelectedGroups = New Infragistics.Win.UltraWinTree.UltraTree
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel
        Me.rdoByGroup = New System.Windows.Forms.RadioButton
        Me.rdoEachRecord = New System.Windows.Forms.RadioButton
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.UltraTabPageControl15 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.AnalysisFieldSelectOrderBy = New Tortenix.Insight.AnalysisFieldSelect
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel
        Me.PictureBox11 = New System.Windows.Forms.PictureBox
        Me.UltraTabPageControl13 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.AnalysisFieldSelectSection = New Tortenix.Insight.AnalysisFieldSelect
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel
        Me.PictureBox9 = New System.Windows.Forms.PictureBox
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtLetterContent = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.UltraTabPageControl14 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.DocumentDefinitionTemplates = New Tortenix.CoreV4.DocumentDefinitions
        Me.rdoDocumentDefinitionTemplates = New System.Windows.Forms.RadioButton
        Me.rdoTemplate = New System.Windows.Forms.RadioButton
        Me.rdoNoTemplate = New System.Windows.Forms.RadioButton
        Me.pnlTemplate = New System.Windows.Forms.Panel
        Me.btnTemplate = New Infragistics.Win.Misc.UltraButton
        Me.txtTemplate = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel
        Me.PictureBox10 = New System.Windows.Forms.PictureBox
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.pnlSection = New System.Windows.Forms.Panel
        Me.cboEmail = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
        Me.chkAllowPublish = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtLetterName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblLetterName = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.UltraSpellChecker1 = New Infragistics.Win.UltraWinSpellChecker.UltraSpellChecker(Me.components)
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.frmReportWizard_Fill_Panel = New System.Windows.Forms.Panel
        Me.tcWizard = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me._frmReportWizard_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmReportWizard_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmReportWizard_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.RibbonExtender = New Tortenix.CoreV4.RibbonExtender(Me.components)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.pnlExistingLetter.SuspendLayout()
        CType(Me.txtExistingLetter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNewDefinition.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl16.SuspendLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl9.SuspendLayout()
        CType(Me.chkIncludeJobTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCombineCountyPostCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgPredefinedAddresses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl8.SuspendLayout()
        Me.pnlLetterGroup.SuspendLayout()
        CType(Me.tvAvailableGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvSelectedGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl15.SuspendLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl13.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl6.SuspendLayout()
        CType(Me.txtLetterContent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl14.SuspendLayout()
        Me.pnlTemplate.SuspendLayout()
        CType(Me.txtTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl11.SuspendLayout()
        Me.pnlSection.SuspendLayout()
        CType(Me.cboEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowPublish, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.txtLetterName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraSpellChecker1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl10.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmReportWizard_Fill_Panel.SuspendLayout()
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcWizard.SuspendLayout()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.rdoDocumentManager)
        Me.UltraTabPageControl3.Controls.Add(Me.pnlExistingLetter)
        Me.UltraTabPageControl3.Controls.Add(Me.rdoExistingLetter)
        Me.UltraTabPageControl3.Controls.Add(Me.pnlNewDefinition)
        Me.UltraTabPageControl3.Controls.Add(Me.rdoNewLetter)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraLabel4)
        Me.UltraTabPageControl3.Controls.Add(Me.PictureBox1)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1098, 435)
        '
        'rdoDocumentManager
        '
        Me.rdoDocumentManager.AutoSize = True
        Me.rdoDocumentManager.BackColor = System.Drawing.Color.Transparent
        Me.rdoDocumentManager.Location = New System.Drawing.Point(77, 249)
        Me.rdoDocumentManager.Name = "rdoDocumentManager"
        Me.rdoDocumentManager.Size = New System.Drawing.Size(226, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDocumentManager, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDocumentManager.TabIndex = 36
        Me.rdoDocumentManager.Text = "Use definition saved in document manager"
        Me.rdoDocumentManager.UseVisualStyleBackColor = False
        '
        'pnlExistingLetter
        '
        Me.pnlExistingLetter.Controls.Add(Me.btnExistingLetter)
        Me.pnlExistingLetter.Controls.Add(Me.txtExistingLetter)
        Me.pnlExistingLetter.Location = New System.Drawing.Point(93, 312)
        Me.pnlExistingLetter.Name = "pnlExistingLetter"
        Me.pnlExistingLetter.Size = New System.Drawing.Size(544, 30)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlExistingLetter, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlExistingLetter.TabIndex = 28
        Me.pnlExistingLetter.Visible = False
        '
        'btnExistingLetter
        '
        Me.btnExistingLetter.Location = New System.Drawing.Point(505, 2)
        Me.btnExistingLetter.Name = "btnExistingLetter"
        Me.btnExistingLetter.Size = New System.Drawing.Size(31, 23)
        Me.btnExistingLetter.TabIndex = 28
        Me.btnExistingLetter.Text = "...."
        '
        'txtExistingLetter
        '
        Me.txtExistingLetter.Location = New System.Drawing.Point(3, 3)
        Me.txtExistingLetter.Name = "txtExistingLetter"
        Me.txtExistingLetter.Size = New System.Drawing.Size(498, 21)
        Me.txtExistingLetter.TabIndex = 27
        '
        'rdoExistingLetter
        '
        Me.rdoExistingLetter.AutoSize = True
        Me.rdoExistingLetter.BackColor = System.Drawing.Color.Transparent
        Me.rdoExistingLetter.Location = New System.Drawing.Point(77, 289)
        Me.rdoExistingLetter.Name = "rdoExistingLetter"
        Me.rdoExistingLetter.Size = New System.Drawing.Size(171, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoExistingLetter, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExistingLetter.TabIndex = 27
        Me.rdoExistingLetter.Text = "Use an existing letter definition."
        Me.rdoExistingLetter.UseVisualStyleBackColor = False
        '
        'pnlNewDefinition
        '
        Me.pnlNewDefinition.Controls.Add(Me.rdoPreset)
        Me.pnlNewDefinition.Controls.Add(Me.rdoDataField)
        Me.pnlNewDefinition.Location = New System.Drawing.Point(93, 169)
        Me.pnlNewDefinition.Name = "pnlNewDefinition"
        Me.pnlNewDefinition.Size = New System.Drawing.Size(362, 58)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlNewDefinition, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlNewDefinition.TabIndex = 26
        '
        'rdoPreset
        '
        Me.rdoPreset.AutoSize = True
        Me.rdoPreset.BackColor = System.Drawing.Color.Transparent
        Me.rdoPreset.Location = New System.Drawing.Point(3, 1)
        Me.rdoPreset.Name = "rdoPreset"
        Me.rdoPreset.Size = New System.Drawing.Size(319, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoPreset, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoPreset.TabIndex = 23
        Me.rdoPreset.Text = "Select one of the pre-defined addresses for this data selection."
        Me.rdoPreset.UseVisualStyleBackColor = False
        '
        'rdoDataField
        '
        Me.rdoDataField.AutoSize = True
        Me.rdoDataField.BackColor = System.Drawing.Color.Transparent
        Me.rdoDataField.Checked = True
        Me.rdoDataField.Location = New System.Drawing.Point(3, 26)
        Me.rdoDataField.Name = "rdoDataField"
        Me.rdoDataField.Size = New System.Drawing.Size(264, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDataField, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDataField.TabIndex = 24
        Me.rdoDataField.TabStop = True
        Me.rdoDataField.Text = "Select Address details from the selected data fields"
        Me.rdoDataField.UseVisualStyleBackColor = False
        '
        'rdoNewLetter
        '
        Me.rdoNewLetter.AutoSize = True
        Me.rdoNewLetter.BackColor = System.Drawing.Color.Transparent
        Me.rdoNewLetter.Checked = True
        Me.rdoNewLetter.Location = New System.Drawing.Point(77, 137)
        Me.rdoNewLetter.Name = "rdoNewLetter"
        Me.rdoNewLetter.Size = New System.Drawing.Size(162, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoNewLetter, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoNewLetter.TabIndex = 25
        Me.rdoNewLetter.TabStop = True
        Me.rdoNewLetter.Text = "Create a new letter definition."
        Me.rdoNewLetter.UseVisualStyleBackColor = False
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(63, 27)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(447, 82)
        Me.UltraLabel4.TabIndex = 7
        Me.UltraLabel4.Text = "Welcome to the Tortenix Letter Wizard.   This wizard will help you design your le" & _
            "tters.  Use the Navigate buttons to move through the options."
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'UltraTabPageControl16
        '
        Me.UltraTabPageControl16.Controls.Add(Me.PictureBox12)
        Me.UltraTabPageControl16.Controls.Add(Me.DocumentDefinitions)
        Me.UltraTabPageControl16.Controls.Add(Me.UltraLabel19)
        Me.UltraTabPageControl16.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl16.Name = "UltraTabPageControl16"
        Me.UltraTabPageControl16.Size = New System.Drawing.Size(1098, 435)
        '
        'PictureBox12
        '
        Me.PictureBox12.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox12.Image = CType(resources.GetObject("PictureBox12.Image"), System.Drawing.Image)
        Me.PictureBox12.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox12, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox12.TabIndex = 46
        Me.PictureBox12.TabStop = False
        '
        'DocumentDefinitions
        '
        Me.DocumentDefinitions.Location = New System.Drawing.Point(76, 68)
        Me.DocumentDefinitions.Name = "DocumentDefinitions"
        Me.DocumentDefinitions.Size = New System.Drawing.Size(654, 269)
        Me.DocumentDefinitions.TabIndex = 13
        '
        'UltraLabel19
        '
        Me.UltraLabel19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel19.Location = New System.Drawing.Point(64, 24)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel19.TabIndex = 12
        Me.UltraLabel19.Text = "Select Document Definition"
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.chkIncludeJobTitle)
        Me.UltraTabPageControl9.Controls.Add(Me.chkCombineCountyPostCode)
        Me.UltraTabPageControl9.Controls.Add(Me.chkIncludeCountry)
        Me.UltraTabPageControl9.Controls.Add(Me.lblPredefinedAddress)
        Me.UltraTabPageControl9.Controls.Add(Me.dgPredefinedAddresses)
        Me.UltraTabPageControl9.Controls.Add(Me.UltraLabel22)
        Me.UltraTabPageControl9.Controls.Add(Me.PictureBox2)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(1098, 435)
        '
        'chkIncludeJobTitle
        '
        Me.chkIncludeJobTitle.Checked = True
        Me.chkIncludeJobTitle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeJobTitle.Location = New System.Drawing.Point(434, 279)
        Me.chkIncludeJobTitle.Name = "chkIncludeJobTitle"
        Me.chkIncludeJobTitle.Size = New System.Drawing.Size(120, 20)
        Me.chkIncludeJobTitle.TabIndex = 51
        Me.chkIncludeJobTitle.Text = "Include Job Title"
        '
        'chkCombineCountyPostCode
        '
        Me.chkCombineCountyPostCode.Checked = True
        Me.chkCombineCountyPostCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCombineCountyPostCode.Location = New System.Drawing.Point(434, 207)
        Me.chkCombineCountyPostCode.Name = "chkCombineCountyPostCode"
        Me.chkCombineCountyPostCode.Size = New System.Drawing.Size(244, 20)
        Me.chkCombineCountyPostCode.TabIndex = 50
        Me.chkCombineCountyPostCode.Text = "Place Postcode on same line as County"
        '
        'chkIncludeCountry
        '
        Me.chkIncludeCountry.Location = New System.Drawing.Point(434, 243)
        Me.chkIncludeCountry.Name = "chkIncludeCountry"
        Me.chkIncludeCountry.Size = New System.Drawing.Size(120, 20)
        Me.chkIncludeCountry.TabIndex = 49
        Me.chkIncludeCountry.Text = "Include Country"
        '
        'lblPredefinedAddress
        '
        Me.lblPredefinedAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lblPredefinedAddress.Location = New System.Drawing.Point(434, 79)
        Me.lblPredefinedAddress.Name = "lblPredefinedAddress"
        Me.lblPredefinedAddress.Size = New System.Drawing.Size(319, 62)
        Me.lblPredefinedAddress.TabIndex = 48
        '
        'dgPredefinedAddresses
        '
        Me.dgPredefinedAddresses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        UltraGridBand1.Header.Caption = "Available Fields"
        Me.dgPredefinedAddresses.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgPredefinedAddresses.Location = New System.Drawing.Point(77, 79)
        Me.dgPredefinedAddresses.Name = "dgPredefinedAddresses"
        Me.dgPredefinedAddresses.Size = New System.Drawing.Size(317, 337)
        Me.dgPredefinedAddresses.TabIndex = 47
        Me.dgPredefinedAddresses.Text = "Select Address"
        '
        'UltraLabel22
        '
        Me.UltraLabel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel22.Location = New System.Drawing.Point(63, 27)
        Me.UltraLabel22.Name = "UltraLabel22"
        Me.UltraLabel22.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel22.TabIndex = 46
        Me.UltraLabel22.Text = "Pre-defined Name and Address Details"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox2.TabIndex = 45
        Me.PictureBox2.TabStop = False
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.AnalysisFieldSelect)
        Me.UltraTabPageControl5.Controls.Add(Me.lblAddressBlock)
        Me.UltraTabPageControl5.Controls.Add(Me.PictureBox5)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(1098, 435)
        '
        'AnalysisFieldSelect
        '
        Me.AnalysisFieldSelect.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AnalysisFieldSelect.BackColor = System.Drawing.Color.Transparent
        Me.AnalysisFieldSelect.FieldSelectMode = Tortenix.Insight.AnalysisFieldSelect.FieldSelectModeEnum.NameAndAddress
        Me.AnalysisFieldSelect.Location = New System.Drawing.Point(74, 72)
        Me.AnalysisFieldSelect.Name = "AnalysisFieldSelect"
        Me.AnalysisFieldSelect.Size = New System.Drawing.Size(703, 351)
        Me.AnalysisFieldSelect.TabIndex = 21
        '
        'lblAddressBlock
        '
        Me.lblAddressBlock.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddressBlock.Location = New System.Drawing.Point(64, 24)
        Me.lblAddressBlock.Name = "lblAddressBlock"
        Me.lblAddressBlock.Size = New System.Drawing.Size(393, 38)
        Me.lblAddressBlock.TabIndex = 16
        Me.lblAddressBlock.Text = "Name and Address Details"
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox5.TabIndex = 15
        Me.PictureBox5.TabStop = False
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.pnlLetterGroup)
        Me.UltraTabPageControl8.Controls.Add(Me.rdoByGroup)
        Me.UltraTabPageControl8.Controls.Add(Me.rdoEachRecord)
        Me.UltraTabPageControl8.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl8.Controls.Add(Me.PictureBox3)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(1098, 435)
        '
        'pnlLetterGroup
        '
        Me.pnlLetterGroup.BackColor = System.Drawing.Color.Transparent
        Me.pnlLetterGroup.Controls.Add(Me.tvAvailableGroups)
        Me.pnlLetterGroup.Controls.Add(Me.UltraLabel15)
        Me.pnlLetterGroup.Controls.Add(Me.btnAddGroup)
        Me.pnlLetterGroup.Controls.Add(Me.btnGroupDown)
        Me.pnlLetterGroup.Controls.Add(Me.btnAddGroupAll)
        Me.pnlLetterGroup.Controls.Add(Me.btnGroupUp)
        Me.pnlLetterGroup.Controls.Add(Me.btnRemoveGroup)
        Me.pnlLetterGroup.Controls.Add(Me.UltraLabel8)
        Me.pnlLetterGroup.Controls.Add(Me.btnRemoveGroupAll)
        Me.pnlLetterGroup.Controls.Add(Me.tvSelectedGroups)
        Me.pnlLetterGroup.Controls.Add(Me.UltraLabel9)
        Me.pnlLetterGroup.Enabled = False
        Me.pnlLetterGroup.Location = New System.Drawing.Point(266, 99)
        Me.pnlLetterGroup.Name = "pnlLetterGroup"
        Me.pnlLetterGroup.Size = New System.Drawing.Size(513, 329)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlLetterGroup, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlLetterGroup.TabIndex = 47
        Me.pnlLetterGroup.Visible = False
        '
        'tvAvailableGroups
        '
        Me.tvAvailableGroups.Location = New System.Drawing.Point(3, 35)
        Me.tvAvailableGroups.Name = "tvAvailableGroups"
        Me.tvAvailableGroups.Size = New System.Drawing.Size(208, 240)
        Me.tvAvailableGroups.TabIndex = 40
        '
        'UltraLabel15
        '
        Me.UltraLabel15.Location = New System.Drawing.Point(3, 281)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(474, 41)
        Me.UltraLabel15.TabIndex = 46
        Me.UltraLabel15.Text = resources.GetString("UltraLabel15.Text")
        '
        'btnAddGroup
        '
        Me.btnAddGroup.Location = New System.Drawing.Point(214, 55)
        Me.btnAddGroup.Name = "btnAddGroup"
        Me.btnAddGroup.Size = New System.Drawing.Size(45, 23)
        Me.btnAddGroup.TabIndex = 36
        Me.btnAddGroup.Text = ">"
        '
        'btnGroupDown
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnGroupDown.Appearance = Appearance1
        Me.btnGroupDown.AutoSize = True
        Me.btnGroupDown.Location = New System.Drawing.Point(452, 6)
        Me.btnGroupDown.Name = "btnGroupDown"
        Me.btnGroupDown.Size = New System.Drawing.Size(26, 26)
        Me.btnGroupDown.TabIndex = 45
        '
        'btnAddGroupAll
        '
        Me.btnAddGroupAll.Location = New System.Drawing.Point(214, 84)
        Me.btnAddGroupAll.Name = "btnAddGroupAll"
        Me.btnAddGroupAll.Size = New System.Drawing.Size(45, 23)
        Me.btnAddGroupAll.TabIndex = 37
        Me.btnAddGroupAll.Text = ">>"
        '
        'btnGroupUp
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnGroupUp.Appearance = Appearance2
        Me.btnGroupUp.AutoSize = True
        Me.btnGroupUp.Location = New System.Drawing.Point(419, 6)
        Me.btnGroupUp.Name = "btnGroupUp"
        Me.btnGroupUp.Size = New System.Drawing.Size(26, 26)
        Me.btnGroupUp.TabIndex = 44
        '
        'btnRemoveGroup
        '
        Me.btnRemoveGroup.Location = New System.Drawing.Point(216, 120)
        Me.btnRemoveGroup.Name = "btnRemoveGroup"
        Me.btnRemoveGroup.Size = New System.Drawing.Size(43, 23)
        Me.btnRemoveGroup.TabIndex = 38
        Me.btnRemoveGroup.Text = "<"
        '
        'UltraLabel8
        '
        Appearance3.TextVAlignAsString = "Bottom"
        Me.UltraLabel8.Appearance = Appearance3
        Me.UltraLabel8.Location = New System.Drawing.Point(270, 6)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel8.TabIndex = 43
        Me.UltraLabel8.Text = "Group By:"
        '
        'btnRemoveGroupAll
        '
        Me.btnRemoveGroupAll.Location = New System.Drawing.Point(216, 149)
        Me.btnRemoveGroupAll.Name = "btnRemoveGroupAll"
        Me.btnRemoveGroupAll.Size = New System.Drawing.Size(43, 23)
        Me.btnRemoveGroupAll.TabIndex = 39
        Me.btnRemoveGroupAll.Text = "<<"
        '
        'tvSelectedGroups
        '
        Me.tvSelectedGroups.Location = New System.Drawing.Point(269, 35)
        Me.tvSelectedGroups.Name = "tvSelectedGroups"
        Me.tvSelectedGroups.Size = New System.Drawing.Size(208, 240)
        Me.tvSelectedGroups.TabIndex = 42
        '
        'UltraLabel9
        '
        Appearance4.TextVAlignAsString = "Bottom"
        Me.UltraLabel9.Appearance = Appearance4
        Me.UltraLabel9.Location = New System.Drawing.Point(3, 6)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(141, 23)
        Me.UltraLabel9.TabIndex = 41
        Me.UltraLabel9.Text = "Available Columns:"
        '
        'rdoByGroup
        '
        Me.rdoByGroup.AutoSize = True
        Me.rdoByGroup.BackColor = System.Drawing.Color.Transparent
        Me.rdoByGroup.Location = New System.Drawing.Point(68, 111)
        Me.rdoByGroup.Name = "rdoByGroup"
        Me.rdoByGroup.Size = New System.Drawing.Size(175, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByGroup, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoByGroup.TabIndex = 49
        Me.rdoByGroup.Text = "When a Column Value changes"
        Me.rdoByGroup.UseVisualStyleBackColor = False
        '
        'rdoEachRecord
        '
        Me.rdoEachRecord.AutoSize = True
        Me.rdoEachRecord.BackColor = System.Drawing.Color.Transparent
        Me.rdoEachRecord.Checked = True
        Me.rdoEachRecord.Location = New System.Drawing.Point(68, 86)
        Me.rdoEachRecord.Name = "rdoEachRecord"
        Me.rdoEachRecord.Size = New System.Drawing.Size(157, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoEachRecord, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEachRecord.TabIndex = 48
        Me.rdoEachRecord.TabStop = True
        Me.rdoEachRecord.Text = "New Letter for each Record"
        Me.rdoEachRecord.UseVisualStyleBackColor = False
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(64, 27)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel1.TabIndex = 35
        Me.UltraLabel1.Text = "Define when a New Letter is Produced"
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox3.TabIndex = 34
        Me.PictureBox3.TabStop = False
        '
        'UltraTabPageControl15
        '
        Me.UltraTabPageControl15.Controls.Add(Me.AnalysisFieldSelectOrderBy)
        Me.UltraTabPageControl15.Controls.Add(Me.UltraLabel18)
        Me.UltraTabPageControl15.Controls.Add(Me.PictureBox11)
        Me.UltraTabPageControl15.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl15.Name = "UltraTabPageControl15"
        Me.UltraTabPageControl15.Size = New System.Drawing.Size(1098, 439)
        '
        'AnalysisFieldSelectOrderBy
        '
        Me.AnalysisFieldSelectOrderBy.BackColor = System.Drawing.Color.Transparent
        Me.AnalysisFieldSelectOrderBy.FieldSelectMode = Tortenix.Insight.AnalysisFieldSelect.FieldSelectModeEnum.OrderBy
        Me.AnalysisFieldSelectOrderBy.Location = New System.Drawing.Point(64, 72)
        Me.AnalysisFieldSelectOrderBy.Name = "AnalysisFieldSelectOrderBy"
        Me.AnalysisFieldSelectOrderBy.Size = New System.Drawing.Size(543, 287)
        Me.AnalysisFieldSelectOrderBy.TabIndex = 51
        '
        'UltraLabel18
        '
        Me.UltraLabel18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel18.Location = New System.Drawing.Point(64, 27)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel18.TabIndex = 37
        Me.UltraLabel18.Text = "Select the Sort Order for your Letters"
        '
        'PictureBox11
        '
        Me.PictureBox11.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox11.Image = CType(resources.GetObject("PictureBox11.Image"), System.Drawing.Image)
        Me.PictureBox11.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox11, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox11.TabIndex = 36
        Me.PictureBox11.TabStop = False
        '
        'UltraTabPageControl13
        '
        Me.UltraTabPageControl13.Controls.Add(Me.AnalysisFieldSelectSection)
        Me.UltraTabPageControl13.Controls.Add(Me.UltraLabel13)
        Me.UltraTabPageControl13.Controls.Add(Me.PictureBox9)
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(1098, 439)
        '
        'AnalysisFieldSelectSection
        '
        Me.AnalysisFieldSelectSection.BackColor = System.Drawing.Color.Transparent
        Me.AnalysisFieldSelectSection.FieldSelectMode = Tortenix.Insight.AnalysisFieldSelect.FieldSelectModeEnum.DataFields
        Me.AnalysisFieldSelectSection.Location = New System.Drawing.Point(64, 71)
        Me.AnalysisFieldSelectSection.Name = "AnalysisFieldSelectSection"
        Me.AnalysisFieldSelectSection.Size = New System.Drawing.Size(703, 295)
        Me.AnalysisFieldSelectSection.TabIndex = 21
        '
        'UltraLabel13
        '
        Me.UltraLabel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel13.Location = New System.Drawing.Point(64, 27)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel13.TabIndex = 20
        Me.UltraLabel13.Text = "Identify each Letter"
        '
        'PictureBox9
        '
        Me.PictureBox9.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox9, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox9.TabIndex = 19
        Me.PictureBox9.TabStop = False
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.txtLetterContent)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel2)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel6)
        Me.UltraTabPageControl6.Controls.Add(Me.PictureBox6)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(1098, 439)
        '
        'txtLetterContent
        '
        Me.txtLetterContent.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLetterContent.Location = New System.Drawing.Point(64, 92)
        Me.txtLetterContent.Multiline = True
        Me.txtLetterContent.Name = "txtLetterContent"
        Me.txtLetterContent.Size = New System.Drawing.Size(992, 302)
        Me.txtLetterContent.TabIndex = 21
        '
        'UltraLabel2
        '
        Appearance5.TextHAlignAsString = "Left"
        Me.UltraLabel2.Appearance = Appearance5
        Me.UltraLabel2.Location = New System.Drawing.Point(64, 68)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(84, 17)
        Me.UltraLabel2.TabIndex = 20
        Me.UltraLabel2.Text = "Letter Body:"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.Location = New System.Drawing.Point(64, 27)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel6.TabIndex = 18
        Me.UltraLabel6.Text = "Enter the Letter Body Content"
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox6.TabIndex = 17
        Me.PictureBox6.TabStop = False
        '
        'UltraTabPageControl14
        '
        Me.UltraTabPageControl14.Controls.Add(Me.DocumentDefinitionTemplates)
        Me.UltraTabPageControl14.Controls.Add(Me.rdoDocumentDefinitionTemplates)
        Me.UltraTabPageControl14.Controls.Add(Me.rdoTemplate)
        Me.UltraTabPageControl14.Controls.Add(Me.rdoNoTemplate)
        Me.UltraTabPageControl14.Controls.Add(Me.pnlTemplate)
        Me.UltraTabPageControl14.Controls.Add(Me.UltraLabel14)
        Me.UltraTabPageControl14.Controls.Add(Me.PictureBox10)
        Me.UltraTabPageControl14.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl14.Name = "UltraTabPageControl14"
        Me.UltraTabPageControl14.Size = New System.Drawing.Size(1098, 439)
        '
        'DocumentDefinitionTemplates
        '
        Me.DocumentDefinitionTemplates.Location = New System.Drawing.Point(360, 133)
        Me.DocumentDefinitionTemplates.Name = "DocumentDefinitionTemplates"
        Me.DocumentDefinitionTemplates.Size = New System.Drawing.Size(654, 269)
        Me.DocumentDefinitionTemplates.TabIndex = 53
        Me.DocumentDefinitionTemplates.Visible = False
        '
        'rdoDocumentDefinitionTemplates
        '
        Me.rdoDocumentDefinitionTemplates.AutoSize = True
        Me.rdoDocumentDefinitionTemplates.BackColor = System.Drawing.Color.Transparent
        Me.rdoDocumentDefinitionTemplates.Location = New System.Drawing.Point(66, 133)
        Me.rdoDocumentDefinitionTemplates.Name = "rdoDocumentDefinitionTemplates"
        Me.rdoDocumentDefinitionTemplates.Size = New System.Drawing.Size(226, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDocumentDefinitionTemplates, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDocumentDefinitionTemplates.TabIndex = 52
        Me.rdoDocumentDefinitionTemplates.Text = "Use definition saved in document manager"
        Me.rdoDocumentDefinitionTemplates.UseVisualStyleBackColor = False
        '
        'rdoTemplate
        '
        Me.rdoTemplate.AutoSize = True
        Me.rdoTemplate.BackColor = System.Drawing.Color.Transparent
        Me.rdoTemplate.Location = New System.Drawing.Point(66, 171)
        Me.rdoTemplate.Name = "rdoTemplate"
        Me.rdoTemplate.Size = New System.Drawing.Size(107, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoTemplate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoTemplate.TabIndex = 51
        Me.rdoTemplate.Text = "Apply a Template"
        Me.rdoTemplate.UseVisualStyleBackColor = False
        '
        'rdoNoTemplate
        '
        Me.rdoNoTemplate.AutoSize = True
        Me.rdoNoTemplate.BackColor = System.Drawing.Color.Transparent
        Me.rdoNoTemplate.Checked = True
        Me.rdoNoTemplate.Location = New System.Drawing.Point(66, 98)
        Me.rdoNoTemplate.Name = "rdoNoTemplate"
        Me.rdoNoTemplate.Size = New System.Drawing.Size(134, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoNoTemplate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoNoTemplate.TabIndex = 50
        Me.rdoNoTemplate.TabStop = True
        Me.rdoNoTemplate.Text = "Don't apply a Template"
        Me.rdoNoTemplate.UseVisualStyleBackColor = False
        '
        'pnlTemplate
        '
        Me.pnlTemplate.BackColor = System.Drawing.Color.Transparent
        Me.pnlTemplate.Controls.Add(Me.btnTemplate)
        Me.pnlTemplate.Controls.Add(Me.txtTemplate)
        Me.pnlTemplate.Controls.Add(Me.UltraLabel16)
        Me.pnlTemplate.Location = New System.Drawing.Point(77, 198)
        Me.pnlTemplate.Name = "pnlTemplate"
        Me.pnlTemplate.Size = New System.Drawing.Size(619, 40)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlTemplate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlTemplate.TabIndex = 25
        Me.pnlTemplate.Visible = False
        '
        'btnTemplate
        '
        Me.btnTemplate.Location = New System.Drawing.Point(569, 2)
        Me.btnTemplate.Name = "btnTemplate"
        Me.btnTemplate.Size = New System.Drawing.Size(31, 23)
        Me.btnTemplate.TabIndex = 25
        Me.btnTemplate.Text = "...."
        '
        'txtTemplate
        '
        Me.txtTemplate.Location = New System.Drawing.Point(68, 3)
        Me.txtTemplate.Name = "txtTemplate"
        Me.txtTemplate.Size = New System.Drawing.Size(498, 21)
        Me.txtTemplate.TabIndex = 24
        '
        'UltraLabel16
        '
        Appearance6.TextHAlignAsString = "Right"
        Appearance6.TextVAlignAsString = "Middle"
        Me.UltraLabel16.Appearance = Appearance6
        Me.UltraLabel16.Location = New System.Drawing.Point(2, 3)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(57, 23)
        Me.UltraLabel16.TabIndex = 23
        Me.UltraLabel16.Text = "Template:"
        '
        'UltraLabel14
        '
        Me.UltraLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel14.Location = New System.Drawing.Point(64, 27)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel14.TabIndex = 22
        Me.UltraLabel14.Text = "Apply a Template"
        '
        'PictureBox10
        '
        Me.PictureBox10.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox10, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox10.TabIndex = 21
        Me.PictureBox10.TabStop = False
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Controls.Add(Me.pnlSection)
        Me.UltraTabPageControl11.Controls.Add(Me.chkAllowPublish)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel12)
        Me.UltraTabPageControl11.Controls.Add(Me.PictureBox8)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(1098, 439)
        '
        'pnlSection
        '
        Me.pnlSection.BackColor = System.Drawing.Color.Transparent
        Me.pnlSection.Controls.Add(Me.cboEmail)
        Me.pnlSection.Controls.Add(Me.UltraLabel7)
        Me.pnlSection.Location = New System.Drawing.Point(57, 156)
        Me.pnlSection.Name = "pnlSection"
        Me.pnlSection.Size = New System.Drawing.Size(472, 59)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlSection, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlSection.TabIndex = 51
        Me.pnlSection.Visible = False
        '
        'cboEmail
        '
        Me.cboEmail.LimitToList = True
        Me.cboEmail.Location = New System.Drawing.Point(149, 4)
        Me.cboEmail.Name = "cboEmail"
        Me.cboEmail.Size = New System.Drawing.Size(280, 22)
        Me.cboEmail.TabIndex = 49
        '
        'UltraLabel7
        '
        Appearance7.TextHAlignAsString = "Right"
        Appearance7.TextVAlignAsString = "Middle"
        Me.UltraLabel7.Appearance = Appearance7
        Me.UltraLabel7.Location = New System.Drawing.Point(7, 3)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(137, 23)
        Me.UltraLabel7.TabIndex = 50
        Me.UltraLabel7.Text = "Email Address Column:"
        '
        'chkAllowPublish
        '
        Me.chkAllowPublish.Location = New System.Drawing.Point(64, 104)
        Me.chkAllowPublish.Name = "chkAllowPublish"
        Me.chkAllowPublish.Size = New System.Drawing.Size(444, 20)
        Me.chkAllowPublish.TabIndex = 21
        Me.chkAllowPublish.Text = "Allow Letters to be Published via Email"
        '
        'UltraLabel12
        '
        Me.UltraLabel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel12.Location = New System.Drawing.Point(64, 27)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel12.TabIndex = 20
        Me.UltraLabel12.Text = "Enter the Publish Details"
        '
        'PictureBox8
        '
        Me.PictureBox8.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox8, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox8.TabIndex = 19
        Me.PictureBox8.TabStop = False
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.txtLetterName)
        Me.UltraTabPageControl4.Controls.Add(Me.lblLetterName)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl4.Controls.Add(Me.PictureBox4)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1098, 439)
        '
        'txtLetterName
        '
        Me.txtLetterName.Location = New System.Drawing.Point(163, 165)
        Me.txtLetterName.Name = "txtLetterName"
        Me.txtLetterName.Size = New System.Drawing.Size(346, 21)
        Me.txtLetterName.TabIndex = 26
        '
        'lblLetterName
        '
        Appearance8.TextHAlignAsString = "Right"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblLetterName.Appearance = Appearance8
        Me.lblLetterName.Location = New System.Drawing.Point(77, 165)
        Me.lblLetterName.Name = "lblLetterName"
        Me.lblLetterName.Size = New System.Drawing.Size(80, 23)
        Me.lblLetterName.TabIndex = 25
        Me.lblLetterName.Text = "Letter Name:"
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel11.Location = New System.Drawing.Point(95, 92)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(347, 53)
        Me.UltraLabel11.TabIndex = 14
        Me.UltraLabel11.Text = "Click on the Create Letters button on the Tool Ribbon above to create your letter" & _
            "s."
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(70, 30)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(341, 78)
        Me.UltraLabel5.TabIndex = 7
        Me.UltraLabel5.Text = "The Wizard now has all the information it requires to create your letters"
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(30, 30)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox4.TabIndex = 6
        Me.PictureBox4.TabStop = False
        '
        'UltraSpellChecker1
        '
        Me.UltraSpellChecker1.ContainingControl = Me
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.UltraLabel3)
        Me.UltraTabPageControl10.Controls.Add(Me.UltraLabel10)
        Me.UltraTabPageControl10.Controls.Add(Me.PictureBox7)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(787, 428)
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Location = New System.Drawing.Point(0, 0)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel3.TabIndex = 0
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Location = New System.Drawing.Point(0, 0)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel10.TabIndex = 1
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox7, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox7.TabIndex = 19
        Me.PictureBox7.TabStop = False
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(787, 420)
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(766, 396)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(766, 396)
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(766, 396)
        '
        'frmReportWizard_Fill_Panel
        '
        Me.frmReportWizard_Fill_Panel.Controls.Add(Me.tcWizard)
        Me.frmReportWizard_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmReportWizard_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmReportWizard_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.frmReportWizard_Fill_Panel.Name = "frmReportWizard_Fill_Panel"
        Me.frmReportWizard_Fill_Panel.Size = New System.Drawing.Size(1098, 435)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmReportWizard_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmReportWizard_Fill_Panel.TabIndex = 0
        '
        'tcWizard
        '
        Me.tcWizard.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl4)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl5)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl6)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl3)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl9)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl8)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl11)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl13)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl14)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl15)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl16)
        Me.tcWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcWizard.Location = New System.Drawing.Point(0, 0)
        Me.tcWizard.Name = "tcWizard"
        Me.tcWizard.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcWizard.Size = New System.Drawing.Size(1098, 435)
        Me.tcWizard.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        Me.tcWizard.TabIndex = 0
        UltraTab1.Key = "Welcome"
        UltraTab1.TabPage = Me.UltraTabPageControl3
        UltraTab1.Text = "Welcome"
        UltraTab2.Key = "DocumentDefinition"
        UltraTab2.TabPage = Me.UltraTabPageControl16
        UltraTab2.Text = "DocumentDefinition"
        UltraTab3.Key = "CommunicationInfo"
        UltraTab3.TabPage = Me.UltraTabPageControl9
        UltraTab3.Text = "CommunicationInfo"
        UltraTab4.Key = "NameAddressInfo"
        UltraTab4.TabPage = Me.UltraTabPageControl5
        UltraTab4.Text = "NameAddressInfo"
        UltraTab5.Key = "LetterGroup"
        UltraTab5.TabPage = Me.UltraTabPageControl8
        UltraTab5.Text = "LetterGroup"
        UltraTab6.Key = "OrderBy"
        UltraTab6.TabPage = Me.UltraTabPageControl15
        UltraTab6.Text = "OrderBy"
        UltraTab7.Key = "Section"
        UltraTab7.TabPage = Me.UltraTabPageControl13
        UltraTab7.Text = "Section"
        UltraTab8.Key = "LetterContent"
        UltraTab8.TabPage = Me.UltraTabPageControl6
        UltraTab8.Text = "LetterContent"
        UltraTab9.Key = "Template"
        UltraTab9.TabPage = Me.UltraTabPageControl14
        UltraTab9.Text = "Template"
        UltraTab10.Key = "Publish"
        UltraTab10.TabPage = Me.UltraTabPageControl11
        UltraTab10.Text = "Publish Details"
        UltraTab11.Key = "Finish"
        UltraTab11.TabPage = Me.UltraTabPageControl4
        UltraTab11.Text = "Finish"
        Me.tcWizard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab7, UltraTab8, UltraTab9, UltraTab10, UltraTab11})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1098, 435)
        '
        '_frmReportWizard_Toolbars_Dock_Area_Left
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmReportWizard_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Name = "_frmReportWizard_Toolbars_Dock_Area_Left"
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 435)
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
        RibbonGroup8.Caption = "Letters"
        PopupMenuTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        PopupMenuTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup8.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool2})
        RibbonGroup10.Caption = "Create"
        ButtonTool13.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool13})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2, RibbonGroup8, RibbonGroup10})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        ButtonTool16.SharedPropsInternal.AppearancesLarge.Appearance = Appearance9
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        ButtonTool16.SharedPropsInternal.AppearancesSmall.Appearance = Appearance10
        ButtonTool16.SharedPropsInternal.Caption = "Create Letters"
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        ButtonTool14.SharedPropsInternal.AppearancesLarge.Appearance = Appearance11
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        ButtonTool14.SharedPropsInternal.AppearancesSmall.Appearance = Appearance12
        ButtonTool14.SharedPropsInternal.Caption = "Quit"
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        ButtonTool15.SharedPropsInternal.AppearancesLarge.Appearance = Appearance13
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        ButtonTool15.SharedPropsInternal.AppearancesSmall.Appearance = Appearance14
        ButtonTool15.SharedPropsInternal.Caption = "Previous"
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        ButtonTool17.SharedPropsInternal.AppearancesLarge.Appearance = Appearance15
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        ButtonTool17.SharedPropsInternal.AppearancesSmall.Appearance = Appearance16
        ButtonTool17.SharedPropsInternal.Caption = "Next"
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        PopupMenuTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance17
        Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        PopupMenuTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance18
        PopupMenuTool3.SharedPropsInternal.Caption = "Insert Data Field"
        Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        PopupMenuTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance19
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        PopupMenuTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance20
        PopupMenuTool4.SharedPropsInternal.Caption = "Insert Special Field"
        Appearance21.Image = Global.Tortenix.Insight.My.Resources.Resources.CheckSpelling32
        ButtonTool18.SharedPropsInternal.AppearancesLarge.Appearance = Appearance21
        ButtonTool18.SharedPropsInternal.Caption = "Spelling"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool16, ButtonTool14, ButtonTool15, ButtonTool17, PopupMenuTool3, PopupMenuTool4, ButtonTool18})
        '
        '_frmReportWizard_Toolbars_Dock_Area_Right
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmReportWizard_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1098, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Name = "_frmReportWizard_Toolbars_Dock_Area_Right"
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 435)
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
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1098, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmReportWizard_Toolbars_Dock_Area_Bottom
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 597)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Name = "_frmReportWizard_Toolbars_Dock_Area_Bottom"
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1098, 0)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'RibbonExtender
        '
        Me.RibbonExtender.ExtendCoreHelp = False
        Me.RibbonExtender.ExtendHelp = True
        Me.RibbonExtender.ExtendSupportTickets = False
        Me.RibbonExtender.ParentToolbarManager = Me.tbManager
        '
        'frmLetterWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1098, 597)
        Me.Controls.Add(Me.frmReportWizard_Fill_Panel)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLetterWizard"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Letter Wizard"
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmReportWizard_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        Me.pnlExistingLetter.ResumeLayout(False)
        Me.pnlExistingLetter.PerformLayout()
        CType(Me.txtExistingLetter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNewDefinition.ResumeLayout(False)
        Me.pnlNewDefinition.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl16.ResumeLayout(False)
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl9.ResumeLayout(False)
        CType(Me.chkIncludeJobTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCombineCountyPostCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeCountry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgPredefinedAddresses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl5.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.UltraTabPageControl8.PerformLayout()
        Me.pnlLetterGroup.ResumeLayout(False)
        Me.pnlLetterGroup.PerformLayout()
        CType(Me.tvAvailableGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvSelectedGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl15.ResumeLayout(False)
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl13.ResumeLayout(False)
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        CType(Me.txtLetterContent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl14.ResumeLayout(False)
        Me.UltraTabPageControl14.PerformLayout()
        Me.pnlTemplate.ResumeLayout(False)
        Me.pnlTemplate.PerformLayout()
        CType(Me.txtTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl11.ResumeLayout(False)
        Me.pnlSection.ResumeLayout(False)
        Me.pnlSection.PerformLayout()
        CType(Me.cboEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowPublish, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl4.PerformLayout()
        CType(Me.txtLetterName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraSpellChecker1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl10.ResumeLayout(False)
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmReportWizard_Fill_Panel.ResumeLayout(False)
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcWizard.ResumeLayout(False)
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
