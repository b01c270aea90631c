<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFileBase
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
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("New")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Open")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAs")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Process")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StartProcess")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Analysis")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StartProcess")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("New")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFileBase))
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Open")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAs")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StartProcess")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Word")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExportToXML")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExportToExcel")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Analysis")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Me.frmBase_Fill_Panel = New System.Windows.Forms.Panel()
        Me._frmBase_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbFileBase = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmBase_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.RibbonExtender = New Tortenix.CoreV4.RibbonExtender(Me.components)
        Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbFileBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.BackColor = System.Drawing.Color.Transparent
        Me.frmBase_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Name = "frmBase_Fill_Panel"
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(700, 227)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(0, Infragistics.Win.DefaultableBoolean)))
        Me.frmBase_Fill_Panel.TabIndex = 0
        '
        '_frmBase_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 164)
        Me._frmBase_Toolbars_Dock_Area_Left.Name = "_frmBase_Toolbars_Dock_Area_Left"
        Me._frmBase_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 227)
        Me._frmBase_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbFileBase
        '
        'tbFileBase
        '
        Me.tbFileBase.DesignerFlags = 1
        Me.tbFileBase.DockWithinContainer = Me
        Me.tbFileBase.DockWithinContainerBaseType = GetType(Tortenix.CoreV4.frmBase)
        Me.tbFileBase.IsGlassSupported = False
        Me.tbFileBase.Ribbon.ApplicationMenu.ToolAreaLeft.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "File"
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool7.InstanceProps.IsFirstInGroup = True
        ButtonTool7.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7})
        RibbonGroup2.Caption = "Process"
        ButtonTool8.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool9.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        Me.tbFileBase.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbFileBase.Ribbon.QuickAccessToolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool10, ButtonTool11})
        Me.tbFileBase.Ribbon.Visible = True
        Me.tbFileBase.RuntimeCustomizationOptions = CType(7, Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions)
        Me.tbFileBase.ShowFullMenusDelay = 500
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        ButtonTool12.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1
        ButtonTool12.SharedPropsInternal.Caption = "New"
        ButtonTool12.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        ButtonTool13.SharedPropsInternal.AppearancesLarge.Appearance = Appearance2
        ButtonTool13.SharedPropsInternal.Caption = "Open"
        ButtonTool13.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        ButtonTool14.SharedPropsInternal.AppearancesLarge.Appearance = Appearance3
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        ButtonTool14.SharedPropsInternal.AppearancesSmall.Appearance = Appearance4
        ButtonTool14.SharedPropsInternal.Caption = "Save"
        ButtonTool14.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        ButtonTool15.SharedPropsInternal.AppearancesLarge.Appearance = Appearance5
        ButtonTool15.SharedPropsInternal.Caption = "Save As"
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        ButtonTool16.SharedPropsInternal.AppearancesLarge.Appearance = Appearance6
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        ButtonTool16.SharedPropsInternal.AppearancesSmall.Appearance = Appearance7
        ButtonTool16.SharedPropsInternal.Caption = "Start Process"
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        ButtonTool17.SharedPropsInternal.AppearancesLarge.Appearance = Appearance8
        ButtonTool17.SharedPropsInternal.Caption = "Word"
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        ButtonTool18.SharedPropsInternal.AppearancesLarge.Appearance = Appearance9
        ButtonTool18.SharedPropsInternal.Caption = "Export To XML"
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        ButtonTool19.SharedPropsInternal.AppearancesLarge.Appearance = Appearance10
        ButtonTool19.SharedPropsInternal.Caption = "Export To Excel"
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        ButtonTool20.SharedPropsInternal.AppearancesLarge.Appearance = Appearance11
        ButtonTool20.SharedPropsInternal.Caption = "Close Window"
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        ButtonTool21.SharedPropsInternal.AppearancesLarge.Appearance = Appearance12
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        ButtonTool21.SharedPropsInternal.AppearancesSmall.Appearance = Appearance13
        ButtonTool21.SharedPropsInternal.Caption = "Tortenix Insight"
        Me.tbFileBase.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19, ButtonTool20, ButtonTool21})
        '
        '_frmBase_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(700, 164)
        Me._frmBase_Toolbars_Dock_Area_Right.Name = "_frmBase_Toolbars_Dock_Area_Right"
        Me._frmBase_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 227)
        Me._frmBase_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbFileBase
        '
        '_frmBase_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Toolbars_Dock_Area_Top.Name = "_frmBase_Toolbars_Dock_Area_Top"
        Me._frmBase_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(700, 164)
        Me._frmBase_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbFileBase
        '
        '_frmBase_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 391)
        Me._frmBase_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(700, 0)
        Me._frmBase_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbFileBase
        '
        'RibbonExtender
        '
        Me.RibbonExtender.ExtendCoreHelp = False
        Me.RibbonExtender.ExtendHelp = True
        Me.RibbonExtender.ExtendSupportTickets = False
        Me.RibbonExtender.ParentToolbarManager = Me.tbFileBase
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 391)
        Me.StatusBar.Name = "StatusBar"
        UltraStatusPanel1.Text = "Progress"
        UltraStatusPanel1.Width = 200
        UltraStatusPanel2.ProgressBarInfo.ShowLabel = False
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Progress
        UltraStatusPanel2.Width = 300
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2})
        Me.StatusBar.Size = New System.Drawing.Size(700, 25)
        Me.StatusBar.TabIndex = 8
        Me.StatusBar.Text = "StatusBar"
        Me.StatusBar.ViewStyle = Infragistics.Win.UltraWinStatusBar.ViewStyle.Office2007
        '
        'frmFileBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 416)
        Me.Controls.Add(Me.frmBase_Fill_Panel)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Top)
        Me.Name = "frmFileBase"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(0, Infragistics.Win.DefaultableBoolean)))
        Me.Text = "frmFileBase"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbFileBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Public WithEvents frmBase_Fill_Panel As System.Windows.Forms.Panel
    Private WithEvents tbFileBase As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents RibbonExtender As Tortenix.CoreV4.RibbonExtender
    Private WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
End Class
