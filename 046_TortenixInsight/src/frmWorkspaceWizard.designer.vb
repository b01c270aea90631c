<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWorkspaceWizard
    Inherits Tortenix.CoreV4.frmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateWorkSpace")
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Navigate")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("SQL")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SQLOpen")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SQLSave")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Workspace")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateWorkSpace")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateWorkSpace")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SQLOpen")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SQLSave")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWorkspaceWizard))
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
        Me.chkUseCurrentConnection = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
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
        Me.btnEditConnection = New Infragistics.Win.Misc.UltraButton()
        Me.btnNewConnection = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboConnection = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtSQL = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.frmReportWizard_Fill_Panel = New System.Windows.Forms.Panel()
        Me.tcWizard = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me._frmReportWizard_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmReportWizard_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmReportWizard_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.TimerProgress = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.RibbonExtender = New Tortenix.CoreV4.RibbonExtender(Me.components)
        Me.UltraTabPageControl8.SuspendLayout()
        CType(Me.chkSQLIntegratedSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSQLPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSQLUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSQLServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSQLDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.chkUseCurrentConnection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl11.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmReportWizard_Fill_Panel.SuspendLayout()
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcWizard.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Appearance7.TextVAlignAsString = "Middle"
        Me.UltraLabel16.Appearance = Appearance7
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
        Appearance11.TextVAlignAsString = "Middle"
        Me.UltraLabel15.Appearance = Appearance11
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
        Appearance19.TextVAlignAsString = "Middle"
        Me.lblSQLDatabase.Appearance = Appearance19
        Me.lblSQLDatabase.Location = New System.Drawing.Point(3, 40)
        Me.lblSQLDatabase.Name = "lblSQLDatabase"
        Me.lblSQLDatabase.Size = New System.Drawing.Size(71, 23)
        Me.lblSQLDatabase.TabIndex = 23
        Me.lblSQLDatabase.Text = "Database:"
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
        Appearance23.TextVAlignAsString = "Middle"
        Me.UltraLabel21.Appearance = Appearance23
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
        Appearance18.TextVAlignAsString = "Middle"
        Me.UltraLabel20.Appearance = Appearance18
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
        Appearance13.TextVAlignAsString = "Middle"
        Me.UltraLabel13.Appearance = Appearance13
        Me.UltraLabel13.Location = New System.Drawing.Point(7, 39)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(71, 23)
        Me.UltraLabel13.TabIndex = 35
        Me.UltraLabel13.Text = "Delimiter:"
        '
        'UltraLabel12
        '
        Appearance12.TextVAlignAsString = "Middle"
        Me.UltraLabel12.Appearance = Appearance12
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
        Appearance17.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.chkTitleRow.Appearance = Appearance17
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
        Appearance16.TextHAlignAsString = "Right"
        Appearance16.TextVAlignAsString = "Middle"
        Me.UltraLabel9.Appearance = Appearance16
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
        Appearance14.TextHAlignAsString = "Right"
        Appearance14.TextVAlignAsString = "Middle"
        Me.UltraLabel8.Appearance = Appearance14
        Me.UltraLabel8.Location = New System.Drawing.Point(1, 11)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel8.TabIndex = 25
        Me.UltraLabel8.Text = "Excel File:"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.chkUseCurrentConnection)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel4)
        Me.UltraTabPageControl1.Controls.Add(Me.PictureBox1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(774, 370)
        '
        'chkUseCurrentConnection
        '
        Me.chkUseCurrentConnection.Checked = True
        Me.chkUseCurrentConnection.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseCurrentConnection.Location = New System.Drawing.Point(63, 169)
        Me.chkUseCurrentConnection.Name = "chkUseCurrentConnection"
        Me.chkUseCurrentConnection.Size = New System.Drawing.Size(463, 20)
        Me.chkUseCurrentConnection.TabIndex = 6
        Me.chkUseCurrentConnection.Text = "Use your current database connection"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(63, 41)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(447, 66)
        Me.UltraLabel4.TabIndex = 5
        Me.UltraLabel4.Text = "Welcome to the Tortenix Insight Workspace Wizard.   This wizard will help you crea" & _
    "te a workspace containing data.  Use the Navigate buttons to move through the op" & _
    "tions."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.Tortenix.Insight.My.Resources.Resources.NewWorkspace32
        Me.PictureBox1.Location = New System.Drawing.Point(23, 41)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 38)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.gbConnection)
        Me.UltraTabPageControl6.Controls.Add(Me.btnEditConnection)
        Me.UltraTabPageControl6.Controls.Add(Me.btnNewConnection)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl6.Controls.Add(Me.cboConnection)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel10)
        Me.UltraTabPageControl6.Controls.Add(Me.PictureBox6)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(766, 366)
        '
        'gbConnection
        '
        Me.gbConnection.BackColor = System.Drawing.Color.Transparent
        Me.gbConnection.Controls.Add(Me.btnConnectionDelete)
        Me.gbConnection.Controls.Add(Me.btnTestConnection)
        Me.gbConnection.Controls.Add(Me.UltraLabel14)
        Me.gbConnection.Controls.Add(Me.txtConnectionName)
        Me.gbConnection.Controls.Add(Me.btnConnectionCancel)
        Me.gbConnection.Controls.Add(Me.btnConnectionOK)
        Me.gbConnection.Controls.Add(Me.tcConnectionTypes)
        Me.gbConnection.Controls.Add(Me.gbConnectTypes)
        Me.gbConnection.Location = New System.Drawing.Point(100, 89)
        Me.gbConnection.Name = "gbConnection"
        Me.gbConnection.Size = New System.Drawing.Size(650, 270)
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
        Appearance20.TextVAlignAsString = "Middle"
        Me.UltraLabel14.Appearance = Appearance20
        Me.UltraLabel14.Location = New System.Drawing.Point(229, 19)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(38, 23)
        Me.UltraLabel14.TabIndex = 18
        Me.UltraLabel14.Text = "Name:"
        '
        'txtConnectionName
        '
        Me.txtConnectionName.Location = New System.Drawing.Point(306, 19)
        Me.txtConnectionName.Name = "txtConnectionName"
        Me.txtConnectionName.Size = New System.Drawing.Size(332, 21)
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
        Me.tcConnectionTypes.Controls.Add(Me.UltraTabPageControl10)
        Me.tcConnectionTypes.Controls.Add(Me.UltraTabPageControl7)
        Me.tcConnectionTypes.Controls.Add(Me.UltraTabPageControl12)
        Me.tcConnectionTypes.Location = New System.Drawing.Point(226, 46)
        Me.tcConnectionTypes.Name = "tcConnectionTypes"
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.tcConnectionTypes.SelectedTabAppearance = Appearance2
        Me.tcConnectionTypes.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tcConnectionTypes.Size = New System.Drawing.Size(412, 157)
        Me.tcConnectionTypes.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        Me.tcConnectionTypes.TabIndex = 11
        Appearance21.BackColor = System.Drawing.Color.Transparent
        UltraTab1.Appearance = Appearance21
        UltraTab1.TabPage = Me.UltraTabPageControl8
        UltraTab1.Text = "tab2"
        UltraTab3.TabPage = Me.UltraTabPageControl10
        UltraTab3.Text = "tab4"
        UltraTab4.TabPage = Me.UltraTabPageControl7
        UltraTab4.Text = "tab1"
        UltraTab5.TabPage = Me.UltraTabPageControl12
        UltraTab5.Text = "tab5"
        Me.tcConnectionTypes.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab3, UltraTab4, UltraTab5})
        Me.tcConnectionTypes.UseAppStyling = False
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
        Me.gbConnectTypes.TabIndex = 10
        Me.gbConnectTypes.TabStop = False
        Me.gbConnectTypes.Text = "Connection Type"
        '
        'optConnectionType
        '
        Me.optConnectionType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optConnectionType.CheckedIndex = 3
        ValueListItem3.DataValue = CType(3, Byte)
        ValueListItem3.DisplayText = "SQL Server or SQLExpress Server"
        ValueListItem4.DataValue = CType(4, Byte)
        ValueListItem4.DisplayText = "Microsoft Access Database"
        ValueListItem5.DataValue = CType(5, Byte)
        ValueListItem5.DisplayText = "Delimited File"
        ValueListItem6.DataValue = CType(6, Byte)
        ValueListItem6.DisplayText = "Excel"
        Me.optConnectionType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6})
        Me.optConnectionType.ItemSpacingVertical = 10
        Me.optConnectionType.Location = New System.Drawing.Point(6, 19)
        Me.optConnectionType.Name = "optConnectionType"
        Me.optConnectionType.Size = New System.Drawing.Size(199, 130)
        Me.optConnectionType.TabIndex = 9
        Me.optConnectionType.Text = "Excel"
        '
        'btnEditConnection
        '
        Me.btnEditConnection.Location = New System.Drawing.Point(414, 89)
        Me.btnEditConnection.Name = "btnEditConnection"
        Me.btnEditConnection.Size = New System.Drawing.Size(58, 23)
        Me.btnEditConnection.TabIndex = 19
        Me.btnEditConnection.Text = "Edit"
        '
        'btnNewConnection
        '
        Me.btnNewConnection.Location = New System.Drawing.Point(478, 89)
        Me.btnNewConnection.Name = "btnNewConnection"
        Me.btnNewConnection.Size = New System.Drawing.Size(101, 23)
        Me.btnNewConnection.TabIndex = 17
        Me.btnNewConnection.Text = "New Connection"
        '
        'UltraLabel11
        '
        Appearance3.TextVAlignAsString = "Middle"
        Me.UltraLabel11.Appearance = Appearance3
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
        Me.cboConnection.Size = New System.Drawing.Size(309, 22)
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
        Me.PictureBox6.Image = Global.Tortenix.Insight.My.Resources.Resources.NewWorkspace32
        Me.PictureBox6.Location = New System.Drawing.Point(23, 41)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(34, 38)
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
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(766, 366)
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
        Me.PictureBox3.Image = Global.Tortenix.Insight.My.Resources.Resources.NewWorkspace32
        Me.PictureBox3.Location = New System.Drawing.Point(24, 42)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(34, 38)
        Me.PictureBox3.TabIndex = 11
        Me.PictureBox3.TabStop = False
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel19)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl4.Controls.Add(Me.PictureBox4)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(766, 366)
        '
        'UltraLabel19
        '
        Me.UltraLabel19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel19.Location = New System.Drawing.Point(70, 116)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(347, 152)
        Me.UltraLabel19.TabIndex = 11
        Me.UltraLabel19.Text = "Click on the Create Workspce button on the Tool Ribbon above to create the worksp" & _
    "ace on populate with the selected data."
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(70, 30)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(341, 57)
        Me.UltraLabel5.TabIndex = 7
        Me.UltraLabel5.Text = "The Wizard now has all the information it requires to create your workspace"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = Global.Tortenix.Insight.My.Resources.Resources.Tick32
        Me.PictureBox4.Location = New System.Drawing.Point(30, 30)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(34, 38)
        Me.PictureBox4.TabIndex = 6
        Me.PictureBox4.TabStop = False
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
        Me.PictureBox7.TabIndex = 31
        Me.PictureBox7.TabStop = False
        '
        'frmReportWizard_Fill_Panel
        '
        Me.frmReportWizard_Fill_Panel.Controls.Add(Me.tcWizard)
        Me.frmReportWizard_Fill_Panel.Controls.Add(Me.StatusBar)
        Me.frmReportWizard_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmReportWizard_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmReportWizard_Fill_Panel.Location = New System.Drawing.Point(0, 158)
        Me.frmReportWizard_Fill_Panel.Name = "frmReportWizard_Fill_Panel"
        Me.frmReportWizard_Fill_Panel.Size = New System.Drawing.Size(774, 393)
        Me.frmReportWizard_Fill_Panel.TabIndex = 0
        '
        'tcWizard
        '
        Me.tcWizard.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl3)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl4)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl6)
        Me.tcWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcWizard.Location = New System.Drawing.Point(0, 0)
        Me.tcWizard.Name = "tcWizard"
        Me.tcWizard.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcWizard.Size = New System.Drawing.Size(774, 370)
        Me.tcWizard.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        Me.tcWizard.TabIndex = 0
        UltraTab2.Key = "Start"
        UltraTab2.TabPage = Me.UltraTabPageControl1
        UltraTab2.Text = "tab1"
        UltraTab6.Key = "Connection"
        UltraTab6.TabPage = Me.UltraTabPageControl6
        UltraTab6.Text = "Connection"
        UltraTab7.Key = "SQL"
        UltraTab7.TabPage = Me.UltraTabPageControl3
        UltraTab7.Text = "tab3"
        UltraTab8.Key = "Finish"
        UltraTab8.TabPage = Me.UltraTabPageControl4
        UltraTab8.Text = "tab4"
        Me.tcWizard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2, UltraTab6, UltraTab7, UltraTab8})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(774, 370)
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 370)
        Me.StatusBar.Name = "StatusBar"
        UltraStatusPanel1.Key = "Process"
        UltraStatusPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel2.Key = "ProgressBar"
        UltraStatusPanel2.ProgressBarInfo.Label = ""
        UltraStatusPanel2.ProgressBarInfo.PercentFormat = ""
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Adjustable
        UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2})
        Me.StatusBar.Size = New System.Drawing.Size(774, 23)
        Me.StatusBar.TabIndex = 1
        '
        '_frmReportWizard_Toolbars_Dock_Area_Left
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmReportWizard_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 158)
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Name = "_frmReportWizard_Toolbars_Dock_Area_Left"
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 393)
        Me._frmReportWizard_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.tbManager.IsGlassSupported = False
        Me.tbManager.Ribbon.ApplicationMenu.FooterToolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3})
        Me.tbManager.Ribbon.ApplicationMenu.ToolAreaLeft.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool20})
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "File"
        ButtonTool21.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool21.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool21})
        RibbonGroup2.Caption = "Navigate"
        ButtonTool22.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool22.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool23.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool22, ButtonTool23})
        RibbonGroup3.Caption = "SQL"
        ButtonTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2, ButtonTool1})
        RibbonGroup4.Caption = "Workspace"
        ButtonTool4.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2, RibbonGroup3, RibbonGroup4})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance4.Image = Global.Tortenix.Insight.My.Resources.Resources.Close32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance4
        Appearance15.Image = Global.Tortenix.Insight.My.Resources.Resources.Close16
        ButtonTool5.SharedPropsInternal.AppearancesSmall.Appearance = Appearance15
        ButtonTool5.SharedPropsInternal.Caption = "Exit"
        Appearance5.Image = Global.Tortenix.Insight.My.Resources.Resources.Previous32
        ButtonTool6.SharedPropsInternal.AppearancesLarge.Appearance = Appearance5
        ButtonTool6.SharedPropsInternal.Caption = "Previous"
        Appearance6.Image = Global.Tortenix.Insight.My.Resources.Resources.Next32
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance6
        ButtonTool7.SharedPropsInternal.Caption = "Next"
        Appearance8.Image = Global.Tortenix.Insight.My.Resources.Resources.NewWorkspace32
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance8
        ButtonTool8.SharedPropsInternal.Caption = "Create WorkSpace"
        Appearance9.Image = Global.Tortenix.Insight.My.Resources.Resources.Open32
        ButtonTool9.SharedPropsInternal.AppearancesLarge.Appearance = Appearance9
        ButtonTool9.SharedPropsInternal.Caption = "Open SQL File"
        Appearance10.Image = Global.Tortenix.Insight.My.Resources.Resources.Save32
        ButtonTool10.SharedPropsInternal.AppearancesLarge.Appearance = Appearance10
        ButtonTool10.SharedPropsInternal.Caption = " Save SQL File"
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
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 393)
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
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 551)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Name = "_frmReportWizard_Toolbars_Dock_Area_Bottom"
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(774, 0)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "Folder")
        Me.ImageList.Images.SetKeyName(1, "Definition")
        Me.ImageList.Images.SetKeyName(2, "Plugin")
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'RibbonExtender
        '
        Me.RibbonExtender.ExtendCoreHelp = False
        Me.RibbonExtender.ExtendHelp = True
        Me.RibbonExtender.ExtendSupportTickets = False
        Me.RibbonExtender.ParentToolbarManager = Me.tbManager
        '
        'frmWorkspaceWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(774, 551)
        Me.Controls.Add(Me.frmReportWizard_Fill_Panel)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmWorkspaceWizard"
        Me.Text = "Workspace Wizard"
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.UltraTabPageControl8.PerformLayout()
        CType(Me.chkSQLIntegratedSecurity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSQLPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSQLUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSQLServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSQLDatabase, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.chkUseCurrentConnection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl5.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl11.ResumeLayout(False)
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmReportWizard_Fill_Panel.ResumeLayout(False)
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcWizard.ResumeLayout(False)
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmReportWizard_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tcWizard As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents txtSQL As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents cboConnection As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents btnNewConnection As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbConnection As System.Windows.Forms.GroupBox
    Friend WithEvents gbConnectTypes As System.Windows.Forms.GroupBox
    Friend WithEvents optConnectionType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents tcConnectionTypes As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtConnectionName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnConnectionCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnConnectionOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl10 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnEditConnection As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnTestConnection As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnConnectionDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblSQLDatabase As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkSQLIntegratedSecurity As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel17 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSQLPassword As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSQLUsername As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cboSQLServer As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel15 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboSQLDatabase As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents TimerProgress As System.Windows.Forms.Timer
    Friend WithEvents UltraTabPageControl11 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl12 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents chkTitleRow As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtWorkSheetNo As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnExcelFile As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtExcelFile As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkFirstRowContainsColumnNames As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtDelimiter As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtFlatFileName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnFlatFile As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel19 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAccessDatabase As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnSQLAccessDatabase As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel20 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel21 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAccessPassword As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkUseCurrentConnection As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents RibbonExtender As Tortenix.CoreV4.RibbonExtender
End Class
