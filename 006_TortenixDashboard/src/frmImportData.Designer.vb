<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportData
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
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select whether you would like to loan the resources for free or hire them out at a pr" & _
                "ice", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem19 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem20 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem21 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem22 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem23 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem24 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem25 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem26 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem27 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem28 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem29 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem30 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem31 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem32 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem33 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the type of data you would like to import", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to go to next step", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to cancel process", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to go to previous step", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to create template", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to browse files", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter file you want to import", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to save valid", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to save errors", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Warnings / Errors", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Valid column headers", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to save errors", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Import result", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblUseSerialNo = New Infragistics.Win.Misc.UltraLabel()
        Me.optUseSerialNo = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optIsHire = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblIsHire = New Infragistics.Win.Misc.UltraLabel()
        Me.optImportType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.btnNext = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnPrevious = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnCreateTemplate = New System.Windows.Forms.Button()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblInstructions = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnBrowse = New Infragistics.Win.Misc.UltraButton()
        Me.txtImportFile = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblImportFile = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnSeparateValid = New Infragistics.Win.Misc.UltraButton()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.lblInvalidData = New Infragistics.Win.Misc.UltraLabel()
        Me.lbInvalidData = New System.Windows.Forms.ListBox()
        Me.lblValidFields = New Infragistics.Win.Misc.UltraLabel()
        Me.lbValidColumnHeaders = New System.Windows.Forms.ListBox()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnSaveError = New Infragistics.Win.Misc.UltraButton()
        Me.lbImportInformation = New System.Windows.Forms.ListBox()
        Me.lblImportResult = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lblSubTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.tcMain = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me._frmBase_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmBase_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.optUseSerialNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optIsHire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optImportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.txtImportFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcMain.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.lblUseSerialNo)
        Me.UltraTabPageControl1.Controls.Add(Me.optUseSerialNo)
        Me.UltraTabPageControl1.Controls.Add(Me.optIsHire)
        Me.UltraTabPageControl1.Controls.Add(Me.lblIsHire)
        Me.UltraTabPageControl1.Controls.Add(Me.optImportType)
        Me.UltraTabPageControl1.Controls.Add(Me.btnNext)
        Me.UltraTabPageControl1.Controls.Add(Me.btnCancel)
        Me.UltraTabPageControl1.Controls.Add(Me.btnPrevious)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(910, 416)
        '
        'lblUseSerialNo
        '
        Me.lblUseSerialNo.Location = New System.Drawing.Point(438, 170)
        Me.lblUseSerialNo.Name = "lblUseSerialNo"
        Me.lblUseSerialNo.Size = New System.Drawing.Size(190, 27)
        Me.lblUseSerialNo.TabIndex = 9
        Me.lblUseSerialNo.Text = "Do you want to import using the resources Serial Number or Ref ID?"
        Me.lblUseSerialNo.Visible = False
        '
        'optUseSerialNo
        '
        Me.optUseSerialNo.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optUseSerialNo.CheckedIndex = 0
        ValueListItem1.DataValue = CType(False, Object)
        ValueListItem1.DisplayText = "Ref ID"
        ValueListItem2.DataValue = CType(True, Object)
        ValueListItem2.DisplayText = "Serial No"
        Me.optUseSerialNo.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optUseSerialNo.Location = New System.Drawing.Point(438, 203)
        Me.optUseSerialNo.Name = "optUseSerialNo"
        Me.optUseSerialNo.Size = New System.Drawing.Size(135, 22)
        Me.optUseSerialNo.TabIndex = 8
        Me.optUseSerialNo.Text = "Ref ID"
        Me.optUseSerialNo.Visible = False
        '
        'optIsHire
        '
        Me.optIsHire.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optIsHire.CheckedIndex = 0
        ValueListItem3.DataValue = CType(False, Object)
        ValueListItem3.DisplayText = "Loan"
        ValueListItem4.DataValue = CType(True, Object)
        ValueListItem4.DisplayText = "Hire"
        Me.optIsHire.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.optIsHire.Location = New System.Drawing.Point(438, 285)
        Me.optIsHire.Name = "optIsHire"
        Me.optIsHire.Size = New System.Drawing.Size(106, 18)
        Me.optIsHire.TabIndex = 7
        Me.optIsHire.Text = "Loan"
        UltraToolTipInfo1.ToolTipText = "Select whether you would like to loan the resources for free or hire them out at " & _
    "a price"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optIsHire, UltraToolTipInfo1)
        Me.optIsHire.Visible = False
        '
        'lblIsHire
        '
        Me.lblIsHire.Location = New System.Drawing.Point(437, 264)
        Me.lblIsHire.Name = "lblIsHire"
        Me.lblIsHire.Size = New System.Drawing.Size(100, 23)
        Me.lblIsHire.TabIndex = 6
        Me.lblIsHire.Text = "Hire or Loan?"
        Me.lblIsHire.Visible = False
        '
        'optImportType
        '
        Me.optImportType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem5.DataValue = CType(0, Byte)
        ValueListItem5.DisplayText = "Pupils Only"
        ValueListItem6.DataValue = CType(1, Byte)
        ValueListItem6.DisplayText = "Payers Only"
        ValueListItem7.DataValue = CType(2, Byte)
        ValueListItem7.DisplayText = "Payers Organisations Only"
        ValueListItem8.DataValue = CType(12, Byte)
        ValueListItem8.DisplayText = "School Only"
        ValueListItem9.DataValue = CType(11, Byte)
        ValueListItem9.DisplayText = "Centre Only"
        ValueListItem10.DataValue = CType(20, Byte)
        ValueListItem10.DisplayText = "Teacher Only"
        ValueListItem11.DataValue = CType(21, Byte)
        ValueListItem11.DisplayText = "Groups Only"
        ValueListItem12.DataValue = CType(13, Byte)
        ValueListItem12.DisplayText = "Resources Only"
        ValueListItem13.DataValue = CType(24, Byte)
        ValueListItem13.DisplayText = "Resource Types"
        ValueListItem14.DataValue = CType(3, Byte)
        ValueListItem14.DisplayText = "School Billed Schedules by Teacher Time"
        ValueListItem15.DataValue = CType(10, Byte)
        ValueListItem15.DisplayText = "School Tuition Billed By Teacher Time"
        ValueListItem16.DataValue = CType(4, Byte)
        ValueListItem16.DisplayText = "School Billed Schedules Per Pupil"
        ValueListItem17.DataValue = CType(9, Byte)
        ValueListItem17.DisplayText = "School Tuition Billed Per Pupil"
        ValueListItem18.DataValue = CType(5, Byte)
        ValueListItem18.DisplayText = "School Schedules Payer Billed"
        ValueListItem19.DataValue = CType(8, Byte)
        ValueListItem19.DisplayText = "School Tuition Payer Billed"
        ValueListItem20.DataValue = CType(27, Byte)
        ValueListItem20.DisplayText = "Group Schedules"
        ValueListItem21.DataValue = CType(6, Byte)
        ValueListItem21.DisplayText = "Centre Schedules"
        ValueListItem22.DataValue = CType(7, Byte)
        ValueListItem22.DisplayText = "Centre Tuition"
        ValueListItem23.DataValue = CType(26, Byte)
        ValueListItem23.DisplayText = "Allowance Activity School"
        ValueListItem24.DataValue = CType(30, Byte)
        ValueListItem24.DisplayText = "Allowance Activity Centre"
        ValueListItem25.DataValue = CType(22, Byte)
        ValueListItem25.DisplayText = "Group Members"
        ValueListItem26.DataValue = CType(14, Byte)
        ValueListItem26.DisplayText = "Pupil Resource Hire"
        ValueListItem27.DataValue = CType(15, Byte)
        ValueListItem27.DisplayText = "School Resource Hire"
        ValueListItem28.DataValue = CType(16, Byte)
        ValueListItem28.DisplayText = "School Pupil Resource Hire"
        ValueListItem29.DataValue = CType(17, Byte)
        ValueListItem29.DisplayText = "Centre Resource Hire"
        ValueListItem30.DataValue = CType(18, Byte)
        ValueListItem30.DisplayText = "Teacher Resource Hire"
        ValueListItem31.DataValue = CType(19, Byte)
        ValueListItem31.DisplayText = "Group Resource Hire"
        ValueListItem32.DataValue = CType(25, Byte)
        ValueListItem32.DisplayText = "Resource Hire From Scanner"
        ValueListItem33.DataValue = CType(29, Byte)
        ValueListItem33.DisplayText = "Waiting List"
        Me.optImportType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10, ValueListItem11, ValueListItem12, ValueListItem13, ValueListItem14, ValueListItem15, ValueListItem16, ValueListItem17, ValueListItem18, ValueListItem19, ValueListItem20, ValueListItem21, ValueListItem22, ValueListItem23, ValueListItem24, ValueListItem25, ValueListItem26, ValueListItem27, ValueListItem28, ValueListItem29, ValueListItem30, ValueListItem31, ValueListItem32, ValueListItem33})
        Me.optImportType.ItemSpacingHorizontal = 8
        Me.optImportType.ItemSpacingVertical = 8
        Me.optImportType.Location = New System.Drawing.Point(20, 15)
        Me.optImportType.Name = "optImportType"
        Me.optImportType.Size = New System.Drawing.Size(412, 376)
        Me.optImportType.TabIndex = 3
        UltraToolTipInfo2.ToolTipText = "Select the type of data you would like to import"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optImportType, UltraToolTipInfo2)
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Location = New System.Drawing.Point(829, 386)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 24)
        Me.btnNext.TabIndex = 0
        Me.btnNext.Text = "Next"
        UltraToolTipInfo3.ToolTipText = "Click to go to next step"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnNext, UltraToolTipInfo3)
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(667, 386)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        UltraToolTipInfo4.ToolTipText = "Click to cancel process"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnCancel, UltraToolTipInfo4)
        '
        'btnPrevious
        '
        Me.btnPrevious.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrevious.Location = New System.Drawing.Point(748, 386)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(75, 24)
        Me.btnPrevious.TabIndex = 1
        Me.btnPrevious.Text = "Previous"
        UltraToolTipInfo5.ToolTipText = "Click to go to previous step"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnPrevious, UltraToolTipInfo5)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.btnCreateTemplate)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl2.Controls.Add(Me.lblInstructions)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(910, 416)
        '
        'btnCreateTemplate
        '
        Me.btnCreateTemplate.Location = New System.Drawing.Point(463, 122)
        Me.btnCreateTemplate.Name = "btnCreateTemplate"
        Me.btnCreateTemplate.Size = New System.Drawing.Size(104, 23)
        Me.InboxControlStyler1.SetStyleSettings(Me.btnCreateTemplate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.btnCreateTemplate.TabIndex = 5
        Me.btnCreateTemplate.Text = "Create Template"
        UltraToolTipInfo6.ToolTipText = "Click to create template"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnCreateTemplate, UltraToolTipInfo6)
        Me.btnCreateTemplate.UseVisualStyleBackColor = True
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.UltraLabel1.Location = New System.Drawing.Point(20, 58)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(580, 21)
        Me.UltraLabel1.TabIndex = 4
        Me.UltraLabel1.Text = "Please remove any columns that are not relevant and start entering data from the t" & _
    "hird row."
        '
        'lblInstructions
        '
        Me.lblInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lblInstructions.Location = New System.Drawing.Point(20, 21)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(580, 21)
        Me.lblInstructions.TabIndex = 3
        Me.lblInstructions.Text = "Click the 'Create template' button to create a template spreadsheet to populate w" & _
    "ith your data."
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.btnBrowse)
        Me.UltraTabPageControl3.Controls.Add(Me.txtImportFile)
        Me.UltraTabPageControl3.Controls.Add(Me.lblImportFile)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(910, 416)
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(627, 16)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(24, 23)
        Me.btnBrowse.TabIndex = 5
        Me.btnBrowse.Text = "..."
        UltraToolTipInfo7.ToolTipText = "Click to browse files"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnBrowse, UltraToolTipInfo7)
        '
        'txtImportFile
        '
        Me.txtImportFile.Location = New System.Drawing.Point(92, 16)
        Me.txtImportFile.Name = "txtImportFile"
        Me.txtImportFile.ReadOnly = True
        Me.txtImportFile.Size = New System.Drawing.Size(529, 21)
        Me.txtImportFile.TabIndex = 4
        Me.txtImportFile.TabStop = False
        UltraToolTipInfo8.ToolTipText = "Enter file you want to import"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtImportFile, UltraToolTipInfo8)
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
        Me.UltraTabPageControl4.Controls.Add(Me.btnSeparateValid)
        Me.UltraTabPageControl4.Controls.Add(Me.btnSave)
        Me.UltraTabPageControl4.Controls.Add(Me.lblInvalidData)
        Me.UltraTabPageControl4.Controls.Add(Me.lbInvalidData)
        Me.UltraTabPageControl4.Controls.Add(Me.lblValidFields)
        Me.UltraTabPageControl4.Controls.Add(Me.lbValidColumnHeaders)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(910, 416)
        '
        'btnSeparateValid
        '
        Me.btnSeparateValid.Location = New System.Drawing.Point(310, 386)
        Me.btnSeparateValid.Name = "btnSeparateValid"
        Me.btnSeparateValid.Size = New System.Drawing.Size(132, 23)
        Me.btnSeparateValid.TabIndex = 12
        Me.btnSeparateValid.Text = "Separate Valid Data"
        UltraToolTipInfo9.ToolTipText = "Click to save valid"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnSeparateValid, UltraToolTipInfo9)
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(586, 386)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 24)
        Me.btnSave.TabIndex = 9
        Me.btnSave.Text = "Save Errors"
        UltraToolTipInfo10.ToolTipText = "Click to save errors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnSave, UltraToolTipInfo10)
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
        UltraToolTipInfo11.ToolTipText = "Warnings / Errors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lbInvalidData, UltraToolTipInfo11)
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
        UltraToolTipInfo12.ToolTipText = "Valid column headers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lbValidColumnHeaders, UltraToolTipInfo12)
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.btnSaveError)
        Me.UltraTabPageControl5.Controls.Add(Me.lbImportInformation)
        Me.UltraTabPageControl5.Controls.Add(Me.lblImportResult)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(910, 416)
        '
        'btnSaveError
        '
        Me.btnSaveError.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveError.Location = New System.Drawing.Point(573, 386)
        Me.btnSaveError.Name = "btnSaveError"
        Me.btnSaveError.Size = New System.Drawing.Size(88, 24)
        Me.btnSaveError.TabIndex = 10
        Me.btnSaveError.Text = "Save Errors"
        UltraToolTipInfo13.ToolTipText = "Click to save errors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnSaveError, UltraToolTipInfo13)
        '
        'lbImportInformation
        '
        Me.lbImportInformation.ForeColor = System.Drawing.Color.Blue
        Me.lbImportInformation.FormattingEnabled = True
        Me.lbImportInformation.Location = New System.Drawing.Point(7, 32)
        Me.lbImportInformation.Name = "lbImportInformation"
        Me.lbImportInformation.Size = New System.Drawing.Size(881, 342)
        Me.InboxControlStyler1.SetStyleSettings(Me.lbImportInformation, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lbImportInformation.TabIndex = 4
        UltraToolTipInfo14.ToolTipText = "Import result"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lbImportInformation, UltraToolTipInfo14)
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
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.frmBase_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.frmBase_Fill_Panel.Name = "frmBase_Fill_Panel"
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(910, 480)
        Me.frmBase_Fill_Panel.TabIndex = 0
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
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tcMain)
        Me.SplitContainer1.Size = New System.Drawing.Size(910, 480)
        Me.SplitContainer1.SplitterDistance = 60
        Me.SplitContainer1.TabIndex = 0
        '
        'lblSubTitle
        '
        Me.lblSubTitle.AutoSize = True
        Me.lblSubTitle.Location = New System.Drawing.Point(7, 36)
        Me.lblSubTitle.Name = "lblSubTitle"
        Me.lblSubTitle.Size = New System.Drawing.Size(57, 14)
        Me.lblSubTitle.TabIndex = 1
        Me.lblSubTitle.Text = "lblSubTitle"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(7, 7)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(54, 21)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "lblTitle"
        '
        'tcMain
        '
        Me.tcMain.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl1)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl2)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl3)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl4)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl5)
        Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMain.Location = New System.Drawing.Point(0, 0)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnNext, Me.btnCancel, Me.btnPrevious})
        Me.tcMain.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcMain.Size = New System.Drawing.Size(910, 416)
        Me.tcMain.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio
        Me.tcMain.TabIndex = 0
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
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnNext)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnCancel)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnPrevious)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(910, 416)
        '
        '_frmBase_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmBase_Toolbars_Dock_Area_Left.Name = "_frmBase_Toolbars_Dock_Area_Left"
        Me._frmBase_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 480)
        Me._frmBase_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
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
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance2
        Appearance3.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Close16
        ButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance3
        ButtonTool2.SharedPropsInternal.Caption = "Close"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2})
        '
        '_frmBase_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(910, 162)
        Me._frmBase_Toolbars_Dock_Area_Right.Name = "_frmBase_Toolbars_Dock_Area_Right"
        Me._frmBase_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 480)
        Me._frmBase_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmBase_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Toolbars_Dock_Area_Top.Name = "_frmBase_Toolbars_Dock_Area_Top"
        Me._frmBase_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(910, 162)
        Me._frmBase_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmBase_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 642)
        Me._frmBase_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(910, 0)
        Me._frmBase_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 642)
        Me.StatusBar.Name = "StatusBar"
        UltraStatusPanel1.Key = "StatusText"
        UltraStatusPanel1.Width = 600
        UltraStatusPanel2.Key = "ProgressBar"
        UltraStatusPanel2.ProgressBarInfo.Style = Infragistics.Win.UltraWinProgressBar.ProgressBarStyle.Blocks
        UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
        UltraStatusPanel2.Width = 300
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2})
        Me.StatusBar.Size = New System.Drawing.Size(910, 23)
        Me.StatusBar.TabIndex = 5
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "Excel 97-2003 Workbook|*.xls"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Excel 97-2003 Workbook|*.xls"
        '
        'frmImportData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(910, 665)
        Me.Controls.Add(Me.frmBase_Fill_Panel)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Top)
        Me.Name = "frmImportData"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Import Data"
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me.StatusBar, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmBase_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.optUseSerialNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optIsHire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optImportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.txtImportFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl5.PerformLayout()
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcMain.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmBase_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblSubTitle As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitle As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tcMain As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnPrevious As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNext As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents optImportType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblInstructions As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnBrowse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtImportFile As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblImportFile As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents lblInvalidData As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblValidFields As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lbInvalidData As System.Windows.Forms.ListBox
    Friend WithEvents lbValidColumnHeaders As System.Windows.Forms.ListBox
    Friend WithEvents lbImportInformation As System.Windows.Forms.ListBox
    Friend WithEvents lblImportResult As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnCreateTemplate As System.Windows.Forms.Button
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents optIsHire As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblIsHire As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblUseSerialNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optUseSerialNo As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSaveError As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnSeparateValid As Infragistics.Win.Misc.UltraButton
End Class
