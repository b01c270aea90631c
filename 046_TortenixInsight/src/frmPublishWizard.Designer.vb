Partial Class frmPublishWizard
    Inherits Tortenix.CoreV4.frmBase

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
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab14 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab15 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab17 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab18 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab19 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab20 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab21 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab22 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Publish")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Navigate")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Publish")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Publish")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Attachments")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddClipboard")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddAttachment")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAttachment")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Publish")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddClipboard")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddAttachment")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAttachment")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPublishWizard))
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkSQLIntegratedSecurity = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSQLPassword = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSQLUsername = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cboSQLServer = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboSQLDatabase = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblSQLDatabase = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtSQLExpressDatabase = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnSQLExpressdatabase = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel21 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtAccessPassword = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtAccessDatabase = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnSQLAccessDatabase = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel20 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkFirstRowContainsColumnNames = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtDelimiter = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtFlatFileName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnFlatFile = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkTitleRow = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtWorkSheetNo = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnExcelFile = New Infragistics.Win.Misc.UltraButton()
        Me.txtExcelFile = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.rdoMail = New System.Windows.Forms.RadioButton()
        Me.rdoDefault = New System.Windows.Forms.RadioButton()
        Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDocumentDesc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl13 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnCc = New Infragistics.Win.Misc.UltraButton()
        Me.TortenixHTML = New Tortenix.CoreV4.TortenixHTML()
        Me.txtCCMail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtEmailSubject = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel24 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblEmail = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel23 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl14 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lvAttachments = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.UltraLabel26 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblDefinitionDetails = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.treeDefinitions = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnEditConnection = New Infragistics.Win.Misc.UltraButton()
        Me.gbConnection = New System.Windows.Forms.GroupBox()
        Me.btnConnectionDelete = New Infragistics.Win.Misc.UltraButton()
        Me.btnTestConnection = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtConnectionName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnConnectionCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnConnectionOK = New Infragistics.Win.Misc.UltraButton()
        Me.tcConnectionTypes = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.gbConnectTypes = New System.Windows.Forms.GroupBox()
        Me.optConnectionType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.btnNewConnection = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboConnection = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtSQL = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.frmReportWizard_Fill_Panel = New System.Windows.Forms.Panel()
        Me.tcWizard = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me._frmReportWizard_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmReportWizard_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmReportWizard_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.RibbonExtender = New Tortenix.CoreV4.RibbonExtender(Me.components)
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl8.SuspendLayout()
        CType(Me.chkSQLIntegratedSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSQLPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSQLUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSQLServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSQLDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl9.SuspendLayout()
        CType(Me.txtSQLExpressDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl10.SuspendLayout()
        CType(Me.txtAccessPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccessDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl7.SuspendLayout()
        CType(Me.chkFirstRowContainsColumnNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDelimiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFlatFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl12.SuspendLayout()
        CType(Me.chkTitleRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWorkSheetNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExcelFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.txtDocumentDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl13.SuspendLayout()
        CType(Me.txtCCMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmailSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl14.SuspendLayout()
        CType(Me.lvAttachments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.treeDefinitions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl6.SuspendLayout()
        Me.gbConnection.SuspendLayout()
        CType(Me.txtConnectionName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcConnectionTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcConnectionTypes.SuspendLayout()
        Me.gbConnectTypes.SuspendLayout()
        CType(Me.optConnectionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboConnection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.txtSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl11.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmReportWizard_Fill_Panel.SuspendLayout()
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcWizard.SuspendLayout()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.chkSQLIntegratedSecurity)
        Me.UltraTabPageControl8.Controls.Add(Me.UltraLabel17)
        Me.UltraTabPageControl8.Controls.Add(Me.txtSQLPassword)
        Me.UltraTabPageControl8.Controls.Add(Me.UltraLabel16)
        Me.UltraTabPageControl8.Controls.Add(Me.txtSQLUsername)
        Me.UltraTabPageControl8.Controls.Add(Me.cboSQLServer)
        Me.UltraTabPageControl8.Controls.Add(Me.UltraLabel15)
        Me.UltraTabPageControl8.Controls.Add(Me.cboSQLDatabase)
        Me.UltraTabPageControl8.Controls.Add(Me.lblSQLDatabase)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(412, 157)
        '
        'chkSQLIntegratedSecurity
        '
        Me.chkSQLIntegratedSecurity.Checked = True
        Me.chkSQLIntegratedSecurity.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSQLIntegratedSecurity.Location = New System.Drawing.Point(80, 71)
        Me.chkSQLIntegratedSecurity.Name = "chkSQLIntegratedSecurity"
        Me.chkSQLIntegratedSecurity.Size = New System.Drawing.Size(173, 20)
        Me.chkSQLIntegratedSecurity.TabIndex = 31
        Me.chkSQLIntegratedSecurity.Text = "Integrated Windows Security"
        '
        'UltraLabel17
        '
        Appearance1.TextVAlignAsString = "Middle"
        Me.UltraLabel17.Appearance = Appearance1
        Me.UltraLabel17.Location = New System.Drawing.Point(3, 124)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(71, 23)
        Me.UltraLabel17.TabIndex = 29
        Me.UltraLabel17.Text = "Password:"
        '
        'txtSQLPassword
        '
        Me.txtSQLPassword.Enabled = False
        Me.txtSQLPassword.Location = New System.Drawing.Point(80, 124)
        Me.txtSQLPassword.Name = "txtSQLPassword"
        Me.txtSQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSQLPassword.Size = New System.Drawing.Size(214, 21)
        Me.txtSQLPassword.TabIndex = 30
        '
        'UltraLabel16
        '
        Appearance2.TextVAlignAsString = "Middle"
        Me.UltraLabel16.Appearance = Appearance2
        Me.UltraLabel16.Location = New System.Drawing.Point(3, 97)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(71, 23)
        Me.UltraLabel16.TabIndex = 27
        Me.UltraLabel16.Text = "User Name:"
        '
        'txtSQLUsername
        '
        Me.txtSQLUsername.Enabled = False
        Me.txtSQLUsername.Location = New System.Drawing.Point(80, 97)
        Me.txtSQLUsername.Name = "txtSQLUsername"
        Me.txtSQLUsername.Size = New System.Drawing.Size(214, 21)
        Me.txtSQLUsername.TabIndex = 28
        '
        'cboSQLServer
        '
        Me.cboSQLServer.Location = New System.Drawing.Point(80, 12)
        Me.cboSQLServer.Name = "cboSQLServer"
        Me.cboSQLServer.Size = New System.Drawing.Size(264, 22)
        Me.cboSQLServer.TabIndex = 26
        '
        'UltraLabel15
        '
        Appearance3.TextVAlignAsString = "Middle"
        Me.UltraLabel15.Appearance = Appearance3
        Me.UltraLabel15.Location = New System.Drawing.Point(3, 10)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(71, 23)
        Me.UltraLabel15.TabIndex = 25
        Me.UltraLabel15.Text = "SQL Server:"
        '
        'cboSQLDatabase
        '
        Me.cboSQLDatabase.Location = New System.Drawing.Point(80, 42)
        Me.cboSQLDatabase.Name = "cboSQLDatabase"
        Me.cboSQLDatabase.Size = New System.Drawing.Size(264, 22)
        Me.cboSQLDatabase.TabIndex = 24
        '
        'lblSQLDatabase
        '
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblSQLDatabase.Appearance = Appearance4
        Me.lblSQLDatabase.Location = New System.Drawing.Point(3, 40)
        Me.lblSQLDatabase.Name = "lblSQLDatabase"
        Me.lblSQLDatabase.Size = New System.Drawing.Size(71, 23)
        Me.lblSQLDatabase.TabIndex = 23
        Me.lblSQLDatabase.Text = "Database:"
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.txtSQLExpressDatabase)
        Me.UltraTabPageControl9.Controls.Add(Me.btnSQLExpressdatabase)
        Me.UltraTabPageControl9.Controls.Add(Me.UltraLabel3)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(412, 157)
        '
        'txtSQLExpressDatabase
        '
        Me.txtSQLExpressDatabase.Location = New System.Drawing.Point(60, 21)
        Me.txtSQLExpressDatabase.Name = "txtSQLExpressDatabase"
        Me.txtSQLExpressDatabase.Size = New System.Drawing.Size(309, 21)
        Me.txtSQLExpressDatabase.TabIndex = 40
        '
        'btnSQLExpressdatabase
        '
        Me.btnSQLExpressdatabase.Location = New System.Drawing.Point(371, 21)
        Me.btnSQLExpressdatabase.Name = "btnSQLExpressdatabase"
        Me.btnSQLExpressdatabase.Size = New System.Drawing.Size(41, 23)
        Me.btnSQLExpressdatabase.TabIndex = 39
        Me.btnSQLExpressdatabase.Text = "...."
        '
        'UltraLabel3
        '
        Appearance5.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance5
        Me.UltraLabel3.Location = New System.Drawing.Point(7, 19)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(57, 23)
        Me.UltraLabel3.TabIndex = 38
        Me.UltraLabel3.Text = "Database:"
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.UltraLabel21)
        Me.UltraTabPageControl10.Controls.Add(Me.txtAccessPassword)
        Me.UltraTabPageControl10.Controls.Add(Me.txtAccessDatabase)
        Me.UltraTabPageControl10.Controls.Add(Me.btnSQLAccessDatabase)
        Me.UltraTabPageControl10.Controls.Add(Me.UltraLabel20)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(412, 157)
        '
        'UltraLabel21
        '
        Appearance6.TextVAlignAsString = "Middle"
        Me.UltraLabel21.Appearance = Appearance6
        Me.UltraLabel21.Location = New System.Drawing.Point(3, 58)
        Me.UltraLabel21.Name = "UltraLabel21"
        Me.UltraLabel21.Size = New System.Drawing.Size(57, 23)
        Me.UltraLabel21.TabIndex = 44
        Me.UltraLabel21.Text = "Password:"
        '
        'txtAccessPassword
        '
        Me.txtAccessPassword.Location = New System.Drawing.Point(61, 60)
        Me.txtAccessPassword.Name = "txtAccessPassword"
        Me.txtAccessPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAccessPassword.Size = New System.Drawing.Size(214, 21)
        Me.txtAccessPassword.TabIndex = 45
        '
        'txtAccessDatabase
        '
        Me.txtAccessDatabase.Location = New System.Drawing.Point(61, 21)
        Me.txtAccessDatabase.Name = "txtAccessDatabase"
        Me.txtAccessDatabase.Size = New System.Drawing.Size(309, 21)
        Me.txtAccessDatabase.TabIndex = 43
        '
        'btnSQLAccessDatabase
        '
        Me.btnSQLAccessDatabase.Location = New System.Drawing.Point(372, 21)
        Me.btnSQLAccessDatabase.Name = "btnSQLAccessDatabase"
        Me.btnSQLAccessDatabase.Size = New System.Drawing.Size(41, 23)
        Me.btnSQLAccessDatabase.TabIndex = 42
        Me.btnSQLAccessDatabase.Text = "...."
        '
        'UltraLabel20
        '
        Appearance7.TextVAlignAsString = "Middle"
        Me.UltraLabel20.Appearance = Appearance7
        Me.UltraLabel20.Location = New System.Drawing.Point(0, 19)
        Me.UltraLabel20.Name = "UltraLabel20"
        Me.UltraLabel20.Size = New System.Drawing.Size(57, 23)
        Me.UltraLabel20.TabIndex = 41
        Me.UltraLabel20.Text = "Database:"
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.chkFirstRowContainsColumnNames)
        Me.UltraTabPageControl7.Controls.Add(Me.txtDelimiter)
        Me.UltraTabPageControl7.Controls.Add(Me.txtFlatFileName)
        Me.UltraTabPageControl7.Controls.Add(Me.btnFlatFile)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraLabel13)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraLabel12)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(412, 157)
        '
        'chkFirstRowContainsColumnNames
        '
        Me.chkFirstRowContainsColumnNames.Checked = True
        Me.chkFirstRowContainsColumnNames.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFirstRowContainsColumnNames.Location = New System.Drawing.Point(69, 69)
        Me.chkFirstRowContainsColumnNames.Name = "chkFirstRowContainsColumnNames"
        Me.chkFirstRowContainsColumnNames.Size = New System.Drawing.Size(300, 20)
        Me.chkFirstRowContainsColumnNames.TabIndex = 39
        Me.chkFirstRowContainsColumnNames.Text = "First row contains column names"
        '
        'txtDelimiter
        '
        Me.txtDelimiter.Location = New System.Drawing.Point(69, 39)
        Me.txtDelimiter.MaxLength = 1
        Me.txtDelimiter.Name = "txtDelimiter"
        Me.txtDelimiter.Size = New System.Drawing.Size(31, 21)
        Me.txtDelimiter.TabIndex = 38
        Me.txtDelimiter.Text = ","
        '
        'txtFlatFileName
        '
        Me.txtFlatFileName.Location = New System.Drawing.Point(69, 12)
        Me.txtFlatFileName.Name = "txtFlatFileName"
        Me.txtFlatFileName.Size = New System.Drawing.Size(300, 21)
        Me.txtFlatFileName.TabIndex = 37
        '
        'btnFlatFile
        '
        Me.btnFlatFile.Location = New System.Drawing.Point(371, 12)
        Me.btnFlatFile.Name = "btnFlatFile"
        Me.btnFlatFile.Size = New System.Drawing.Size(41, 23)
        Me.btnFlatFile.TabIndex = 36
        Me.btnFlatFile.Text = "...."
        '
        'UltraLabel13
        '
        Appearance8.TextVAlignAsString = "Middle"
        Me.UltraLabel13.Appearance = Appearance8
        Me.UltraLabel13.Location = New System.Drawing.Point(7, 39)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(71, 23)
        Me.UltraLabel13.TabIndex = 35
        Me.UltraLabel13.Text = "Delimiter:"
        '
        'UltraLabel12
        '
        Appearance9.TextVAlignAsString = "Middle"
        Me.UltraLabel12.Appearance = Appearance9
        Me.UltraLabel12.Location = New System.Drawing.Point(7, 10)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(71, 23)
        Me.UltraLabel12.TabIndex = 34
        Me.UltraLabel12.Text = "File Name:"
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Controls.Add(Me.chkTitleRow)
        Me.UltraTabPageControl12.Controls.Add(Me.txtWorkSheetNo)
        Me.UltraTabPageControl12.Controls.Add(Me.UltraLabel9)
        Me.UltraTabPageControl12.Controls.Add(Me.btnExcelFile)
        Me.UltraTabPageControl12.Controls.Add(Me.txtExcelFile)
        Me.UltraTabPageControl12.Controls.Add(Me.UltraLabel8)
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(412, 157)
        '
        'chkTitleRow
        '
        Appearance10.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.chkTitleRow.Appearance = Appearance10
        Me.chkTitleRow.Checked = True
        Me.chkTitleRow.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTitleRow.Location = New System.Drawing.Point(68, 69)
        Me.chkTitleRow.Name = "chkTitleRow"
        Me.chkTitleRow.Size = New System.Drawing.Size(125, 20)
        Me.chkTitleRow.TabIndex = 32
        Me.chkTitleRow.Text = "First row is Header:"
        '
        'txtWorkSheetNo
        '
        Me.txtWorkSheetNo.Location = New System.Drawing.Point(68, 42)
        Me.txtWorkSheetNo.MaskInput = "nnn"
        Me.txtWorkSheetNo.Name = "txtWorkSheetNo"
        Me.txtWorkSheetNo.Size = New System.Drawing.Size(46, 21)
        Me.txtWorkSheetNo.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtWorkSheetNo.TabIndex = 29
        '
        'UltraLabel9
        '
        Appearance11.TextHAlignAsString = "Right"
        Appearance11.TextVAlignAsString = "Middle"
        Me.UltraLabel9.Appearance = Appearance11
        Me.UltraLabel9.Location = New System.Drawing.Point(1, 40)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel9.TabIndex = 28
        Me.UltraLabel9.Text = "Worksheet:"
        '
        'btnExcelFile
        '
        Me.btnExcelFile.Location = New System.Drawing.Point(371, 13)
        Me.btnExcelFile.Name = "btnExcelFile"
        Me.btnExcelFile.Size = New System.Drawing.Size(41, 23)
        Me.btnExcelFile.TabIndex = 27
        Me.btnExcelFile.Text = "...."
        '
        'txtExcelFile
        '
        Me.txtExcelFile.Location = New System.Drawing.Point(68, 13)
        Me.txtExcelFile.Name = "txtExcelFile"
        Me.txtExcelFile.Size = New System.Drawing.Size(301, 21)
        Me.txtExcelFile.TabIndex = 26
        '
        'UltraLabel8
        '
        Appearance12.TextHAlignAsString = "Right"
        Appearance12.TextVAlignAsString = "Middle"
        Me.UltraLabel8.Appearance = Appearance12
        Me.UltraLabel8.Location = New System.Drawing.Point(1, 11)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel8.TabIndex = 25
        Me.UltraLabel8.Text = "Excel File:"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.rdoMail)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoDefault)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel22)
        Me.UltraTabPageControl1.Controls.Add(Me.txtDocumentDesc)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel4)
        Me.UltraTabPageControl1.Controls.Add(Me.PictureBox1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(869, 590)
        '
        'rdoMail
        '
        Me.rdoMail.AutoSize = True
        Me.rdoMail.BackColor = System.Drawing.Color.Transparent
        Me.rdoMail.Location = New System.Drawing.Point(197, 194)
        Me.rdoMail.Name = "rdoMail"
        Me.rdoMail.Size = New System.Drawing.Size(171, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoMail, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoMail.TabIndex = 31
        Me.rdoMail.Text = "Publish the document via email"
        Me.rdoMail.UseVisualStyleBackColor = False
        '
        'rdoDefault
        '
        Me.rdoDefault.AutoSize = True
        Me.rdoDefault.BackColor = System.Drawing.Color.Transparent
        Me.rdoDefault.Checked = True
        Me.rdoDefault.Location = New System.Drawing.Point(197, 158)
        Me.rdoDefault.Name = "rdoDefault"
        Me.rdoDefault.Size = New System.Drawing.Size(325, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDefault, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDefault.TabIndex = 30
        Me.rdoDefault.TabStop = True
        Me.rdoDefault.Text = "Publish using the default method for the document and recipient"
        Me.rdoDefault.UseVisualStyleBackColor = False
        '
        'UltraLabel22
        '
        Appearance13.TextVAlignAsString = "Middle"
        Me.UltraLabel22.Appearance = Appearance13
        Me.UltraLabel22.Location = New System.Drawing.Point(63, 97)
        Me.UltraLabel22.Name = "UltraLabel22"
        Me.UltraLabel22.Size = New System.Drawing.Size(128, 23)
        Me.UltraLabel22.TabIndex = 28
        Me.UltraLabel22.Text = "Document Description:"
        '
        'txtDocumentDesc
        '
        Me.txtDocumentDesc.Location = New System.Drawing.Point(197, 99)
        Me.txtDocumentDesc.Name = "txtDocumentDesc"
        Me.txtDocumentDesc.Size = New System.Drawing.Size(532, 21)
        Me.txtDocumentDesc.TabIndex = 29
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(63, 41)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(447, 66)
        Me.UltraLabel4.TabIndex = 5
        Me.UltraLabel4.Text = "Welcome to the Tortenix Insight Publish Wizard.  This wizard will help you select " & _
    "how to Publish the document."
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.Publish32
        Me.PictureBox1.Location = New System.Drawing.Point(23, 41)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'UltraTabPageControl13
        '
        Me.UltraTabPageControl13.Controls.Add(Me.btnCc)
        Me.UltraTabPageControl13.Controls.Add(Me.TortenixHTML)
        Me.UltraTabPageControl13.Controls.Add(Me.txtCCMail)
        Me.UltraTabPageControl13.Controls.Add(Me.txtEmailSubject)
        Me.UltraTabPageControl13.Controls.Add(Me.UltraLabel24)
        Me.UltraTabPageControl13.Controls.Add(Me.lblEmail)
        Me.UltraTabPageControl13.Controls.Add(Me.UltraLabel23)
        Me.UltraTabPageControl13.Controls.Add(Me.PictureBox8)
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(869, 617)
        '
        'btnCc
        '
        Appearance14.BackColor = System.Drawing.Color.Transparent
        Appearance14.BackColorAlpha = Infragistics.Win.Alpha.Transparent
        Appearance14.TextHAlignAsString = "Right"
        Me.btnCc.Appearance = Appearance14
        Me.btnCc.Location = New System.Drawing.Point(132, 106)
        Me.btnCc.Name = "btnCc"
        Me.btnCc.Size = New System.Drawing.Size(64, 23)
        Me.btnCc.TabIndex = 42
        Me.btnCc.Text = "CCMail:"
        Me.btnCc.UseAppStyling = False
        Me.btnCc.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'TortenixHTML
        '
        Me.TortenixHTML.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TortenixHTML.BodyBackgroundColor = System.Drawing.Color.White
        Me.TortenixHTML.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TortenixHTML.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TortenixHTML.FontName = Nothing
        Me.TortenixHTML.Html = "<HTML></HTML>" & Global.Microsoft.VisualBasic.ChrW(0)
        Me.TortenixHTML.HTMLFileLocation = ""
        Me.TortenixHTML.Location = New System.Drawing.Point(201, 142)
        Me.TortenixHTML.Name = "TortenixHTML"
        Me.TortenixHTML.ProcessInlineImages = Tortenix.CoreV4.ProcessInlineImages.FullFilePath
        Me.TortenixHTML.ShowFieldOptions = False
        Me.TortenixHTML.ShowTextLibrary = False
        Me.TortenixHTML.Size = New System.Drawing.Size(635, 409)
        Me.TortenixHTML.TabIndex = 38
        '
        'txtCCMail
        '
        Me.txtCCMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCCMail.Location = New System.Drawing.Point(201, 107)
        Me.txtCCMail.Name = "txtCCMail"
        Me.txtCCMail.Size = New System.Drawing.Size(635, 21)
        Me.txtCCMail.TabIndex = 36
        '
        'txtEmailSubject
        '
        Me.txtEmailSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailSubject.Location = New System.Drawing.Point(201, 80)
        Me.txtEmailSubject.Name = "txtEmailSubject"
        Me.txtEmailSubject.Size = New System.Drawing.Size(635, 21)
        Me.txtEmailSubject.TabIndex = 35
        '
        'UltraLabel24
        '
        Appearance15.TextHAlignAsString = "Right"
        Appearance15.TextVAlignAsString = "Middle"
        Me.UltraLabel24.Appearance = Appearance15
        Me.UltraLabel24.Location = New System.Drawing.Point(65, 78)
        Me.UltraLabel24.Name = "UltraLabel24"
        Me.UltraLabel24.Size = New System.Drawing.Size(128, 24)
        Me.UltraLabel24.TabIndex = 34
        Me.UltraLabel24.Text = "Email Subject:"
        '
        'lblEmail
        '
        Appearance16.TextHAlignAsString = "Right"
        Appearance16.TextVAlignAsString = "Middle"
        Me.lblEmail.Appearance = Appearance16
        Me.lblEmail.Location = New System.Drawing.Point(65, 139)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(128, 20)
        Me.lblEmail.TabIndex = 32
        Me.lblEmail.Text = "Email Message:"
        '
        'UltraLabel23
        '
        Me.UltraLabel23.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel23.Location = New System.Drawing.Point(63, 41)
        Me.UltraLabel23.Name = "UltraLabel23"
        Me.UltraLabel23.Size = New System.Drawing.Size(447, 66)
        Me.UltraLabel23.TabIndex = 7
        Me.UltraLabel23.Text = "Enter the email message"
        '
        'PictureBox8
        '
        Me.PictureBox8.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox8.Image = My.Resources.Resources.Publish32
        Me.PictureBox8.Location = New System.Drawing.Point(23, 41)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox8, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox8.TabIndex = 6
        Me.PictureBox8.TabStop = False
        '
        'UltraTabPageControl14
        '
        Me.UltraTabPageControl14.Controls.Add(Me.lvAttachments)
        Me.UltraTabPageControl14.Controls.Add(Me.PictureBox9)
        Me.UltraTabPageControl14.Controls.Add(Me.UltraLabel26)
        Me.UltraTabPageControl14.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl14.Name = "UltraTabPageControl14"
        Me.UltraTabPageControl14.Size = New System.Drawing.Size(869, 617)
        '
        'lvAttachments
        '
        Me.lvAttachments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lvAttachments.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[True]
        Me.lvAttachments.Location = New System.Drawing.Point(63, 116)
        Me.lvAttachments.Name = "lvAttachments"
        Me.lvAttachments.Size = New System.Drawing.Size(758, 409)
        Me.lvAttachments.TabIndex = 16
        Me.lvAttachments.Text = "UltraListView1"
        '
        'PictureBox9
        '
        Me.PictureBox9.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox9.Image = My.Resources.Resources.Publish32
        Me.PictureBox9.Location = New System.Drawing.Point(23, 41)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox9, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox9.TabIndex = 15
        Me.PictureBox9.TabStop = False
        '
        'UltraLabel26
        '
        Me.UltraLabel26.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel26.Location = New System.Drawing.Point(63, 41)
        Me.UltraLabel26.Name = "UltraLabel26"
        Me.UltraLabel26.Size = New System.Drawing.Size(480, 57)
        Me.UltraLabel26.TabIndex = 13
        Me.UltraLabel26.Text = "Add any addition attachments you would like to include with the documents being p" & _
    "ublished"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel19)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl4.Controls.Add(Me.PictureBox4)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(869, 617)
        '
        'UltraLabel19
        '
        Me.UltraLabel19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel19.Location = New System.Drawing.Point(135, 104)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(504, 46)
        Me.UltraLabel19.TabIndex = 11
        Me.UltraLabel19.Text = "Click on the Publish Document button on the Tool Ribbon to publish your documents" & _
    "."
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(63, 41)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(341, 57)
        Me.UltraLabel5.TabIndex = 7
        Me.UltraLabel5.Text = "The Wizard now has all the information it requires to publish your documents"
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = My.Resources.Resources.Tick32
        Me.PictureBox4.Location = New System.Drawing.Point(23, 41)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox4.TabIndex = 6
        Me.PictureBox4.TabStop = False
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.lblDefinitionDetails)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel7)
        Me.UltraTabPageControl2.Controls.Add(Me.treeDefinitions)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl2.Controls.Add(Me.PictureBox2)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(766, 368)
        '
        'lblDefinitionDetails
        '
        Me.lblDefinitionDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDefinitionDetails.Location = New System.Drawing.Point(409, 114)
        Me.lblDefinitionDetails.Name = "lblDefinitionDetails"
        Me.lblDefinitionDetails.Size = New System.Drawing.Size(347, 76)
        Me.lblDefinitionDetails.TabIndex = 10
        Me.lblDefinitionDetails.Text = "(None Selected)"
        '
        'UltraLabel7
        '
        Me.UltraLabel7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel7.Location = New System.Drawing.Point(409, 85)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(326, 23)
        Me.UltraLabel7.TabIndex = 9
        Me.UltraLabel7.Text = "Selected Definition"
        '
        'treeDefinitions
        '
        Me.treeDefinitions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.treeDefinitions.Location = New System.Drawing.Point(63, 85)
        Me.treeDefinitions.Name = "treeDefinitions"
        Me.treeDefinitions.Size = New System.Drawing.Size(326, 277)
        Me.treeDefinitions.TabIndex = 8
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(63, 41)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel1.TabIndex = 7
        Me.UltraLabel1.Text = "Select Definition"
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(23, 41)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox2.TabIndex = 6
        Me.PictureBox2.TabStop = False
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.btnEditConnection)
        Me.UltraTabPageControl6.Controls.Add(Me.gbConnection)
        Me.UltraTabPageControl6.Controls.Add(Me.btnNewConnection)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl6.Controls.Add(Me.cboConnection)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel10)
        Me.UltraTabPageControl6.Controls.Add(Me.PictureBox6)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(766, 368)
        '
        'btnEditConnection
        '
        Me.btnEditConnection.Location = New System.Drawing.Point(596, 88)
        Me.btnEditConnection.Name = "btnEditConnection"
        Me.btnEditConnection.Size = New System.Drawing.Size(44, 23)
        Me.btnEditConnection.TabIndex = 19
        Me.btnEditConnection.Text = "ReportDesign"
        '
        'gbConnection
        '
        Me.gbConnection.Controls.Add(Me.btnConnectionDelete)
        Me.gbConnection.Controls.Add(Me.btnTestConnection)
        Me.gbConnection.Controls.Add(Me.UltraLabel14)
        Me.gbConnection.Controls.Add(Me.txtConnectionName)
        Me.gbConnection.Controls.Add(Me.btnConnectionCancel)
        Me.gbConnection.Controls.Add(Me.btnConnectionOK)
        Me.gbConnection.Controls.Add(Me.tcConnectionTypes)
        Me.gbConnection.Controls.Add(Me.gbConnectTypes)
        Me.gbConnection.Location = New System.Drawing.Point(100, 117)
        Me.gbConnection.Name = "gbConnection"
        Me.gbConnection.Size = New System.Drawing.Size(650, 242)
        Me.InboxControlStyler1.SetStyleSettings(Me.gbConnection, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.gbConnection.TabIndex = 18
        Me.gbConnection.TabStop = False
        Me.gbConnection.Text = "Connection Settings"
        Me.gbConnection.Visible = False
        '
        'btnConnectionDelete
        '
        Me.btnConnectionDelete.Location = New System.Drawing.Point(327, 209)
        Me.btnConnectionDelete.Name = "btnConnectionDelete"
        Me.btnConnectionDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnConnectionDelete.TabIndex = 22
        Me.btnConnectionDelete.Text = "Delete"
        Me.btnConnectionDelete.Visible = False
        '
        'btnTestConnection
        '
        Me.btnTestConnection.Location = New System.Drawing.Point(12, 209)
        Me.btnTestConnection.Name = "btnTestConnection"
        Me.btnTestConnection.Size = New System.Drawing.Size(102, 23)
        Me.btnTestConnection.TabIndex = 21
        Me.btnTestConnection.Text = "Test Connection"
        '
        'UltraLabel14
        '
        Appearance17.TextVAlignAsString = "Middle"
        Me.UltraLabel14.Appearance = Appearance17
        Me.UltraLabel14.Location = New System.Drawing.Point(182, 19)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(38, 23)
        Me.UltraLabel14.TabIndex = 18
        Me.UltraLabel14.Text = "Name:"
        '
        'txtConnectionName
        '
        Me.txtConnectionName.Location = New System.Drawing.Point(226, 19)
        Me.txtConnectionName.Name = "txtConnectionName"
        Me.txtConnectionName.Size = New System.Drawing.Size(412, 21)
        Me.txtConnectionName.TabIndex = 20
        '
        'btnConnectionCancel
        '
        Me.btnConnectionCancel.Location = New System.Drawing.Point(563, 209)
        Me.btnConnectionCancel.Name = "btnConnectionCancel"
        Me.btnConnectionCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnConnectionCancel.TabIndex = 13
        Me.btnConnectionCancel.Text = "Cancel"
        '
        'btnConnectionOK
        '
        Me.btnConnectionOK.Location = New System.Drawing.Point(482, 209)
        Me.btnConnectionOK.Name = "btnConnectionOK"
        Me.btnConnectionOK.Size = New System.Drawing.Size(75, 23)
        Me.btnConnectionOK.TabIndex = 12
        Me.btnConnectionOK.Text = "OK"
        '
        'tcConnectionTypes
        '
        Me.tcConnectionTypes.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tcConnectionTypes.Controls.Add(Me.UltraTabPageControl8)
        Me.tcConnectionTypes.Controls.Add(Me.UltraTabPageControl9)
        Me.tcConnectionTypes.Controls.Add(Me.UltraTabPageControl10)
        Me.tcConnectionTypes.Controls.Add(Me.UltraTabPageControl7)
        Me.tcConnectionTypes.Controls.Add(Me.UltraTabPageControl12)
        Me.tcConnectionTypes.Location = New System.Drawing.Point(226, 46)
        Me.tcConnectionTypes.Name = "tcConnectionTypes"
        Me.tcConnectionTypes.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tcConnectionTypes.Size = New System.Drawing.Size(412, 157)
        Me.tcConnectionTypes.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Office2003
        Me.tcConnectionTypes.TabIndex = 11
        UltraTab14.TabPage = Me.UltraTabPageControl8
        UltraTab14.Text = "tab2"
        UltraTab15.TabPage = Me.UltraTabPageControl9
        UltraTab15.Text = "tab3"
        UltraTab16.TabPage = Me.UltraTabPageControl10
        UltraTab16.Text = "tab4"
        UltraTab17.TabPage = Me.UltraTabPageControl7
        UltraTab17.Text = "tab1"
        UltraTab18.TabPage = Me.UltraTabPageControl12
        UltraTab18.Text = "tab5"
        Me.tcConnectionTypes.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab14, UltraTab15, UltraTab16, UltraTab17, UltraTab18})
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(412, 157)
        '
        'gbConnectTypes
        '
        Me.gbConnectTypes.Controls.Add(Me.optConnectionType)
        Me.gbConnectTypes.Location = New System.Drawing.Point(12, 48)
        Me.gbConnectTypes.Name = "gbConnectTypes"
        Me.gbConnectTypes.Size = New System.Drawing.Size(208, 155)
        Me.InboxControlStyler1.SetStyleSettings(Me.gbConnectTypes, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.gbConnectTypes.TabIndex = 10
        Me.gbConnectTypes.TabStop = False
        Me.gbConnectTypes.Text = "Connection Type"
        '
        'optConnectionType
        '
        Me.optConnectionType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optConnectionType.CheckedIndex = 0
        ValueListItem1.DataValue = CType(3, Byte)
        ValueListItem1.DisplayText = "SQL Server or SQLExpress Server"
        ValueListItem2.DataValue = CType(4, Byte)
        ValueListItem2.DisplayText = "SQL Express - Single user instance"
        ValueListItem3.DataValue = CType(5, Byte)
        ValueListItem3.DisplayText = "Microsoft Access Database"
        ValueListItem4.DataValue = CType(6, Byte)
        ValueListItem4.DisplayText = "Delimited File"
        ValueListItem5.DataValue = CType(7, Byte)
        ValueListItem5.DisplayText = "Excel"
        Me.optConnectionType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5})
        Me.optConnectionType.ItemSpacingVertical = 10
        Me.optConnectionType.Location = New System.Drawing.Point(6, 19)
        Me.optConnectionType.Name = "optConnectionType"
        Me.optConnectionType.Size = New System.Drawing.Size(199, 130)
        Me.optConnectionType.TabIndex = 9
        Me.optConnectionType.Text = "SQL Server or SQLExpress Server"
        '
        'btnNewConnection
        '
        Me.btnNewConnection.Location = New System.Drawing.Point(646, 88)
        Me.btnNewConnection.Name = "btnNewConnection"
        Me.btnNewConnection.Size = New System.Drawing.Size(101, 23)
        Me.btnNewConnection.TabIndex = 17
        Me.btnNewConnection.Text = "New Connection"
        '
        'UltraLabel11
        '
        Appearance18.TextVAlignAsString = "Middle"
        Me.UltraLabel11.Appearance = Appearance18
        Me.UltraLabel11.Location = New System.Drawing.Point(30, 89)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(70, 23)
        Me.UltraLabel11.TabIndex = 16
        Me.UltraLabel11.Text = "Connection:"
        '
        'cboConnection
        '
        Me.cboConnection.LimitToList = True
        Me.cboConnection.Location = New System.Drawing.Point(100, 89)
        Me.cboConnection.Name = "cboConnection"
        Me.cboConnection.Size = New System.Drawing.Size(490, 22)
        Me.cboConnection.TabIndex = 15
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel10.Location = New System.Drawing.Point(64, 41)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel10.TabIndex = 14
        Me.UltraLabel10.Text = "Select or Create a Data Connection "
        '
        'PictureBox6
        '
        Me.PictureBox6.Location = New System.Drawing.Point(23, 41)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox6.TabIndex = 13
        Me.PictureBox6.TabStop = False
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.txtSQL)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraLabel2)
        Me.UltraTabPageControl3.Controls.Add(Me.PictureBox3)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(766, 368)
        '
        'txtSQL
        '
        Me.txtSQL.Location = New System.Drawing.Point(64, 73)
        Me.txtSQL.Multiline = True
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.Size = New System.Drawing.Size(672, 262)
        Me.txtSQL.TabIndex = 13
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(64, 42)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel2.TabIndex = 12
        Me.UltraLabel2.Text = "Enter the SQL Query or open an SQL File"
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(24, 42)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox3.TabIndex = 11
        Me.PictureBox3.TabStop = False
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.UltraLabel6)
        Me.UltraTabPageControl5.Controls.Add(Me.PictureBox5)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(766, 368)
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.Location = New System.Drawing.Point(64, 41)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel6.TabIndex = 16
        Me.UltraLabel6.Text = "Select the Excel Spreadsheet"
        '
        'PictureBox5
        '
        Me.PictureBox5.Location = New System.Drawing.Point(24, 41)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox5.TabIndex = 15
        Me.PictureBox5.TabStop = False
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel18)
        Me.UltraTabPageControl11.Controls.Add(Me.PictureBox7)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(766, 368)
        '
        'UltraLabel18
        '
        Me.UltraLabel18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel18.Location = New System.Drawing.Point(64, 41)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel18.TabIndex = 32
        Me.UltraLabel18.Text = "Select Delimited File"
        '
        'PictureBox7
        '
        Me.PictureBox7.Location = New System.Drawing.Point(24, 41)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox7, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox7.TabIndex = 31
        Me.PictureBox7.TabStop = False
        '
        'frmReportWizard_Fill_Panel
        '
        Me.frmReportWizard_Fill_Panel.Controls.Add(Me.tcWizard)
        Me.frmReportWizard_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmReportWizard_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmReportWizard_Fill_Panel.Location = New System.Drawing.Point(0, 189)
        Me.frmReportWizard_Fill_Panel.Name = "frmReportWizard_Fill_Panel"
        Me.frmReportWizard_Fill_Panel.Size = New System.Drawing.Size(869, 590)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmReportWizard_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmReportWizard_Fill_Panel.TabIndex = 0
        '
        'tcWizard
        '
        Me.tcWizard.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl4)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl13)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl14)
        Me.tcWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcWizard.Location = New System.Drawing.Point(0, 0)
        Me.tcWizard.Name = "tcWizard"
        Me.tcWizard.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcWizard.Size = New System.Drawing.Size(869, 590)
        Me.tcWizard.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Office2003
        Me.tcWizard.TabIndex = 0
        UltraTab19.Key = "Start"
        UltraTab19.TabPage = Me.UltraTabPageControl1
        UltraTab19.Text = "tab1"
        UltraTab20.Key = "Message"
        UltraTab20.TabPage = Me.UltraTabPageControl13
        UltraTab20.Text = "tab2"
        UltraTab21.Key = "Attachments"
        UltraTab21.TabPage = Me.UltraTabPageControl14
        UltraTab21.Text = "tab3"
        UltraTab22.Key = "Finish"
        UltraTab22.TabPage = Me.UltraTabPageControl4
        UltraTab22.Text = "tab4"
        Me.tcWizard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab19, UltraTab20, UltraTab21, UltraTab22})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(869, 590)
        '
        '_frmReportWizard_Toolbars_Dock_Area_Left
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmReportWizard_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 189)
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Name = "_frmReportWizard_Toolbars_Dock_Area_Left"
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 590)
        Me._frmReportWizard_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.tbManager.IsGlassSupported = False
        Me.tbManager.Ribbon.ApplicationMenu.ToolAreaLeft.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "File"
        ButtonTool3.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3})
        RibbonGroup2.Caption = "Navigate"
        ButtonTool4.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool5})
        RibbonGroup3.Caption = "Publish"
        ButtonTool6.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool6})
        RibbonGroup4.Caption = "Attachments"
        ButtonTool7.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool8.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool9.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool8, ButtonTool9})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2, RibbonGroup3, RibbonGroup4})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance19.Image = My.Resources.Resources.Close32
        ButtonTool10.SharedPropsInternal.AppearancesLarge.Appearance = Appearance19
        ButtonTool10.SharedPropsInternal.Caption = "Exit"
        Appearance20.Image = My.Resources.Resources.Previous32
        ButtonTool11.SharedPropsInternal.AppearancesLarge.Appearance = Appearance20
        ButtonTool11.SharedPropsInternal.Caption = "Previous"
        Appearance21.Image = My.Resources.Resources.Next32
        ButtonTool12.SharedPropsInternal.AppearancesLarge.Appearance = Appearance21
        ButtonTool12.SharedPropsInternal.Caption = "Next"
        Appearance22.Image = My.Resources.Resources.Publish32
        ButtonTool13.SharedPropsInternal.AppearancesLarge.Appearance = Appearance22
        ButtonTool13.SharedPropsInternal.Caption = "Publish Document"
        Appearance23.Image = My.Resources.Resources.AttachmentAddClipboard32
        ButtonTool14.SharedPropsInternal.AppearancesLarge.Appearance = Appearance23
        ButtonTool14.SharedPropsInternal.Caption = "Add Clipboard"
        Appearance24.Image = My.Resources.Resources.AttachmentAdd32
        ButtonTool15.SharedPropsInternal.AppearancesLarge.Appearance = Appearance24
        ButtonTool15.SharedPropsInternal.Caption = "Add Attachment"
        Appearance25.Image = My.Resources.Resources.AttachmentDelete32
        ButtonTool16.SharedPropsInternal.AppearancesLarge.Appearance = Appearance25
        ButtonTool16.SharedPropsInternal.Caption = "Remove Attachment"
        ButtonTool16.SharedPropsInternal.Enabled = False
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16})
        '
        '_frmReportWizard_Toolbars_Dock_Area_Right
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmReportWizard_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(869, 189)
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Name = "_frmReportWizard_Toolbars_Dock_Area_Right"
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 590)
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
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(869, 189)
        Me._frmReportWizard_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmReportWizard_Toolbars_Dock_Area_Bottom
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 779)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Name = "_frmReportWizard_Toolbars_Dock_Area_Bottom"
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(869, 0)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'RibbonExtender
        '
        Me.RibbonExtender.ExtendCoreHelp = False
        Me.RibbonExtender.ExtendHelp = True
        Me.RibbonExtender.ExtendSupportTickets = False
        Me.RibbonExtender.ParentToolbarManager = Me.tbManager
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 779)
        Me.StatusBar.Name = "StatusBar"
        UltraStatusPanel1.Text = "Progress"
        UltraStatusPanel2.Key = "Progress"
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Progress
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2})
        Me.StatusBar.Size = New System.Drawing.Size(869, 23)
        Me.StatusBar.TabIndex = 38
        '
        'frmPublishWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(869, 802)
        Me.Controls.Add(Me.frmReportWizard_Fill_Panel)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPublishWizard"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Publish Document Wizard"
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me.StatusBar, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmReportWizard_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.UltraTabPageControl8.PerformLayout()
        CType(Me.chkSQLIntegratedSecurity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSQLPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSQLUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSQLServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSQLDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.UltraTabPageControl9.PerformLayout()
        CType(Me.txtSQLExpressDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl10.ResumeLayout(False)
        Me.UltraTabPageControl10.PerformLayout()
        CType(Me.txtAccessPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccessDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl7.ResumeLayout(False)
        Me.UltraTabPageControl7.PerformLayout()
        CType(Me.chkFirstRowContainsColumnNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDelimiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFlatFileName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl12.ResumeLayout(False)
        Me.UltraTabPageControl12.PerformLayout()
        CType(Me.chkTitleRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWorkSheetNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExcelFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.txtDocumentDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl13.ResumeLayout(False)
        Me.UltraTabPageControl13.PerformLayout()
        CType(Me.txtCCMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmailSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl14.ResumeLayout(False)
        CType(Me.lvAttachments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.treeDefinitions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        Me.gbConnection.ResumeLayout(False)
        Me.gbConnection.PerformLayout()
        CType(Me.txtConnectionName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcConnectionTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcConnectionTypes.ResumeLayout(False)
        Me.gbConnectTypes.ResumeLayout(False)
        CType(Me.optConnectionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboConnection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.txtSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl5.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl11.ResumeLayout(False)
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmReportWizard_Fill_Panel.ResumeLayout(False)
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcWizard.ResumeLayout(False)
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
