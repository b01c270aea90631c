<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBulkPupilSchoolTransfer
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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick an option to select a method", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select a date for the transfer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Create template spreadsheet", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Browse files", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter file to import", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.optPupilMatch = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDateOfTransfer = New Infragistics.Win.Misc.UltraLabel()
        Me.dptDateOfTransfer = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnCreateTemplate = New System.Windows.Forms.Button()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblInstructions = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnBrowse = New Infragistics.Win.Misc.UltraButton()
        Me.txtImportFile = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblImportFile = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblInvalidData = New Infragistics.Win.Misc.UltraLabel()
        Me.lbInvalidData = New System.Windows.Forms.ListBox()
        Me.lblValidFields = New Infragistics.Win.Misc.UltraLabel()
        Me.lbValidColumnHeaders = New System.Windows.Forms.ListBox()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lbImportInformation = New System.Windows.Forms.ListBox()
        Me.lblImportResult = New Infragistics.Win.Misc.UltraLabel()
        Me._frmBase_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmBase_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.frmBase_Fill_Panel = New System.Windows.Forms.Panel()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnPrevious = New Infragistics.Win.Misc.UltraButton()
        Me.btnNext = New Infragistics.Win.Misc.UltraButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lblSubTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.tcMain = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.optPupilMatch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dptDateOfTransfer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.txtImportFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcMain.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel3)
        Me.UltraTabPageControl1.Controls.Add(Me.optPupilMatch)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraTabPageControl1.Controls.Add(Me.lblDateOfTransfer)
        Me.UltraTabPageControl1.Controls.Add(Me.dptDateOfTransfer)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(884, 396)
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.Location = New System.Drawing.Point(30, 122)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(354, 23)
        Me.UltraLabel3.TabIndex = 16
        Me.UltraLabel3.Text = "Please select the method for identifying pupils"
        '
        'optPupilMatch
        '
        Me.optPupilMatch.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optPupilMatch.CheckedIndex = 0
        ValueListItem1.DataValue = "UsePupilNo"
        ValueListItem1.DisplayText = "Use Pupil No"
        ValueListItem2.DataValue = "UsePupilUPID"
        ValueListItem2.DisplayText = "Use Pupil UPID"
        Me.optPupilMatch.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optPupilMatch.ItemSpacingHorizontal = 8
        Me.optPupilMatch.ItemSpacingVertical = 8
        Me.optPupilMatch.Location = New System.Drawing.Point(44, 151)
        Me.optPupilMatch.Name = "optPupilMatch"
        Me.optPupilMatch.Size = New System.Drawing.Size(207, 24)
        Me.optPupilMatch.TabIndex = 15
        Me.optPupilMatch.Text = "Use Pupil No"
        UltraToolTipInfo1.ToolTipText = "Tick an option to select a method"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optPupilMatch, UltraToolTipInfo1)
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.UltraLabel2.Location = New System.Drawing.Point(30, 20)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(371, 31)
        Me.UltraLabel2.TabIndex = 14
        Me.UltraLabel2.Text = "Please select the date that you want the transfer to happen."
        '
        'lblDateOfTransfer
        '
        Appearance4.TextHAlignAsString = "Right"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblDateOfTransfer.Appearance = Appearance4
        Me.lblDateOfTransfer.Location = New System.Drawing.Point(30, 54)
        Me.lblDateOfTransfer.Name = "lblDateOfTransfer"
        Me.lblDateOfTransfer.Size = New System.Drawing.Size(100, 23)
        Me.lblDateOfTransfer.TabIndex = 13
        Me.lblDateOfTransfer.Text = "Date of Transfer:"
        '
        'dptDateOfTransfer
        '
        Me.dptDateOfTransfer.DateTime = Date.Now
        Me.dptDateOfTransfer.Location = New System.Drawing.Point(136, 57)
        Me.dptDateOfTransfer.Name = "dptDateOfTransfer"
        Me.dptDateOfTransfer.Size = New System.Drawing.Size(144, 21)
        Me.dptDateOfTransfer.TabIndex = 12
        UltraToolTipInfo2.ToolTipText = "Select a date for the transfer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dptDateOfTransfer, UltraToolTipInfo2)
        Me.dptDateOfTransfer.Value = Date.Now
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.btnCreateTemplate)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl2.Controls.Add(Me.lblInstructions)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(884, 396)
        '
        'btnCreateTemplate
        '
        Me.btnCreateTemplate.Location = New System.Drawing.Point(348, 93)
        Me.btnCreateTemplate.Name = "btnCreateTemplate"
        Me.btnCreateTemplate.Size = New System.Drawing.Size(104, 23)
        Me.InboxControlStyler1.SetStyleSettings(Me.btnCreateTemplate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.btnCreateTemplate.TabIndex = 5
        Me.btnCreateTemplate.Text = "Create Template"
        UltraToolTipInfo3.ToolTipText = "Create template spreadsheet"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnCreateTemplate, UltraToolTipInfo3)
        Me.btnCreateTemplate.UseVisualStyleBackColor = True
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.UltraLabel1.Location = New System.Drawing.Point(20, 58)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(278, 21)
        Me.UltraLabel1.TabIndex = 4
        Me.UltraLabel1.Text = "Please start entering data from the third row."
        '
        'lblInstructions
        '
        Me.lblInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lblInstructions.Location = New System.Drawing.Point(20, 21)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(580, 21)
        Me.lblInstructions.TabIndex = 3
        Me.lblInstructions.Text = "Click the 'Create template' button to create a template spreadsheet to populate " &
    "with your data."
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.btnBrowse)
        Me.UltraTabPageControl3.Controls.Add(Me.txtImportFile)
        Me.UltraTabPageControl3.Controls.Add(Me.lblImportFile)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(884, 396)
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(627, 16)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(24, 23)
        Me.btnBrowse.TabIndex = 5
        Me.btnBrowse.Text = "..."
        UltraToolTipInfo4.ToolTipText = "Browse files"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnBrowse, UltraToolTipInfo4)
        '
        'txtImportFile
        '
        Me.txtImportFile.Location = New System.Drawing.Point(92, 16)
        Me.txtImportFile.Name = "txtImportFile"
        Me.txtImportFile.ReadOnly = True
        Me.txtImportFile.Size = New System.Drawing.Size(529, 21)
        Me.txtImportFile.TabIndex = 4
        UltraToolTipInfo5.ToolTipText = "Enter file to import"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtImportFile, UltraToolTipInfo5)
        '
        'lblImportFile
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblImportFile.Appearance = Appearance1
        Me.lblImportFile.Location = New System.Drawing.Point(7, 20)
        Me.lblImportFile.Name = "lblImportFile"
        Me.lblImportFile.Size = New System.Drawing.Size(79, 23)
        Me.lblImportFile.TabIndex = 3
        Me.lblImportFile.Text = "Import File:"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.lblInvalidData)
        Me.UltraTabPageControl4.Controls.Add(Me.lbInvalidData)
        Me.UltraTabPageControl4.Controls.Add(Me.lblValidFields)
        Me.UltraTabPageControl4.Controls.Add(Me.lbValidColumnHeaders)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(884, 396)
        '
        'lblInvalidData
        '
        Me.lblInvalidData.Location = New System.Drawing.Point(152, 3)
        Me.lblInvalidData.Name = "lblInvalidData"
        Me.lblInvalidData.Size = New System.Drawing.Size(322, 21)
        Me.lblInvalidData.TabIndex = 8
        Me.lblInvalidData.Text = "Warnings / Errors"
        '
        'lbInvalidData
        '
        Me.lbInvalidData.ForeColor = System.Drawing.Color.Red
        Me.lbInvalidData.FormattingEnabled = True
        Me.lbInvalidData.Location = New System.Drawing.Point(152, 30)
        Me.lbInvalidData.Name = "lbInvalidData"
        Me.lbInvalidData.Size = New System.Drawing.Size(736, 342)
        Me.InboxControlStyler1.SetStyleSettings(Me.lbInvalidData, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lbInvalidData.TabIndex = 7
        '
        'lblValidFields
        '
        Me.lblValidFields.Location = New System.Drawing.Point(7, 3)
        Me.lblValidFields.Name = "lblValidFields"
        Me.lblValidFields.Size = New System.Drawing.Size(139, 21)
        Me.lblValidFields.TabIndex = 4
        Me.lblValidFields.Text = "Valid Column Headers"
        '
        'lbValidColumnHeaders
        '
        Me.lbValidColumnHeaders.ForeColor = System.Drawing.Color.Blue
        Me.lbValidColumnHeaders.FormattingEnabled = True
        Me.lbValidColumnHeaders.Location = New System.Drawing.Point(7, 30)
        Me.lbValidColumnHeaders.Name = "lbValidColumnHeaders"
        Me.lbValidColumnHeaders.Size = New System.Drawing.Size(139, 342)
        Me.InboxControlStyler1.SetStyleSettings(Me.lbValidColumnHeaders, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lbValidColumnHeaders.TabIndex = 3
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.lbImportInformation)
        Me.UltraTabPageControl5.Controls.Add(Me.lblImportResult)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(884, 396)
        '
        'lbImportInformation
        '
        Me.lbImportInformation.ForeColor = System.Drawing.Color.Blue
        Me.lbImportInformation.FormattingEnabled = True
        Me.lbImportInformation.Location = New System.Drawing.Point(7, 32)
        Me.lbImportInformation.Name = "lbImportInformation"
        Me.lbImportInformation.Size = New System.Drawing.Size(881, 342)
        Me.lbImportInformation.TabIndex = 4
        '
        'lblImportResult
        '
        Me.lblImportResult.AutoSize = True
        Me.lblImportResult.Location = New System.Drawing.Point(7, 3)
        Me.lblImportResult.Name = "lblImportResult"
        Me.lblImportResult.Size = New System.Drawing.Size(71, 14)
        Me.lblImportResult.TabIndex = 3
        Me.lblImportResult.Text = "Import Result"
        '
        '_frmBase_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Toolbars_Dock_Area_Top.Name = "_frmBase_Toolbars_Dock_Area_Top"
        Me._frmBase_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(884, 162)
        Me._frmBase_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(Tortenix.CoreV4.frmBase)
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = ""
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.UltraToolbarsManager1.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.UltraToolbarsManager1.Ribbon.Visible = True
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Appearance2.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Close32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance2
        ButtonTool5.SharedPropsInternal.Caption = "Close"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5})
        '
        '_frmBase_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 654)
        Me._frmBase_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(884, 0)
        Me._frmBase_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmBase_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmBase_Toolbars_Dock_Area_Left.Name = "_frmBase_Toolbars_Dock_Area_Left"
        Me._frmBase_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 492)
        Me._frmBase_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmBase_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(884, 162)
        Me._frmBase_Toolbars_Dock_Area_Right.Name = "_frmBase_Toolbars_Dock_Area_Right"
        Me._frmBase_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 492)
        Me._frmBase_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnCancel)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnPrevious)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnNext)
        Me.frmBase_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.StatusBar)
        Me.frmBase_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.frmBase_Fill_Panel.Name = "frmBase_Fill_Panel"
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(884, 492)
        Me.frmBase_Fill_Panel.TabIndex = 8
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(641, 439)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'btnPrevious
        '
        Me.btnPrevious.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrevious.Location = New System.Drawing.Point(722, 439)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(75, 24)
        Me.btnPrevious.TabIndex = 1
        Me.btnPrevious.Text = "Previous"
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Location = New System.Drawing.Point(803, 439)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 24)
        Me.btnNext.TabIndex = 0
        Me.btnNext.Text = "Next"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblSubTitle)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblTitle)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tcMain)
        Me.SplitContainer1.Size = New System.Drawing.Size(884, 469)
        Me.SplitContainer1.SplitterDistance = 69
        Me.SplitContainer1.TabIndex = 0
        '
        'lblSubTitle
        '
        Me.lblSubTitle.AutoSize = True
        Me.lblSubTitle.Location = New System.Drawing.Point(6, 35)
        Me.lblSubTitle.Name = "lblSubTitle"
        Me.lblSubTitle.Size = New System.Drawing.Size(57, 14)
        Me.lblSubTitle.TabIndex = 3
        Me.lblSubTitle.Text = "lblSubTitle"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(6, 6)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(54, 21)
        Me.lblTitle.TabIndex = 2
        Me.lblTitle.Text = "lblTitle"
        '
        'tcMain
        '
        Me.tcMain.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl2)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl3)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl4)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl5)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl1)
        Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMain.Location = New System.Drawing.Point(0, 0)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcMain.Size = New System.Drawing.Size(884, 396)
        Me.tcMain.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Office2007Ribbon
        Me.tcMain.TabIndex = 1
        UltraTab1.Key = "ImportType"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "tab1"
        UltraTab2.Key = "ImportTypeInstruction"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "tab2"
        UltraTab3.Key = "ImportFile"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "tab3"
        UltraTab4.Key = "ValidationResults"
        UltraTab4.TabPage = Me.UltraTabPageControl4
        UltraTab4.Text = "tab4"
        UltraTab5.Key = "ImportResults"
        UltraTab5.TabPage = Me.UltraTabPageControl5
        UltraTab5.Text = "tab5"
        Me.tcMain.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(884, 396)
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 469)
        Me.StatusBar.Name = "StatusBar"
        UltraStatusPanel1.Key = "StatusText"
        UltraStatusPanel1.Width = 600
        UltraStatusPanel2.Key = "ProgressBar"
        UltraStatusPanel2.ProgressBarInfo.Style = Infragistics.Win.UltraWinProgressBar.ProgressBarStyle.Continuous
        UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
        UltraStatusPanel2.Width = 300
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2})
        Me.StatusBar.Size = New System.Drawing.Size(884, 23)
        Me.StatusBar.TabIndex = 11
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Excel 97-2003 Workbook|*.xls"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "Excel 97-2003 Workbook|*.xls"
        '
        'frmBulkPupilSchoolTransfer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 654)
        Me.Controls.Add(Me.frmBase_Fill_Panel)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Top)
        Me.Name = "frmBulkPupilSchoolTransfer"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Bulk Pupil School Transfer"
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmBase_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.optPupilMatch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dptDateOfTransfer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.txtImportFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl5.PerformLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcMain.ResumeLayout(False)
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmBase_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblSubTitle As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitle As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tcMain As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents btnNext As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnPrevious As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnCreateTemplate As System.Windows.Forms.Button
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblInstructions As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnBrowse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtImportFile As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblImportFile As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblInvalidData As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lbInvalidData As System.Windows.Forms.ListBox
    Friend WithEvents lblValidFields As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lbValidColumnHeaders As System.Windows.Forms.ListBox
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lbImportInformation As System.Windows.Forms.ListBox
    Friend WithEvents lblImportResult As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents dptDateOfTransfer As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblDateOfTransfer As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optPupilMatch As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
End Class
