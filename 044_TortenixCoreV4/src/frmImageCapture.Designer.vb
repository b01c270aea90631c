<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImageCapture
    Inherits System.Windows.Forms.Form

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
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveandClose")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Capture")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ScreenRectangle")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveandClose")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ScreenRectangle")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.frmImageCapture_Fill_Panel = New System.Windows.Forms.Panel()
        Me.pbImage = New System.Windows.Forms.PictureBox()
        Me._frmImageCapture_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmImageCapture_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmImageCapture_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.MouseHook = New Tortenix.CoreV4.WindowsHookLib.MouseHook()
        Me.RibbonExtender = New Tortenix.CoreV4.RibbonExtender(Me.components)
        Me.frmImageCapture_Fill_Panel.SuspendLayout()
        CType(Me.pbImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmImageCapture_Fill_Panel
        '
        Me.frmImageCapture_Fill_Panel.Controls.Add(Me.pbImage)
        Me.frmImageCapture_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmImageCapture_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmImageCapture_Fill_Panel.Location = New System.Drawing.Point(4, 158)
        Me.frmImageCapture_Fill_Panel.Name = "frmImageCapture_Fill_Panel"
        Me.frmImageCapture_Fill_Panel.Size = New System.Drawing.Size(808, 333)
        Me.frmImageCapture_Fill_Panel.TabIndex = 0
        '
        'pbImage
        '
        Me.pbImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbImage.Location = New System.Drawing.Point(0, 0)
        Me.pbImage.Name = "pbImage"
        Me.pbImage.Size = New System.Drawing.Size(808, 333)
        Me.pbImage.TabIndex = 0
        Me.pbImage.TabStop = False
        '
        '_frmImageCapture_Toolbars_Dock_Area_Left
        '
        Me._frmImageCapture_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmImageCapture_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmImageCapture_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmImageCapture_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmImageCapture_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 4
        Me._frmImageCapture_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 158)
        Me._frmImageCapture_Toolbars_Dock_Area_Left.Name = "_frmImageCapture_Toolbars_Dock_Area_Left"
        Me._frmImageCapture_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(4, 333)
        Me._frmImageCapture_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        '_frmImageCapture_Toolbars_Dock_Area_Right
        '
        Me._frmImageCapture_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmImageCapture_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmImageCapture_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmImageCapture_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmImageCapture_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 4
        Me._frmImageCapture_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(812, 158)
        Me._frmImageCapture_Toolbars_Dock_Area_Right.Name = "_frmImageCapture_Toolbars_Dock_Area_Right"
        Me._frmImageCapture_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(4, 333)
        Me._frmImageCapture_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_frmImageCapture_Toolbars_Dock_Area_Top
        '
        Me._frmImageCapture_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmImageCapture_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmImageCapture_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmImageCapture_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmImageCapture_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmImageCapture_Toolbars_Dock_Area_Top.Name = "_frmImageCapture_Toolbars_Dock_Area_Top"
        Me._frmImageCapture_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(816, 158)
        Me._frmImageCapture_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmImageCapture_Toolbars_Dock_Area_Bottom
        '
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 4
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 491)
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.Name = "_frmImageCapture_Toolbars_Dock_Area_Bottom"
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(816, 4)
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.tbManager.IsGlassSupported = False
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "File"
        ButtonTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonGroup2.Caption = "Capture"
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Appearance2.Image = My.Resources.Resources.Close32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance2
        ButtonTool4.SharedPropsInternal.Caption = "Quit"
        Appearance1.Image = My.Resources.Resources.SaveAndClose32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1
        ButtonTool5.SharedPropsInternal.Caption = "Save and Close"
        Appearance4.Image = My.Resources.Resources.Selection32
        ButtonTool6.SharedPropsInternal.AppearancesLarge.Appearance = Appearance4
        Appearance3.Image = My.Resources.Resources.Selection16
        ButtonTool6.SharedPropsInternal.AppearancesSmall.Appearance = Appearance3
        ButtonTool6.SharedPropsInternal.Caption = "Screen Rectangle"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool5, ButtonTool6})
        '
        'RibbonExtender
        '
        Me.RibbonExtender.ExtendCoreHelp = False
        Me.RibbonExtender.ExtendHelp = True
        Me.RibbonExtender.ExtendSupportTickets = False
        Me.RibbonExtender.ParentToolbarManager = Me.tbManager
        '
        'frmImageCapture
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(816, 495)
        Me.Controls.Add(Me.frmImageCapture_Fill_Panel)
        Me.Controls.Add(Me._frmImageCapture_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmImageCapture_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmImageCapture_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmImageCapture_Toolbars_Dock_Area_Top)
        Me.Name = "frmImageCapture"
        Me.Text = "Image Capture"
        Me.frmImageCapture_Fill_Panel.ResumeLayout(False)
        CType(Me.pbImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmImageCapture_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmImageCapture_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmImageCapture_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmImageCapture_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmImageCapture_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents MouseHook As WindowsHookLib.MouseHook
    Friend WithEvents pbImage As PictureBox
    Friend WithEvents RibbonExtender As RibbonExtender
End Class
