<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPivotWizard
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPivotWizard))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Navigate")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Data")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateDataset")
        Dim CreateDataset As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateDataset")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Quit As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Previous As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim [Next] As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim OpenReportDefinition As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenReportDefinition")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SaveReportDefinition As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveReportDefinition")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.frmReportWizard_Fill_Panel = New System.Windows.Forms.Panel()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.lblStepTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlColumnChoser = New System.Windows.Forms.Panel()
        Me.lvAvailableColumns = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lvSelectedColumns = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lblStepHelp = New Infragistics.Win.Misc.UltraLabel()
        Me.btnMoveDown = New Infragistics.Win.Misc.UltraButton()
        Me.btnMoveUp = New Infragistics.Win.Misc.UltraButton()
        Me.lblSelectedColumnsTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.lblAvailableColumnsTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.btnRemoveAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemoveSingle = New Infragistics.Win.Misc.UltraButton()
        Me.btnSelectAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnSelectSingle = New Infragistics.Win.Misc.UltraButton()
        Me._frmReportWizard_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmReportWizard_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmReportWizard_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.RibbonExtender = New Tortenix.CoreV4.RibbonExtender(Me.components)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmReportWizard_Fill_Panel.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlColumnChoser.SuspendLayout()
        CType(Me.lvAvailableColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvSelectedColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.frmReportWizard_Fill_Panel.Controls.Add(Me.PictureBox6)
        Me.frmReportWizard_Fill_Panel.Controls.Add(Me.lblStepTitle)
        Me.frmReportWizard_Fill_Panel.Controls.Add(Me.pnlColumnChoser)
        Me.frmReportWizard_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmReportWizard_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmReportWizard_Fill_Panel.Location = New System.Drawing.Point(4, 158)
        Me.frmReportWizard_Fill_Panel.Name = "frmReportWizard_Fill_Panel"
        Me.frmReportWizard_Fill_Panel.Size = New System.Drawing.Size(806, 394)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmReportWizard_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmReportWizard_Fill_Panel.TabIndex = 0
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(17, 18)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(34, 38)
        Me.PictureBox6.TabIndex = 34
        Me.PictureBox6.TabStop = False
        '
        'lblStepTitle
        '
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblStepTitle.Appearance = Appearance1
        Me.lblStepTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStepTitle.Location = New System.Drawing.Point(57, 18)
        Me.lblStepTitle.Name = "lblStepTitle"
        Me.lblStepTitle.Size = New System.Drawing.Size(522, 38)
        Me.lblStepTitle.TabIndex = 35
        Me.lblStepTitle.Text = "lblStepTitle"
        '
        'pnlColumnChoser
        '
        Me.pnlColumnChoser.Controls.Add(Me.lvAvailableColumns)
        Me.pnlColumnChoser.Controls.Add(Me.lvSelectedColumns)
        Me.pnlColumnChoser.Controls.Add(Me.lblStepHelp)
        Me.pnlColumnChoser.Controls.Add(Me.btnMoveDown)
        Me.pnlColumnChoser.Controls.Add(Me.btnMoveUp)
        Me.pnlColumnChoser.Controls.Add(Me.lblSelectedColumnsTitle)
        Me.pnlColumnChoser.Controls.Add(Me.lblAvailableColumnsTitle)
        Me.pnlColumnChoser.Controls.Add(Me.btnRemoveAll)
        Me.pnlColumnChoser.Controls.Add(Me.btnRemoveSingle)
        Me.pnlColumnChoser.Controls.Add(Me.btnSelectAll)
        Me.pnlColumnChoser.Controls.Add(Me.btnSelectSingle)
        Me.pnlColumnChoser.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlColumnChoser.Location = New System.Drawing.Point(0, 63)
        Me.pnlColumnChoser.Name = "pnlColumnChoser"
        Me.pnlColumnChoser.Size = New System.Drawing.Size(806, 331)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlColumnChoser, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlColumnChoser.TabIndex = 0
        Me.pnlColumnChoser.Visible = False
        '
        'lvAvailableColumns
        '
        Me.lvAvailableColumns.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvAvailableColumns.ItemSettings.SelectionType = Infragistics.Win.UltraWinListView.SelectionType.[Single]
        Me.lvAvailableColumns.Location = New System.Drawing.Point(30, 36)
        Me.lvAvailableColumns.Name = "lvAvailableColumns"
        Me.lvAvailableColumns.Size = New System.Drawing.Size(230, 260)
        Me.lvAvailableColumns.TabIndex = 49
        Me.lvAvailableColumns.Text = "UltraListView1"
        Me.lvAvailableColumns.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        Me.lvAvailableColumns.ViewSettingsList.MultiColumn = False
        '
        'lvSelectedColumns
        '
        Me.lvSelectedColumns.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvSelectedColumns.ItemSettings.SelectionType = Infragistics.Win.UltraWinListView.SelectionType.[Single]
        Me.lvSelectedColumns.Location = New System.Drawing.Point(337, 36)
        Me.lvSelectedColumns.Name = "lvSelectedColumns"
        Me.lvSelectedColumns.Size = New System.Drawing.Size(230, 260)
        Me.lvSelectedColumns.TabIndex = 48
        Me.lvSelectedColumns.Text = "UltraListView1"
        Me.lvSelectedColumns.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        Me.lvSelectedColumns.ViewSettingsList.MultiColumn = False
        '
        'lblStepHelp
        '
        Me.lblStepHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStepHelp.Location = New System.Drawing.Point(588, 36)
        Me.lblStepHelp.Name = "lblStepHelp"
        Me.lblStepHelp.Size = New System.Drawing.Size(197, 260)
        Me.lblStepHelp.TabIndex = 44
        Me.lblStepHelp.Text = "lblStepHelp"
        '
        'btnMoveDown
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnMoveDown.Appearance = Appearance2
        Me.btnMoveDown.AutoSize = True
        Me.btnMoveDown.Location = New System.Drawing.Point(647, 299)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(26, 26)
        Me.btnMoveDown.TabIndex = 43
        Me.btnMoveDown.Visible = False
        '
        'btnMoveUp
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.btnMoveUp.Appearance = Appearance3
        Me.btnMoveUp.AutoSize = True
        Me.btnMoveUp.Location = New System.Drawing.Point(613, 299)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(26, 26)
        Me.btnMoveUp.TabIndex = 42
        Me.btnMoveUp.Visible = False
        '
        'lblSelectedColumnsTitle
        '
        Appearance4.TextVAlignAsString = "Bottom"
        Me.lblSelectedColumnsTitle.Appearance = Appearance4
        Me.lblSelectedColumnsTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedColumnsTitle.Location = New System.Drawing.Point(337, 7)
        Me.lblSelectedColumnsTitle.Name = "lblSelectedColumnsTitle"
        Me.lblSelectedColumnsTitle.Size = New System.Drawing.Size(230, 23)
        Me.lblSelectedColumnsTitle.TabIndex = 41
        Me.lblSelectedColumnsTitle.Text = "lblSelectedColumnsTitle"
        '
        'lblAvailableColumnsTitle
        '
        Appearance5.TextVAlignAsString = "Bottom"
        Me.lblAvailableColumnsTitle.Appearance = Appearance5
        Me.lblAvailableColumnsTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvailableColumnsTitle.Location = New System.Drawing.Point(30, 7)
        Me.lblAvailableColumnsTitle.Name = "lblAvailableColumnsTitle"
        Me.lblAvailableColumnsTitle.Size = New System.Drawing.Size(218, 23)
        Me.lblAvailableColumnsTitle.TabIndex = 40
        Me.lblAvailableColumnsTitle.Text = "lblAvailableColumnsTitle"
        '
        'btnRemoveAll
        '
        Me.btnRemoveAll.Location = New System.Drawing.Point(277, 150)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.Size = New System.Drawing.Size(45, 23)
        Me.btnRemoveAll.TabIndex = 39
        Me.btnRemoveAll.Text = "<<"
        Me.btnRemoveAll.Visible = False
        '
        'btnRemoveSingle
        '
        Me.btnRemoveSingle.Location = New System.Drawing.Point(277, 121)
        Me.btnRemoveSingle.Name = "btnRemoveSingle"
        Me.btnRemoveSingle.Size = New System.Drawing.Size(45, 23)
        Me.btnRemoveSingle.TabIndex = 38
        Me.btnRemoveSingle.Text = "<"
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Location = New System.Drawing.Point(277, 85)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(45, 23)
        Me.btnSelectAll.TabIndex = 37
        Me.btnSelectAll.Text = ">>"
        Me.btnSelectAll.Visible = False
        '
        'btnSelectSingle
        '
        Me.btnSelectSingle.Location = New System.Drawing.Point(277, 56)
        Me.btnSelectSingle.Name = "btnSelectSingle"
        Me.btnSelectSingle.Size = New System.Drawing.Size(45, 23)
        Me.btnSelectSingle.TabIndex = 36
        Me.btnSelectSingle.Text = ">"
        '
        '_frmReportWizard_Toolbars_Dock_Area_Left
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmReportWizard_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 4
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 158)
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Name = "_frmReportWizard_Toolbars_Dock_Area_Left"
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(4, 394)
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
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1})
        RibbonGroup2.Caption = "Navigate"
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2, ButtonTool3})
        RibbonGroup3.Caption = "Data"
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2, RibbonGroup3})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        CreateDataset.SharedPropsInternal.AppearancesLarge.Appearance = Appearance6
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        CreateDataset.SharedPropsInternal.AppearancesSmall.Appearance = Appearance7
        CreateDataset.SharedPropsInternal.Caption = "Create Dataset"
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Quit.SharedPropsInternal.AppearancesLarge.Appearance = Appearance8
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        Quit.SharedPropsInternal.AppearancesSmall.Appearance = Appearance9
        Quit.SharedPropsInternal.Caption = "Quit"
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        Previous.SharedPropsInternal.AppearancesLarge.Appearance = Appearance10
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        Previous.SharedPropsInternal.AppearancesSmall.Appearance = Appearance11
        Previous.SharedPropsInternal.Caption = "Previous"
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        [Next].SharedPropsInternal.AppearancesLarge.Appearance = Appearance12
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        [Next].SharedPropsInternal.AppearancesSmall.Appearance = Appearance13
        [Next].SharedPropsInternal.Caption = "Next"
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        OpenReportDefinition.SharedPropsInternal.AppearancesLarge.Appearance = Appearance14
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        OpenReportDefinition.SharedPropsInternal.AppearancesSmall.Appearance = Appearance15
        OpenReportDefinition.SharedPropsInternal.Caption = "Open Report  Definition"
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        SaveReportDefinition.SharedPropsInternal.AppearancesLarge.Appearance = Appearance16
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        SaveReportDefinition.SharedPropsInternal.AppearancesSmall.Appearance = Appearance17
        SaveReportDefinition.SharedPropsInternal.Caption = "Save Report Definition"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {CreateDataset, Quit, Previous, [Next], OpenReportDefinition, SaveReportDefinition})
        '
        '_frmReportWizard_Toolbars_Dock_Area_Right
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmReportWizard_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 4
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(810, 158)
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Name = "_frmReportWizard_Toolbars_Dock_Area_Right"
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(4, 394)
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
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(814, 158)
        Me._frmReportWizard_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmReportWizard_Toolbars_Dock_Area_Bottom
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 4
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 552)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Name = "_frmReportWizard_Toolbars_Dock_Area_Bottom"
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(814, 4)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'RibbonExtender
        '
        Me.RibbonExtender.ExtendCoreHelp = False
        Me.RibbonExtender.ExtendHelp = True
        Me.RibbonExtender.ExtendSupportTickets = False
        Me.RibbonExtender.ParentToolbarManager = Me.tbManager
        '
        'frmPivotWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(814, 556)
        Me.Controls.Add(Me.frmReportWizard_Fill_Panel)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPivotWizard"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Pivot Wizard"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmReportWizard_Fill_Panel.ResumeLayout(False)
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlColumnChoser.ResumeLayout(False)
        Me.pnlColumnChoser.PerformLayout()
        CType(Me.lvAvailableColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvSelectedColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmReportWizard_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents pnlColumnChoser As System.Windows.Forms.Panel
    Friend WithEvents lblStepHelp As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnMoveDown As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnMoveUp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblSelectedColumnsTitle As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAvailableColumnsTitle As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnRemoveAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemoveSingle As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSelectAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSelectSingle As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblStepTitle As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents lvSelectedColumns As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents lvAvailableColumns As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents RibbonExtender As Tortenix.CoreV4.RibbonExtender
End Class
