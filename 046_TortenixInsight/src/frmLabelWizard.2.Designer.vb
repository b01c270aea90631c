Partial Class frmLabelWizard
    Inherits Tortenix.CoreV4.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLabelWizard))
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Tab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Tab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab12 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab13 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateLabels")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAs")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Navigate")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateLabels")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAs")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.AnalysisFieldSelectOrderBy = New Tortenix.Insight.AnalysisFieldSelect()
        Me.UltraLabel25 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraCheckEditor1 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraCheckEditor2 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraCheckEditor3 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel40 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGrid1 = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraLabel41 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.AnalysisFieldSelect1 = New Tortenix.Insight.AnalysisFieldSelect()
        Me.UltraLabel28 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.UltraLabel29 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraButton2 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton3 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton4 = New Infragistics.Win.Misc.UltraButton()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.UltraNumericEditor1 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel30 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel31 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraNumericEditor2 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel32 = New Infragistics.Win.Misc.UltraLabel()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.UltraNumericEditor3 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel33 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel34 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraNumericEditor4 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel35 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraNumericEditor5 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel36 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel37 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraNumericEditor6 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.UltraNumericEditor7 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel38 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel39 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraNumericEditor8 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraTabPageControl13 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel26 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel27 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.rdoDocumentManager = New System.Windows.Forms.RadioButton()
        Me.rdoNewDefinition = New System.Windows.Forms.RadioButton()
        Me.pnlExistingDefinition = New System.Windows.Forms.Panel()
        Me.btnExistingDefinition = New Infragistics.Win.Misc.UltraButton()
        Me.txtExistingDefinition = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.rdoExistingDefinition = New System.Windows.Forms.RadioButton()
        Me.pnlNewDefinition = New System.Windows.Forms.Panel()
        Me.rdoPreset = New System.Windows.Forms.RadioButton()
        Me.rdoDataField = New System.Windows.Forms.RadioButton()
        Me.txtDefinitionName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl14 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.DocumentDefinitions = New Tortenix.CoreV4.DocumentDefinitions()
        Me.UltraLabel20 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkIncludeJobTitle = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCombineCountyPostCode = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkIncludeCountry = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblPredefinedAddress = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.dgPredefinedAddresses = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.AnalysisFieldSelect = New Tortenix.Insight.AnalysisFieldSelect()
        Me.lblAddressBlock = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtAppearance = New Infragistics.Win.Misc.UltraLabel()
        Me.btnLabelColour = New Infragistics.Win.Misc.UltraButton()
        Me.btnLabelFont = New Infragistics.Win.Misc.UltraButton()
        Me.btnLabelBackColour = New Infragistics.Win.Misc.UltraButton()
        Me.cboLabelStyle = New System.Windows.Forms.ComboBox()
        Me.txtLabelPageLeftMargin = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel23 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel24 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtLabelPageTopMargin = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel21 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboLabelPageSize = New System.Windows.Forms.ComboBox()
        Me.txtLabelsLeftMargin = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtLabelsTopMargin = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtLabelFirstRow = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtLabelFirstColumn = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.txtHorizontalPitch = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtVirticalPitch = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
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
        Me._frmReportWizard_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmReportWizard_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmReportWizard_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.RibbonExtender = New Tortenix.CoreV4.RibbonExtender(Me.components)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl8.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl12.SuspendLayout()
        CType(Me.UltraCheckEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraCheckEditor2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraCheckEditor3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl10.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl11.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.UltraNumericEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraNumericEditor2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraNumericEditor3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraNumericEditor4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraNumericEditor5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraNumericEditor6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraNumericEditor7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraNumericEditor8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl9.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.pnlExistingDefinition.SuspendLayout()
        CType(Me.txtExistingDefinition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNewDefinition.SuspendLayout()
        CType(Me.txtDefinitionName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl14.SuspendLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.chkIncludeJobTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCombineCountyPostCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgPredefinedAddresses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl7.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtLabelPageLeftMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLabelPageTopMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLabelsLeftMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLabelsTopMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLabelFirstRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLabelFirstColumn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHorizontalPitch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVirticalPitch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl6.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmReportWizard_Fill_Panel.SuspendLayout()
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcWizard.SuspendLayout()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.AnalysisFieldSelectOrderBy)
        Me.UltraTabPageControl8.Controls.Add(Me.UltraLabel25)
        Me.UltraTabPageControl8.Controls.Add(Me.PictureBox6)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(774, 398)
        '
        'AnalysisFieldSelectOrderBy
        '
        Me.AnalysisFieldSelectOrderBy.BackColor = System.Drawing.Color.Transparent
        Me.AnalysisFieldSelectOrderBy.FieldSelectMode = Tortenix.Insight.AnalysisFieldSelect.FieldSelectModeEnum.OrderBy
        Me.AnalysisFieldSelectOrderBy.Location = New System.Drawing.Point(64, 80)
        Me.AnalysisFieldSelectOrderBy.Name = "AnalysisFieldSelectOrderBy"
        Me.AnalysisFieldSelectOrderBy.Size = New System.Drawing.Size(678, 287)
        Me.AnalysisFieldSelectOrderBy.TabIndex = 6
        '
        'UltraLabel25
        '
        Me.UltraLabel25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel25.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel25.Name = "UltraLabel25"
        Me.UltraLabel25.Size = New System.Drawing.Size(447, 49)
        Me.UltraLabel25.TabIndex = 5
        Me.UltraLabel25.Text = "Select the Sort Order for your labels "
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(24, 25)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(34, 38)
        Me.PictureBox6.TabIndex = 4
        Me.PictureBox6.TabStop = False
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Controls.Add(Me.UltraCheckEditor1)
        Me.UltraTabPageControl12.Controls.Add(Me.UltraCheckEditor2)
        Me.UltraTabPageControl12.Controls.Add(Me.UltraCheckEditor3)
        Me.UltraTabPageControl12.Controls.Add(Me.UltraLabel40)
        Me.UltraTabPageControl12.Controls.Add(Me.UltraGrid1)
        Me.UltraTabPageControl12.Controls.Add(Me.UltraLabel41)
        Me.UltraTabPageControl12.Controls.Add(Me.PictureBox10)
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(774, 398)
        '
        'UltraCheckEditor1
        '
        Me.UltraCheckEditor1.Checked = True
        Me.UltraCheckEditor1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UltraCheckEditor1.Location = New System.Drawing.Point(448, 149)
        Me.UltraCheckEditor1.Name = "UltraCheckEditor1"
        Me.UltraCheckEditor1.Size = New System.Drawing.Size(120, 20)
        Me.UltraCheckEditor1.TabIndex = 44
        Me.UltraCheckEditor1.Text = "Include Job Title"
        '
        'UltraCheckEditor2
        '
        Me.UltraCheckEditor2.Checked = True
        Me.UltraCheckEditor2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UltraCheckEditor2.Location = New System.Drawing.Point(448, 77)
        Me.UltraCheckEditor2.Name = "UltraCheckEditor2"
        Me.UltraCheckEditor2.Size = New System.Drawing.Size(244, 20)
        Me.UltraCheckEditor2.TabIndex = 43
        Me.UltraCheckEditor2.Text = "Place Postcode on same line as County"
        '
        'UltraCheckEditor3
        '
        Me.UltraCheckEditor3.Location = New System.Drawing.Point(448, 113)
        Me.UltraCheckEditor3.Name = "UltraCheckEditor3"
        Me.UltraCheckEditor3.Size = New System.Drawing.Size(120, 20)
        Me.UltraCheckEditor3.TabIndex = 42
        Me.UltraCheckEditor3.Text = "Include Country"
        '
        'UltraLabel40
        '
        Me.UltraLabel40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.UltraLabel40.Location = New System.Drawing.Point(448, 175)
        Me.UltraLabel40.Name = "UltraLabel40"
        Me.UltraLabel40.Size = New System.Drawing.Size(310, 93)
        Me.UltraLabel40.TabIndex = 41
        '
        'UltraGrid1
        '
        Me.UltraGrid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        UltraGridBand1.Header.Caption = "Available Fields"
        Me.UltraGrid1.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.UltraGrid1.Location = New System.Drawing.Point(64, 77)
        Me.UltraGrid1.Name = "UltraGrid1"
        Me.UltraGrid1.Size = New System.Drawing.Size(378, 348)
        Me.UltraGrid1.TabIndex = 40
        Me.UltraGrid1.Text = "Select Address"
        '
        'UltraLabel41
        '
        Me.UltraLabel41.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel41.Location = New System.Drawing.Point(64, 24)
        Me.UltraLabel41.Name = "UltraLabel41"
        Me.UltraLabel41.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel41.TabIndex = 18
        Me.UltraLabel41.Text = "Pre-defined Name and Address Details"
        '
        'PictureBox10
        '
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(34, 38)
        Me.PictureBox10.TabIndex = 17
        Me.PictureBox10.TabStop = False
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.AnalysisFieldSelect1)
        Me.UltraTabPageControl10.Controls.Add(Me.UltraLabel28)
        Me.UltraTabPageControl10.Controls.Add(Me.PictureBox9)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(774, 398)
        '
        'AnalysisFieldSelect1
        '
        Me.AnalysisFieldSelect1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AnalysisFieldSelect1.BackColor = System.Drawing.Color.Transparent
        Me.AnalysisFieldSelect1.FieldSelectMode = Tortenix.Insight.AnalysisFieldSelect.FieldSelectModeEnum.NameAndAddress
        Me.AnalysisFieldSelect1.Location = New System.Drawing.Point(76, 71)
        Me.AnalysisFieldSelect1.Name = "AnalysisFieldSelect1"
        Me.AnalysisFieldSelect1.Size = New System.Drawing.Size(690, 350)
        Me.AnalysisFieldSelect1.TabIndex = 21
        '
        'UltraLabel28
        '
        Me.UltraLabel28.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel28.Location = New System.Drawing.Point(64, 24)
        Me.UltraLabel28.Name = "UltraLabel28"
        Me.UltraLabel28.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel28.TabIndex = 16
        Me.UltraLabel28.Text = "Name and Address Details"
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(34, 38)
        Me.PictureBox9.TabIndex = 15
        Me.PictureBox9.TabStop = False
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Controls.Add(Me.GroupBox2)
        Me.UltraTabPageControl11.Controls.Add(Me.ComboBox1)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraNumericEditor1)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel30)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel31)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraNumericEditor2)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel32)
        Me.UltraTabPageControl11.Controls.Add(Me.ComboBox2)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraNumericEditor3)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel33)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel34)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraNumericEditor4)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel35)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraNumericEditor5)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel36)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel37)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraNumericEditor6)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel19)
        Me.UltraTabPageControl11.Controls.Add(Me.PictureBox3)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraNumericEditor7)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel38)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel39)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraNumericEditor8)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(774, 398)
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.UltraLabel29)
        Me.GroupBox2.Controls.Add(Me.UltraButton2)
        Me.GroupBox2.Controls.Add(Me.UltraButton3)
        Me.GroupBox2.Controls.Add(Me.UltraButton4)
        Me.GroupBox2.Location = New System.Drawing.Point(407, 95)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(292, 145)
        Me.GroupBox2.TabIndex = 53
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Appearance"
        '
        'UltraLabel29
        '
        Appearance68.TextHAlignAsString = "Left"
        Appearance68.TextVAlignAsString = "Top"
        Me.UltraLabel29.Appearance = Appearance68
        Me.UltraLabel29.Location = New System.Drawing.Point(12, 24)
        Me.UltraLabel29.Name = "UltraLabel29"
        Me.UltraLabel29.Size = New System.Drawing.Size(173, 98)
        Me.UltraLabel29.TabIndex = 25
        Me.UltraLabel29.Text = "Click on the Font and colour buttons to change the Appearance of the labels."
        Me.UltraLabel29.UseAppStyling = False
        '
        'UltraButton2
        '
        Me.UltraButton2.Location = New System.Drawing.Point(191, 24)
        Me.UltraButton2.Name = "UltraButton2"
        Me.UltraButton2.Size = New System.Drawing.Size(87, 23)
        Me.UltraButton2.TabIndex = 27
        Me.UltraButton2.Text = "Fore Colour"
        '
        'UltraButton3
        '
        Me.UltraButton3.Location = New System.Drawing.Point(191, 81)
        Me.UltraButton3.Name = "UltraButton3"
        Me.UltraButton3.Size = New System.Drawing.Size(87, 23)
        Me.UltraButton3.TabIndex = 28
        Me.UltraButton3.Text = "Font"
        '
        'UltraButton4
        '
        Me.UltraButton4.Location = New System.Drawing.Point(191, 53)
        Me.UltraButton4.Name = "UltraButton4"
        Me.UltraButton4.Size = New System.Drawing.Size(87, 23)
        Me.UltraButton4.TabIndex = 29
        Me.UltraButton4.Text = "Back Colour"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(190, 100)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(186, 21)
        Me.ComboBox1.TabIndex = 52
        '
        'UltraNumericEditor1
        '
        Me.UltraNumericEditor1.Location = New System.Drawing.Point(190, 176)
        Me.UltraNumericEditor1.MaskInput = "nnn.nn"
        Me.UltraNumericEditor1.MaxValue = 1000
        Me.UltraNumericEditor1.MinValue = 0
        Me.UltraNumericEditor1.Name = "UltraNumericEditor1"
        Me.UltraNumericEditor1.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.UltraNumericEditor1.Size = New System.Drawing.Size(50, 21)
        Me.UltraNumericEditor1.TabIndex = 48
        Me.UltraNumericEditor1.Value = 7.0R
        '
        'UltraLabel30
        '
        Appearance70.TextHAlignAsString = "Right"
        Appearance70.TextVAlignAsString = "Middle"
        Me.UltraLabel30.Appearance = Appearance70
        Me.UltraLabel30.Location = New System.Drawing.Point(53, 176)
        Me.UltraLabel30.Name = "UltraLabel30"
        Me.UltraLabel30.Size = New System.Drawing.Size(131, 23)
        Me.UltraLabel30.TabIndex = 49
        Me.UltraLabel30.Text = "Page Left Margin:"
        '
        'UltraLabel31
        '
        Appearance71.TextHAlignAsString = "Right"
        Appearance71.TextVAlignAsString = "Middle"
        Me.UltraLabel31.Appearance = Appearance71
        Me.UltraLabel31.Location = New System.Drawing.Point(30, 203)
        Me.UltraLabel31.Name = "UltraLabel31"
        Me.UltraLabel31.Size = New System.Drawing.Size(154, 23)
        Me.UltraLabel31.TabIndex = 51
        Me.UltraLabel31.Text = "Page Top Margin:"
        '
        'UltraNumericEditor2
        '
        Me.UltraNumericEditor2.Location = New System.Drawing.Point(190, 203)
        Me.UltraNumericEditor2.MaskInput = "nnn.nn"
        Me.UltraNumericEditor2.MaxValue = 1000
        Me.UltraNumericEditor2.MinValue = 0
        Me.UltraNumericEditor2.Name = "UltraNumericEditor2"
        Me.UltraNumericEditor2.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.UltraNumericEditor2.Size = New System.Drawing.Size(50, 21)
        Me.UltraNumericEditor2.TabIndex = 50
        Me.UltraNumericEditor2.Value = 15.0R
        '
        'UltraLabel32
        '
        Appearance76.TextHAlignAsString = "Right"
        Appearance76.TextVAlignAsString = "Middle"
        Me.UltraLabel32.Appearance = Appearance76
        Me.UltraLabel32.Location = New System.Drawing.Point(97, 131)
        Me.UltraLabel32.Name = "UltraLabel32"
        Me.UltraLabel32.Size = New System.Drawing.Size(87, 23)
        Me.UltraLabel32.TabIndex = 45
        Me.UltraLabel32.Text = "Page Size:"
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(190, 131)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(141, 21)
        Me.ComboBox2.TabIndex = 44
        Me.ComboBox2.Text = "A4"
        '
        'UltraNumericEditor3
        '
        Me.UltraNumericEditor3.Location = New System.Drawing.Point(190, 313)
        Me.UltraNumericEditor3.MaskInput = "nnn.nn"
        Me.UltraNumericEditor3.MaxValue = 100
        Me.UltraNumericEditor3.MinValue = 0
        Me.UltraNumericEditor3.Name = "UltraNumericEditor3"
        Me.UltraNumericEditor3.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.UltraNumericEditor3.Size = New System.Drawing.Size(50, 21)
        Me.UltraNumericEditor3.TabIndex = 36
        Me.UltraNumericEditor3.Value = 3.0R
        '
        'UltraLabel33
        '
        Appearance72.TextHAlignAsString = "Right"
        Appearance72.TextVAlignAsString = "Middle"
        Me.UltraLabel33.Appearance = Appearance72
        Me.UltraLabel33.Location = New System.Drawing.Point(53, 313)
        Me.UltraLabel33.Name = "UltraLabel33"
        Me.UltraLabel33.Size = New System.Drawing.Size(131, 23)
        Me.UltraLabel33.TabIndex = 37
        Me.UltraLabel33.Text = "Labels Left Margin:"
        '
        'UltraLabel34
        '
        Appearance73.TextHAlignAsString = "Right"
        Appearance73.TextVAlignAsString = "Middle"
        Me.UltraLabel34.Appearance = Appearance73
        Me.UltraLabel34.Location = New System.Drawing.Point(30, 340)
        Me.UltraLabel34.Name = "UltraLabel34"
        Me.UltraLabel34.Size = New System.Drawing.Size(154, 23)
        Me.UltraLabel34.TabIndex = 39
        Me.UltraLabel34.Text = "Labels Top Margin:"
        '
        'UltraNumericEditor4
        '
        Me.UltraNumericEditor4.Location = New System.Drawing.Point(190, 340)
        Me.UltraNumericEditor4.MaskInput = "nnn.nn"
        Me.UltraNumericEditor4.MaxValue = 1100
        Me.UltraNumericEditor4.MinValue = 0
        Me.UltraNumericEditor4.Name = "UltraNumericEditor4"
        Me.UltraNumericEditor4.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.UltraNumericEditor4.Size = New System.Drawing.Size(50, 21)
        Me.UltraNumericEditor4.TabIndex = 38
        Me.UltraNumericEditor4.Value = 3.0R
        '
        'UltraLabel35
        '
        Appearance74.TextHAlignAsString = "Right"
        Appearance74.TextVAlignAsString = "Middle"
        Me.UltraLabel35.Appearance = Appearance74
        Me.UltraLabel35.Location = New System.Drawing.Point(97, 102)
        Me.UltraLabel35.Name = "UltraLabel35"
        Me.UltraLabel35.Size = New System.Drawing.Size(87, 23)
        Me.UltraLabel35.TabIndex = 35
        Me.UltraLabel35.Text = "Label Style:"
        '
        'UltraNumericEditor5
        '
        Me.UltraNumericEditor5.Location = New System.Drawing.Point(407, 280)
        Me.UltraNumericEditor5.MaskInput = "nnn"
        Me.UltraNumericEditor5.MaxValue = 20
        Me.UltraNumericEditor5.MinValue = 1
        Me.UltraNumericEditor5.Name = "UltraNumericEditor5"
        Me.UltraNumericEditor5.Size = New System.Drawing.Size(50, 21)
        Me.UltraNumericEditor5.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.UltraNumericEditor5.TabIndex = 30
        Me.UltraNumericEditor5.Value = 1
        '
        'UltraLabel36
        '
        Appearance75.TextHAlignAsString = "Right"
        Appearance75.TextVAlignAsString = "Middle"
        Me.UltraLabel36.Appearance = Appearance75
        Me.UltraLabel36.Location = New System.Drawing.Point(314, 280)
        Me.UltraLabel36.Name = "UltraLabel36"
        Me.UltraLabel36.Size = New System.Drawing.Size(87, 23)
        Me.UltraLabel36.TabIndex = 31
        Me.UltraLabel36.Text = "First Row:"
        '
        'UltraLabel37
        '
        Appearance77.TextHAlignAsString = "Right"
        Appearance77.TextVAlignAsString = "Middle"
        Me.UltraLabel37.Appearance = Appearance77
        Me.UltraLabel37.Location = New System.Drawing.Point(314, 307)
        Me.UltraLabel37.Name = "UltraLabel37"
        Me.UltraLabel37.Size = New System.Drawing.Size(87, 23)
        Me.UltraLabel37.TabIndex = 33
        Me.UltraLabel37.Text = "First Column:"
        '
        'UltraNumericEditor6
        '
        Me.UltraNumericEditor6.Location = New System.Drawing.Point(407, 307)
        Me.UltraNumericEditor6.MaskInput = "nnn"
        Me.UltraNumericEditor6.MaxValue = 10
        Me.UltraNumericEditor6.MinValue = 1
        Me.UltraNumericEditor6.Name = "UltraNumericEditor6"
        Me.UltraNumericEditor6.Size = New System.Drawing.Size(50, 21)
        Me.UltraNumericEditor6.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.UltraNumericEditor6.TabIndex = 32
        Me.UltraNumericEditor6.Value = 1
        '
        'UltraLabel19
        '
        Me.UltraLabel19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel19.Location = New System.Drawing.Point(64, 24)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(578, 38)
        Me.UltraLabel19.TabIndex = 22
        Me.UltraLabel19.Text = "Select the style of label."
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(34, 38)
        Me.PictureBox3.TabIndex = 21
        Me.PictureBox3.TabStop = False
        '
        'UltraNumericEditor7
        '
        Me.UltraNumericEditor7.Location = New System.Drawing.Point(190, 251)
        Me.UltraNumericEditor7.MaskInput = "nnn.nn"
        Me.UltraNumericEditor7.MaxValue = 800
        Me.UltraNumericEditor7.MinValue = 1
        Me.UltraNumericEditor7.Name = "UltraNumericEditor7"
        Me.UltraNumericEditor7.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.UltraNumericEditor7.Size = New System.Drawing.Size(50, 21)
        Me.UltraNumericEditor7.TabIndex = 17
        Me.UltraNumericEditor7.Value = 66.0R
        '
        'UltraLabel38
        '
        Appearance78.TextHAlignAsString = "Right"
        Appearance78.TextVAlignAsString = "Middle"
        Me.UltraLabel38.Appearance = Appearance78
        Me.UltraLabel38.Location = New System.Drawing.Point(97, 251)
        Me.UltraLabel38.Name = "UltraLabel38"
        Me.UltraLabel38.Size = New System.Drawing.Size(87, 23)
        Me.UltraLabel38.TabIndex = 18
        Me.UltraLabel38.Text = "Horizontal Pitch:"
        '
        'UltraLabel39
        '
        Appearance79.TextHAlignAsString = "Right"
        Appearance79.TextVAlignAsString = "Middle"
        Me.UltraLabel39.Appearance = Appearance79
        Me.UltraLabel39.Location = New System.Drawing.Point(97, 278)
        Me.UltraLabel39.Name = "UltraLabel39"
        Me.UltraLabel39.Size = New System.Drawing.Size(87, 23)
        Me.UltraLabel39.TabIndex = 20
        Me.UltraLabel39.Text = "Virtical Pitch:"
        '
        'UltraNumericEditor8
        '
        Me.UltraNumericEditor8.Location = New System.Drawing.Point(190, 278)
        Me.UltraNumericEditor8.MaskInput = "nnn.nn"
        Me.UltraNumericEditor8.MaxValue = 1000
        Me.UltraNumericEditor8.MinValue = 1
        Me.UltraNumericEditor8.Name = "UltraNumericEditor8"
        Me.UltraNumericEditor8.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.UltraNumericEditor8.Size = New System.Drawing.Size(50, 21)
        Me.UltraNumericEditor8.TabIndex = 19
        Me.UltraNumericEditor8.Value = 38.0R
        '
        'UltraTabPageControl13
        '
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(774, 398)
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.UltraLabel26)
        Me.UltraTabPageControl9.Controls.Add(Me.UltraLabel27)
        Me.UltraTabPageControl9.Controls.Add(Me.PictureBox8)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(774, 398)
        '
        'UltraLabel26
        '
        Me.UltraLabel26.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel26.Location = New System.Drawing.Point(78, 93)
        Me.UltraLabel26.Name = "UltraLabel26"
        Me.UltraLabel26.Size = New System.Drawing.Size(347, 53)
        Me.UltraLabel26.TabIndex = 13
        Me.UltraLabel26.Text = "Click on the Create Labels button on the Tool Ribbon above to create your labels."
        '
        'UltraLabel27
        '
        Me.UltraLabel27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel27.Location = New System.Drawing.Point(70, 30)
        Me.UltraLabel27.Name = "UltraLabel27"
        Me.UltraLabel27.Size = New System.Drawing.Size(341, 57)
        Me.UltraLabel27.TabIndex = 7
        Me.UltraLabel27.Text = "The Wizard now has all the information it requires to create your labels"
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(30, 30)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(34, 38)
        Me.PictureBox8.TabIndex = 6
        Me.PictureBox8.TabStop = False
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.rdoDocumentManager)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoNewDefinition)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlExistingDefinition)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExistingDefinition)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlNewDefinition)
        Me.UltraTabPageControl1.Controls.Add(Me.txtDefinitionName)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel10)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel4)
        Me.UltraTabPageControl1.Controls.Add(Me.PictureBox1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(774, 398)
        '
        'rdoDocumentManager
        '
        Me.rdoDocumentManager.AutoSize = True
        Me.rdoDocumentManager.BackColor = System.Drawing.Color.Transparent
        Me.rdoDocumentManager.Location = New System.Drawing.Point(178, 265)
        Me.rdoDocumentManager.Name = "rdoDocumentManager"
        Me.rdoDocumentManager.Size = New System.Drawing.Size(226, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDocumentManager, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDocumentManager.TabIndex = 36
        Me.rdoDocumentManager.Text = "Use definition saved in document manager"
        Me.rdoDocumentManager.UseVisualStyleBackColor = False
        '
        'rdoNewDefinition
        '
        Me.rdoNewDefinition.AutoSize = True
        Me.rdoNewDefinition.BackColor = System.Drawing.Color.Transparent
        Me.rdoNewDefinition.Checked = True
        Me.rdoNewDefinition.Location = New System.Drawing.Point(178, 167)
        Me.rdoNewDefinition.Name = "rdoNewDefinition"
        Me.rdoNewDefinition.Size = New System.Drawing.Size(161, 17)
        Me.rdoNewDefinition.TabIndex = 31
        Me.rdoNewDefinition.TabStop = True
        Me.rdoNewDefinition.Text = "Create a new label definition."
        Me.rdoNewDefinition.UseVisualStyleBackColor = True
        '
        'pnlExistingDefinition
        '
        Me.pnlExistingDefinition.BackColor = System.Drawing.Color.Transparent
        Me.pnlExistingDefinition.Controls.Add(Me.btnExistingDefinition)
        Me.pnlExistingDefinition.Controls.Add(Me.txtExistingDefinition)
        Me.pnlExistingDefinition.Location = New System.Drawing.Point(194, 323)
        Me.pnlExistingDefinition.Name = "pnlExistingDefinition"
        Me.pnlExistingDefinition.Size = New System.Drawing.Size(544, 30)
        Me.pnlExistingDefinition.TabIndex = 30
        Me.pnlExistingDefinition.Visible = False
        '
        'btnExistingDefinition
        '
        Me.btnExistingDefinition.Location = New System.Drawing.Point(505, 2)
        Me.btnExistingDefinition.Name = "btnExistingDefinition"
        Me.btnExistingDefinition.Size = New System.Drawing.Size(31, 23)
        Me.btnExistingDefinition.TabIndex = 28
        Me.btnExistingDefinition.Text = "...."
        '
        'txtExistingDefinition
        '
        Me.txtExistingDefinition.Location = New System.Drawing.Point(3, 3)
        Me.txtExistingDefinition.Name = "txtExistingDefinition"
        Me.txtExistingDefinition.Size = New System.Drawing.Size(498, 21)
        Me.txtExistingDefinition.TabIndex = 27
        '
        'rdoExistingDefinition
        '
        Me.rdoExistingDefinition.AutoSize = True
        Me.rdoExistingDefinition.BackColor = System.Drawing.Color.Transparent
        Me.rdoExistingDefinition.Location = New System.Drawing.Point(178, 300)
        Me.rdoExistingDefinition.Name = "rdoExistingDefinition"
        Me.rdoExistingDefinition.Size = New System.Drawing.Size(170, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoExistingDefinition, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExistingDefinition.TabIndex = 29
        Me.rdoExistingDefinition.Text = "Use an existing label definition."
        Me.rdoExistingDefinition.UseVisualStyleBackColor = False
        '
        'pnlNewDefinition
        '
        Me.pnlNewDefinition.BackColor = System.Drawing.Color.Transparent
        Me.pnlNewDefinition.Controls.Add(Me.rdoPreset)
        Me.pnlNewDefinition.Controls.Add(Me.rdoDataField)
        Me.pnlNewDefinition.Location = New System.Drawing.Point(194, 192)
        Me.pnlNewDefinition.Name = "pnlNewDefinition"
        Me.pnlNewDefinition.Size = New System.Drawing.Size(355, 58)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlNewDefinition, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlNewDefinition.TabIndex = 25
        '
        'rdoPreset
        '
        Me.rdoPreset.AutoSize = True
        Me.rdoPreset.Checked = True
        Me.rdoPreset.Location = New System.Drawing.Point(2, 3)
        Me.rdoPreset.Name = "rdoPreset"
        Me.rdoPreset.Size = New System.Drawing.Size(319, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoPreset, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoPreset.TabIndex = 21
        Me.rdoPreset.TabStop = True
        Me.rdoPreset.Text = "Select one of the pre-defined addresses for this data selection."
        Me.rdoPreset.UseVisualStyleBackColor = False
        '
        'rdoDataField
        '
        Me.rdoDataField.AutoSize = True
        Me.rdoDataField.Location = New System.Drawing.Point(3, 26)
        Me.rdoDataField.Name = "rdoDataField"
        Me.rdoDataField.Size = New System.Drawing.Size(264, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDataField, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDataField.TabIndex = 22
        Me.rdoDataField.Text = "Select Address details from the selected data fields"
        Me.rdoDataField.UseVisualStyleBackColor = False
        '
        'txtDefinitionName
        '
        Me.txtDefinitionName.Location = New System.Drawing.Point(178, 127)
        Me.txtDefinitionName.Name = "txtDefinitionName"
        Me.txtDefinitionName.Size = New System.Drawing.Size(466, 21)
        Me.txtDefinitionName.TabIndex = 24
        Me.txtDefinitionName.Text = "MyLabelDefinition"
        '
        'UltraLabel10
        '
        Appearance80.TextHAlignAsString = "Right"
        Appearance80.TextVAlignAsString = "Middle"
        Me.UltraLabel10.Appearance = Appearance80
        Me.UltraLabel10.Location = New System.Drawing.Point(37, 127)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(135, 23)
        Me.UltraLabel10.TabIndex = 23
        Me.UltraLabel10.Text = "Label Definition Name:"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(64, 24)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(447, 82)
        Me.UltraLabel4.TabIndex = 5
        Me.UltraLabel4.Text = "Welcome to the Tortenix Label Wizard.   This wizard will help you design your labe" & _
            "ls.  Use the Navigate buttons to move through the options."
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'UltraTabPageControl14
        '
        Me.UltraTabPageControl14.Controls.Add(Me.PictureBox11)
        Me.UltraTabPageControl14.Controls.Add(Me.DocumentDefinitions)
        Me.UltraTabPageControl14.Controls.Add(Me.UltraLabel20)
        Me.UltraTabPageControl14.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl14.Name = "UltraTabPageControl14"
        Me.UltraTabPageControl14.Size = New System.Drawing.Size(774, 398)
        '
        'PictureBox11
        '
        Me.PictureBox11.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox11.Image = CType(resources.GetObject("PictureBox11.Image"), System.Drawing.Image)
        Me.PictureBox11.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox11, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox11.TabIndex = 18
        Me.PictureBox11.TabStop = False
        '
        'DocumentDefinitions
        '
        Me.DocumentDefinitions.Location = New System.Drawing.Point(76, 68)
        Me.DocumentDefinitions.Name = "DocumentDefinitions"
        Me.DocumentDefinitions.Size = New System.Drawing.Size(654, 269)
        Me.DocumentDefinitions.TabIndex = 13
        '
        'UltraLabel20
        '
        Me.UltraLabel20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel20.Location = New System.Drawing.Point(64, 24)
        Me.UltraLabel20.Name = "UltraLabel20"
        Me.UltraLabel20.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel20.TabIndex = 12
        Me.UltraLabel20.Text = "Select Document Definition"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.chkIncludeJobTitle)
        Me.UltraTabPageControl2.Controls.Add(Me.chkCombineCountyPostCode)
        Me.UltraTabPageControl2.Controls.Add(Me.chkIncludeCountry)
        Me.UltraTabPageControl2.Controls.Add(Me.lblPredefinedAddress)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel22)
        Me.UltraTabPageControl2.Controls.Add(Me.PictureBox2)
        Me.UltraTabPageControl2.Controls.Add(Me.dgPredefinedAddresses)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(774, 398)
        '
        'chkIncludeJobTitle
        '
        Me.chkIncludeJobTitle.Checked = True
        Me.chkIncludeJobTitle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeJobTitle.Location = New System.Drawing.Point(448, 149)
        Me.chkIncludeJobTitle.Name = "chkIncludeJobTitle"
        Me.chkIncludeJobTitle.Size = New System.Drawing.Size(120, 20)
        Me.chkIncludeJobTitle.TabIndex = 44
        Me.chkIncludeJobTitle.Text = "Include Job Title"
        '
        'chkCombineCountyPostCode
        '
        Me.chkCombineCountyPostCode.Checked = True
        Me.chkCombineCountyPostCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCombineCountyPostCode.Location = New System.Drawing.Point(448, 77)
        Me.chkCombineCountyPostCode.Name = "chkCombineCountyPostCode"
        Me.chkCombineCountyPostCode.Size = New System.Drawing.Size(244, 20)
        Me.chkCombineCountyPostCode.TabIndex = 43
        Me.chkCombineCountyPostCode.Text = "Place Postcode on same line as County"
        '
        'chkIncludeCountry
        '
        Me.chkIncludeCountry.Location = New System.Drawing.Point(448, 113)
        Me.chkIncludeCountry.Name = "chkIncludeCountry"
        Me.chkIncludeCountry.Size = New System.Drawing.Size(120, 20)
        Me.chkIncludeCountry.TabIndex = 42
        Me.chkIncludeCountry.Text = "Include Country"
        '
        'lblPredefinedAddress
        '
        Me.lblPredefinedAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lblPredefinedAddress.Location = New System.Drawing.Point(448, 175)
        Me.lblPredefinedAddress.Name = "lblPredefinedAddress"
        Me.lblPredefinedAddress.Size = New System.Drawing.Size(310, 93)
        Me.lblPredefinedAddress.TabIndex = 41
        '
        'UltraLabel22
        '
        Me.UltraLabel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel22.Location = New System.Drawing.Point(64, 24)
        Me.UltraLabel22.Name = "UltraLabel22"
        Me.UltraLabel22.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel22.TabIndex = 18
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
        Me.PictureBox2.TabIndex = 17
        Me.PictureBox2.TabStop = False
        '
        'dgPredefinedAddresses
        '
        Me.dgPredefinedAddresses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        UltraGridBand2.Header.Caption = "Available Fields"
        Me.dgPredefinedAddresses.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgPredefinedAddresses.Location = New System.Drawing.Point(64, 77)
        Me.dgPredefinedAddresses.Name = "dgPredefinedAddresses"
        Me.dgPredefinedAddresses.Size = New System.Drawing.Size(378, 288)
        Me.dgPredefinedAddresses.TabIndex = 40
        Me.dgPredefinedAddresses.Text = "Select Address"
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.AnalysisFieldSelect)
        Me.UltraTabPageControl5.Controls.Add(Me.lblAddressBlock)
        Me.UltraTabPageControl5.Controls.Add(Me.PictureBox5)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(774, 398)
        '
        'AnalysisFieldSelect
        '
        Me.AnalysisFieldSelect.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AnalysisFieldSelect.BackColor = System.Drawing.Color.Transparent
        Me.AnalysisFieldSelect.FieldSelectMode = Tortenix.Insight.AnalysisFieldSelect.FieldSelectModeEnum.NameAndAddress
        Me.AnalysisFieldSelect.Location = New System.Drawing.Point(76, 71)
        Me.AnalysisFieldSelect.Name = "AnalysisFieldSelect"
        Me.AnalysisFieldSelect.Size = New System.Drawing.Size(694, 305)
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
        Me.PictureBox5.TabIndex = 15
        Me.PictureBox5.TabStop = False
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl7.Controls.Add(Me.cboLabelStyle)
        Me.UltraTabPageControl7.Controls.Add(Me.txtLabelPageLeftMargin)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraLabel23)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraLabel24)
        Me.UltraTabPageControl7.Controls.Add(Me.txtLabelPageTopMargin)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraLabel21)
        Me.UltraTabPageControl7.Controls.Add(Me.cboLabelPageSize)
        Me.UltraTabPageControl7.Controls.Add(Me.txtLabelsLeftMargin)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraLabel17)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraLabel18)
        Me.UltraTabPageControl7.Controls.Add(Me.txtLabelsTopMargin)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraLabel16)
        Me.UltraTabPageControl7.Controls.Add(Me.txtLabelFirstRow)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraLabel14)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraLabel15)
        Me.UltraTabPageControl7.Controls.Add(Me.txtLabelFirstColumn)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraLabel9)
        Me.UltraTabPageControl7.Controls.Add(Me.PictureBox7)
        Me.UltraTabPageControl7.Controls.Add(Me.txtHorizontalPitch)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraLabel7)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraLabel8)
        Me.UltraTabPageControl7.Controls.Add(Me.txtVirticalPitch)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(774, 398)
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txtAppearance)
        Me.GroupBox1.Controls.Add(Me.btnLabelColour)
        Me.GroupBox1.Controls.Add(Me.btnLabelFont)
        Me.GroupBox1.Controls.Add(Me.btnLabelBackColour)
        Me.GroupBox1.Location = New System.Drawing.Point(407, 95)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(292, 145)
        Me.GroupBox1.TabIndex = 53
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Appearance"
        '
        'txtAppearance
        '
        Appearance23.TextHAlignAsString = "Left"
        Appearance23.TextVAlignAsString = "Top"
        Me.txtAppearance.Appearance = Appearance23
        Me.txtAppearance.Location = New System.Drawing.Point(12, 24)
        Me.txtAppearance.Name = "txtAppearance"
        Me.txtAppearance.Size = New System.Drawing.Size(173, 98)
        Me.txtAppearance.TabIndex = 25
        Me.txtAppearance.Text = "Click on the Font and colour buttons to change the Appearance of the labels."
        Me.txtAppearance.UseAppStyling = False
        '
        'btnLabelColour
        '
        Me.btnLabelColour.Location = New System.Drawing.Point(191, 24)
        Me.btnLabelColour.Name = "btnLabelColour"
        Me.btnLabelColour.Size = New System.Drawing.Size(87, 23)
        Me.btnLabelColour.TabIndex = 27
        Me.btnLabelColour.Text = "Fore Colour"
        '
        'btnLabelFont
        '
        Me.btnLabelFont.Location = New System.Drawing.Point(191, 81)
        Me.btnLabelFont.Name = "btnLabelFont"
        Me.btnLabelFont.Size = New System.Drawing.Size(87, 23)
        Me.btnLabelFont.TabIndex = 28
        Me.btnLabelFont.Text = "Font"
        '
        'btnLabelBackColour
        '
        Me.btnLabelBackColour.Location = New System.Drawing.Point(191, 53)
        Me.btnLabelBackColour.Name = "btnLabelBackColour"
        Me.btnLabelBackColour.Size = New System.Drawing.Size(87, 23)
        Me.btnLabelBackColour.TabIndex = 29
        Me.btnLabelBackColour.Text = "Back Colour"
        '
        'cboLabelStyle
        '
        Me.cboLabelStyle.FormattingEnabled = True
        Me.cboLabelStyle.Location = New System.Drawing.Point(190, 100)
        Me.cboLabelStyle.Name = "cboLabelStyle"
        Me.cboLabelStyle.Size = New System.Drawing.Size(186, 21)
        Me.cboLabelStyle.TabIndex = 52
        '
        'txtLabelPageLeftMargin
        '
        Me.txtLabelPageLeftMargin.Location = New System.Drawing.Point(190, 176)
        Me.txtLabelPageLeftMargin.MaskInput = "nnn.nn"
        Me.txtLabelPageLeftMargin.MaxValue = 1000
        Me.txtLabelPageLeftMargin.MinValue = 0
        Me.txtLabelPageLeftMargin.Name = "txtLabelPageLeftMargin"
        Me.txtLabelPageLeftMargin.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtLabelPageLeftMargin.Size = New System.Drawing.Size(50, 21)
        Me.txtLabelPageLeftMargin.TabIndex = 48
        Me.txtLabelPageLeftMargin.Value = 7.0R
        '
        'UltraLabel23
        '
        Appearance24.TextHAlignAsString = "Right"
        Appearance24.TextVAlignAsString = "Middle"
        Me.UltraLabel23.Appearance = Appearance24
        Me.UltraLabel23.Location = New System.Drawing.Point(53, 176)
        Me.UltraLabel23.Name = "UltraLabel23"
        Me.UltraLabel23.Size = New System.Drawing.Size(131, 23)
        Me.UltraLabel23.TabIndex = 49
        Me.UltraLabel23.Text = "Page Left Margin:"
        '
        'UltraLabel24
        '
        Appearance25.TextHAlignAsString = "Right"
        Appearance25.TextVAlignAsString = "Middle"
        Me.UltraLabel24.Appearance = Appearance25
        Me.UltraLabel24.Location = New System.Drawing.Point(30, 203)
        Me.UltraLabel24.Name = "UltraLabel24"
        Me.UltraLabel24.Size = New System.Drawing.Size(154, 23)
        Me.UltraLabel24.TabIndex = 51
        Me.UltraLabel24.Text = "Page Top Margin:"
        '
        'txtLabelPageTopMargin
        '
        Me.txtLabelPageTopMargin.Location = New System.Drawing.Point(190, 203)
        Me.txtLabelPageTopMargin.MaskInput = "nnn.nn"
        Me.txtLabelPageTopMargin.MaxValue = 1000
        Me.txtLabelPageTopMargin.MinValue = 0
        Me.txtLabelPageTopMargin.Name = "txtLabelPageTopMargin"
        Me.txtLabelPageTopMargin.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtLabelPageTopMargin.Size = New System.Drawing.Size(50, 21)
        Me.txtLabelPageTopMargin.TabIndex = 50
        Me.txtLabelPageTopMargin.Value = 15.0R
        '
        'UltraLabel21
        '
        Appearance29.TextHAlignAsString = "Right"
        Appearance29.TextVAlignAsString = "Middle"
        Me.UltraLabel21.Appearance = Appearance29
        Me.UltraLabel21.Location = New System.Drawing.Point(97, 131)
        Me.UltraLabel21.Name = "UltraLabel21"
        Me.UltraLabel21.Size = New System.Drawing.Size(87, 23)
        Me.UltraLabel21.TabIndex = 45
        Me.UltraLabel21.Text = "Page Size:"
        '
        'cboLabelPageSize
        '
        Me.cboLabelPageSize.FormattingEnabled = True
        Me.cboLabelPageSize.Location = New System.Drawing.Point(190, 131)
        Me.cboLabelPageSize.Name = "cboLabelPageSize"
        Me.cboLabelPageSize.Size = New System.Drawing.Size(141, 21)
        Me.cboLabelPageSize.TabIndex = 44
        Me.cboLabelPageSize.Text = "A4"
        '
        'txtLabelsLeftMargin
        '
        Me.txtLabelsLeftMargin.Location = New System.Drawing.Point(190, 313)
        Me.txtLabelsLeftMargin.MaskInput = "nnn.nn"
        Me.txtLabelsLeftMargin.MaxValue = 100
        Me.txtLabelsLeftMargin.MinValue = 0
        Me.txtLabelsLeftMargin.Name = "txtLabelsLeftMargin"
        Me.txtLabelsLeftMargin.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtLabelsLeftMargin.Size = New System.Drawing.Size(50, 21)
        Me.txtLabelsLeftMargin.TabIndex = 36
        Me.txtLabelsLeftMargin.Value = 3.0R
        '
        'UltraLabel17
        '
        Appearance26.TextHAlignAsString = "Right"
        Appearance26.TextVAlignAsString = "Middle"
        Me.UltraLabel17.Appearance = Appearance26
        Me.UltraLabel17.Location = New System.Drawing.Point(53, 313)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(131, 23)
        Me.UltraLabel17.TabIndex = 37
        Me.UltraLabel17.Text = "Labels Left Margin:"
        '
        'UltraLabel18
        '
        Appearance27.TextHAlignAsString = "Right"
        Appearance27.TextVAlignAsString = "Middle"
        Me.UltraLabel18.Appearance = Appearance27
        Me.UltraLabel18.Location = New System.Drawing.Point(30, 340)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(154, 23)
        Me.UltraLabel18.TabIndex = 39
        Me.UltraLabel18.Text = "Labels Top Margin:"
        '
        'txtLabelsTopMargin
        '
        Me.txtLabelsTopMargin.Location = New System.Drawing.Point(190, 340)
        Me.txtLabelsTopMargin.MaskInput = "nnn.nn"
        Me.txtLabelsTopMargin.MaxValue = 1100
        Me.txtLabelsTopMargin.MinValue = 0
        Me.txtLabelsTopMargin.Name = "txtLabelsTopMargin"
        Me.txtLabelsTopMargin.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtLabelsTopMargin.Size = New System.Drawing.Size(50, 21)
        Me.txtLabelsTopMargin.TabIndex = 38
        Me.txtLabelsTopMargin.Value = 3.0R
        '
        'UltraLabel16
        '
        Appearance28.TextHAlignAsString = "Right"
        Appearance28.TextVAlignAsString = "Middle"
        Me.UltraLabel16.Appearance = Appearance28
        Me.UltraLabel16.Location = New System.Drawing.Point(97, 102)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(87, 23)
        Me.UltraLabel16.TabIndex = 35
        Me.UltraLabel16.Text = "Label Style:"
        '
        'txtLabelFirstRow
        '
        Me.txtLabelFirstRow.Location = New System.Drawing.Point(407, 280)
        Me.txtLabelFirstRow.MaskInput = "nnn"
        Me.txtLabelFirstRow.MaxValue = 20
        Me.txtLabelFirstRow.MinValue = 1
        Me.txtLabelFirstRow.Name = "txtLabelFirstRow"
        Me.txtLabelFirstRow.Size = New System.Drawing.Size(50, 21)
        Me.txtLabelFirstRow.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtLabelFirstRow.TabIndex = 30
        Me.txtLabelFirstRow.Value = 1
        '
        'UltraLabel14
        '
        Appearance30.TextHAlignAsString = "Right"
        Appearance30.TextVAlignAsString = "Middle"
        Me.UltraLabel14.Appearance = Appearance30
        Me.UltraLabel14.Location = New System.Drawing.Point(314, 280)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(87, 23)
        Me.UltraLabel14.TabIndex = 31
        Me.UltraLabel14.Text = "First Row:"
        '
        'UltraLabel15
        '
        Appearance31.TextHAlignAsString = "Right"
        Appearance31.TextVAlignAsString = "Middle"
        Me.UltraLabel15.Appearance = Appearance31
        Me.UltraLabel15.Location = New System.Drawing.Point(314, 307)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(87, 23)
        Me.UltraLabel15.TabIndex = 33
        Me.UltraLabel15.Text = "First Column:"
        '
        'txtLabelFirstColumn
        '
        Me.txtLabelFirstColumn.Location = New System.Drawing.Point(407, 307)
        Me.txtLabelFirstColumn.MaskInput = "nnn"
        Me.txtLabelFirstColumn.MaxValue = 10
        Me.txtLabelFirstColumn.MinValue = 1
        Me.txtLabelFirstColumn.Name = "txtLabelFirstColumn"
        Me.txtLabelFirstColumn.Size = New System.Drawing.Size(50, 21)
        Me.txtLabelFirstColumn.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtLabelFirstColumn.TabIndex = 32
        Me.txtLabelFirstColumn.Value = 1
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel9.Location = New System.Drawing.Point(64, 24)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(578, 38)
        Me.UltraLabel9.TabIndex = 22
        Me.UltraLabel9.Text = "Select the style of label."
        '
        'PictureBox7
        '
        Me.PictureBox7.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(34, 38)
        Me.PictureBox7.TabIndex = 21
        Me.PictureBox7.TabStop = False
        '
        'txtHorizontalPitch
        '
        Me.txtHorizontalPitch.Location = New System.Drawing.Point(190, 251)
        Me.txtHorizontalPitch.MaskInput = "nnn.nn"
        Me.txtHorizontalPitch.MaxValue = 800
        Me.txtHorizontalPitch.MinValue = 1
        Me.txtHorizontalPitch.Name = "txtHorizontalPitch"
        Me.txtHorizontalPitch.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtHorizontalPitch.Size = New System.Drawing.Size(50, 21)
        Me.txtHorizontalPitch.TabIndex = 17
        Me.txtHorizontalPitch.Value = 66.0R
        '
        'UltraLabel7
        '
        Appearance32.TextHAlignAsString = "Right"
        Appearance32.TextVAlignAsString = "Middle"
        Me.UltraLabel7.Appearance = Appearance32
        Me.UltraLabel7.Location = New System.Drawing.Point(97, 251)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(87, 23)
        Me.UltraLabel7.TabIndex = 18
        Me.UltraLabel7.Text = "Horizontal Pitch:"
        '
        'UltraLabel8
        '
        Appearance33.TextHAlignAsString = "Right"
        Appearance33.TextVAlignAsString = "Middle"
        Me.UltraLabel8.Appearance = Appearance33
        Me.UltraLabel8.Location = New System.Drawing.Point(97, 278)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(87, 23)
        Me.UltraLabel8.TabIndex = 20
        Me.UltraLabel8.Text = "Virtical Pitch:"
        '
        'txtVirticalPitch
        '
        Me.txtVirticalPitch.Location = New System.Drawing.Point(190, 278)
        Me.txtVirticalPitch.MaskInput = "nnn.nn"
        Me.txtVirticalPitch.MaxValue = 1000
        Me.txtVirticalPitch.MinValue = 1
        Me.txtVirticalPitch.Name = "txtVirticalPitch"
        Me.txtVirticalPitch.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtVirticalPitch.Size = New System.Drawing.Size(50, 21)
        Me.txtVirticalPitch.TabIndex = 19
        Me.txtVirticalPitch.Value = 38.0R
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.UltraTabControl1)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(774, 398)
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl8)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl9)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl10)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl11)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl12)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl13)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.UltraTabControl1.Size = New System.Drawing.Size(774, 398)
        Me.UltraTabControl1.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        Me.UltraTabControl1.TabIndex = 1
        Tab1.Key = "Start"
        Tab1.TabPage = Me.UltraTabPageControl8
        Tab1.Text = "Start"
        Tab2.Key = "CommunicationInfo"
        Tab2.TabPage = Me.UltraTabPageControl12
        Tab2.Text = "CommunicationInfo"
        Tab3.Key = "NameAddressInfo"
        Tab3.TabPage = Me.UltraTabPageControl10
        Tab3.Text = "NameAddressInfo"
        Tab4.Key = "LabelInfo"
        Tab4.TabPage = Me.UltraTabPageControl11
        Tab4.Text = "LabelInfo"
        Tab5.Key = "Sort"
        Tab5.TabPage = Me.UltraTabPageControl13
        Tab5.Text = "Sort"
        Tab6.Key = "Finish"
        Tab6.TabPage = Me.UltraTabPageControl9
        Tab6.Text = "Finish"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab1, Tab2, Tab3, Tab4, Tab5, Tab6})
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(774, 398)
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl4.Controls.Add(Me.PictureBox4)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(774, 398)
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel11.Location = New System.Drawing.Point(86, 93)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(347, 53)
        Me.UltraLabel11.TabIndex = 13
        Me.UltraLabel11.Text = "Click on the Create Labels button on the Tool Ribbon above to create your labels."
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(70, 30)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(341, 57)
        Me.UltraLabel5.TabIndex = 7
        Me.UltraLabel5.Text = "The Wizard now has all the information it requires to create your labels"
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(30, 30)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(34, 38)
        Me.PictureBox4.TabIndex = 6
        Me.PictureBox4.TabStop = False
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
        Appearance35.TextHAlignAsString = "Right"
        Appearance35.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance35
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
        Me.frmReportWizard_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmReportWizard_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmReportWizard_Fill_Panel.Location = New System.Drawing.Point(0, 158)
        Me.frmReportWizard_Fill_Panel.Name = "frmReportWizard_Fill_Panel"
        Me.frmReportWizard_Fill_Panel.Size = New System.Drawing.Size(774, 398)
        Me.frmReportWizard_Fill_Panel.TabIndex = 0
        '
        'tcWizard
        '
        Me.tcWizard.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl4)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl5)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl7)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl2)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl6)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl14)
        Me.tcWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcWizard.Location = New System.Drawing.Point(0, 0)
        Me.tcWizard.Name = "tcWizard"
        Me.tcWizard.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcWizard.Size = New System.Drawing.Size(774, 398)
        Me.tcWizard.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        Me.tcWizard.TabIndex = 0
        Tab7.Key = "Start"
        Tab7.TabPage = Me.UltraTabPageControl1
        Tab7.Text = "Start"
        Tab8.Key = "DocumentDefinition"
        Tab8.TabPage = Me.UltraTabPageControl14
        Tab8.Text = "DocumentDefinition"
        Tab9.Key = "CommunicationInfo"
        Tab9.TabPage = Me.UltraTabPageControl2
        Tab9.Text = "CommunicationInfo"
        Tab10.Key = "NameAddressInfo"
        Tab10.TabPage = Me.UltraTabPageControl5
        Tab10.Text = "NameAddressInfo"
        Tab11.Key = "LabelInfo"
        Tab11.TabPage = Me.UltraTabPageControl7
        Tab11.Text = "LabelInfo"
        Tab12.Key = "OrderBy"
        Tab12.TabPage = Me.UltraTabPageControl6
        Tab12.Text = "OrderBy"
        Tab13.Key = "Finish"
        Tab13.TabPage = Me.UltraTabPageControl4
        Tab13.Text = "Finish"
        Me.tcWizard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab7, Tab8, Tab9, Tab10, Tab11, Tab12, Tab13})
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
        Me.tbManager.IsGlassSupported = False
        Me.tbManager.Ribbon.ApplicationMenuButtonImage = CType(resources.GetObject("tbManager.Ribbon.ApplicationMenuButtonImage"), System.Drawing.Image)
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "File"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.IsFirstInGroup = True
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4})
        RibbonGroup2.Caption = "Navigate"
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance1.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1
        Appearance2.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        ButtonTool7.SharedPropsInternal.AppearancesSmall.Appearance = Appearance2
        ButtonTool7.SharedPropsInternal.Caption = "Create Labels"
        Appearance3.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance3
        ButtonTool8.SharedPropsInternal.Caption = "Quit"
        Appearance4.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        ButtonTool9.SharedPropsInternal.AppearancesLarge.Appearance = Appearance4
        ButtonTool9.SharedPropsInternal.Caption = "Previous"
        Appearance5.Image = CType(resources.GetObject("Appearance29.Image"), Object)
        ButtonTool10.SharedPropsInternal.AppearancesLarge.Appearance = Appearance5
        ButtonTool10.SharedPropsInternal.Caption = "Next"
        Appearance6.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        ButtonTool11.SharedPropsInternal.AppearancesLarge.Appearance = Appearance6
        ButtonTool11.SharedPropsInternal.Caption = "Save"
        Appearance7.Image = CType(resources.GetObject("Appearance31.Image"), Object)
        ButtonTool12.SharedPropsInternal.AppearancesLarge.Appearance = Appearance7
        ButtonTool12.SharedPropsInternal.Caption = "Save As"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12})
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
        'frmLabelWizard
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
        Me.Name = "frmLabelWizard"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Label Wizard"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl8.ResumeLayout(False)
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl12.ResumeLayout(False)
        CType(Me.UltraCheckEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraCheckEditor2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraCheckEditor3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl10.ResumeLayout(False)
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl11.ResumeLayout(False)
        Me.UltraTabPageControl11.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.UltraNumericEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraNumericEditor2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraNumericEditor3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraNumericEditor4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraNumericEditor5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraNumericEditor6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraNumericEditor7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraNumericEditor8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl9.ResumeLayout(False)
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        Me.pnlExistingDefinition.ResumeLayout(False)
        Me.pnlExistingDefinition.PerformLayout()
        CType(Me.txtExistingDefinition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNewDefinition.ResumeLayout(False)
        Me.pnlNewDefinition.PerformLayout()
        CType(Me.txtDefinitionName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl14.ResumeLayout(False)
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.chkIncludeJobTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCombineCountyPostCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeCountry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgPredefinedAddresses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl5.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl7.ResumeLayout(False)
        Me.UltraTabPageControl7.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.txtLabelPageLeftMargin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLabelPageTopMargin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLabelsLeftMargin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLabelsTopMargin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLabelFirstRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLabelFirstColumn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHorizontalPitch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVirticalPitch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl6.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmReportWizard_Fill_Panel.ResumeLayout(False)
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcWizard.ResumeLayout(False)
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
