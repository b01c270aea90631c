<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHelp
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
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbHelp")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Back")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Forward")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Stop")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Home")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OnTop")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Search")
        Dim TextBoxTool1 As Infragistics.Win.UltraWinToolbars.TextBoxTool = New Infragistics.Win.UltraWinToolbars.TextBoxTool("Search")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("btnSearch")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Back")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Forward")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Stop")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Home")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Contents")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OnTop")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim TextBoxTool2 As Infragistics.Win.UltraWinToolbars.TextBoxTool = New Infragistics.Win.UltraWinToolbars.TextBoxTool("Search")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("btnSearch")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHelp))
        Me.frmHelp_Fill_Panel = New System.Windows.Forms.Panel()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tvContents = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCloseContents = New System.Windows.Forms.Button()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.WPFElementHost = New System.Windows.Forms.Integration.ElementHost()
        Me._frmHelp_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmHelp_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmHelp_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmHelp_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.frmHelp_Fill_Panel.SuspendLayout()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.tvContents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmHelp_Fill_Panel
        '
        Me.frmHelp_Fill_Panel.Controls.Add(Me.SplitContainer)
        Me.frmHelp_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmHelp_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmHelp_Fill_Panel.Location = New System.Drawing.Point(0, 52)
        Me.frmHelp_Fill_Panel.Name = "frmHelp_Fill_Panel"
        Me.frmHelp_Fill_Panel.Size = New System.Drawing.Size(650, 643)
        Me.frmHelp_Fill_Panel.TabIndex = 0
        '
        'SplitContainer
        '
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer.Name = "SplitContainer"
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer.Panel1.Controls.Add(Me.Panel2)
        Me.SplitContainer.Panel1.Margin = New System.Windows.Forms.Padding(20)
        Me.SplitContainer.Panel1MinSize = 125
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.WPFElementHost)
        Me.SplitContainer.Size = New System.Drawing.Size(650, 643)
        Me.SplitContainer.SplitterDistance = 215
        Me.SplitContainer.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.tvContents)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(209, 637)
        Me.Panel2.TabIndex = 0
        '
        'tvContents
        '
        Me.tvContents.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.tvContents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvContents.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.tvContents.Location = New System.Drawing.Point(0, 23)
        Me.tvContents.Name = "tvContents"
        Me.tvContents.NodeConnectorColor = System.Drawing.SystemColors.ControlDark
        Me.tvContents.NodeConnectorStyle = Infragistics.Win.UltraWinTree.NodeConnectorStyle.None
        Me.tvContents.ShowLines = False
        Me.tvContents.ShowRootLines = False
        Me.tvContents.Size = New System.Drawing.Size(209, 614)
        Me.tvContents.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel1.Controls.Add(Me.btnCloseContents)
        Me.Panel1.Controls.Add(Me.UltraLabel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(209, 23)
        Me.Panel1.TabIndex = 0
        '
        'btnCloseContents
        '
        Me.btnCloseContents.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCloseContents.FlatAppearance.BorderSize = 0
        Me.btnCloseContents.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseContents.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseContents.Location = New System.Drawing.Point(187, 1)
        Me.btnCloseContents.Name = "btnCloseContents"
        Me.btnCloseContents.Size = New System.Drawing.Size(21, 21)
        Me.btnCloseContents.TabIndex = 2
        Me.btnCloseContents.Text = "X"
        Me.btnCloseContents.UseVisualStyleBackColor = True
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(4, 4)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 16)
        Me.UltraLabel1.TabIndex = 1
        Me.UltraLabel1.Text = "Table of Contents"
        '
        'WPFElementHost
        '
        Me.WPFElementHost.BackColor = System.Drawing.Color.White
        Me.WPFElementHost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WPFElementHost.Location = New System.Drawing.Point(0, 0)
        Me.WPFElementHost.Name = "WPFElementHost"
        Me.WPFElementHost.Size = New System.Drawing.Size(431, 643)
        Me.WPFElementHost.TabIndex = 0
        Me.WPFElementHost.Text = "ElementHost1"
        Me.WPFElementHost.Child = Nothing
        '
        '_frmHelp_Toolbars_Dock_Area_Left
        '
        Me._frmHelp_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmHelp_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._frmHelp_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmHelp_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmHelp_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 52)
        Me._frmHelp_Toolbars_Dock_Area_Left.Name = "_frmHelp_Toolbars_Dock_Area_Left"
        Me._frmHelp_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 643)
        Me._frmHelp_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.tbManager.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.IsMainMenuBar = True
        ButtonTool6.InstanceProps.IsFirstInGroup = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8})
        UltraToolbar1.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.None
        UltraToolbar1.Text = "Help"
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 1
        TextBoxTool1.InstanceProps.Width = 200
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {TextBoxTool1, ButtonTool9})
        UltraToolbar2.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar2.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.None
        UltraToolbar2.Text = "Search"
        Me.tbManager.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2})
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        ButtonTool10.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1
        ButtonTool10.SharedPropsInternal.Caption = "Back"
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        ButtonTool11.SharedPropsInternal.AppearancesSmall.Appearance = Appearance2
        ButtonTool11.SharedPropsInternal.Caption = "Forward"
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        ButtonTool12.SharedPropsInternal.AppearancesSmall.Appearance = Appearance3
        ButtonTool12.SharedPropsInternal.Caption = "Stop"
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        ButtonTool13.SharedPropsInternal.AppearancesSmall.Appearance = Appearance4
        ButtonTool13.SharedPropsInternal.Caption = "Refresh"
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        ButtonTool14.SharedPropsInternal.AppearancesSmall.Appearance = Appearance5
        ButtonTool14.SharedPropsInternal.Caption = "Home"
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        ButtonTool15.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        ButtonTool15.SharedPropsInternal.Caption = "Print"
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        ButtonTool16.SharedPropsInternal.AppearancesSmall.Appearance = Appearance7
        ButtonTool16.SharedPropsInternal.Caption = "Contents"
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        ButtonTool17.SharedPropsInternal.AppearancesSmall.Appearance = Appearance8
        ButtonTool17.SharedPropsInternal.Caption = "OnTop"
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        ButtonTool18.SharedPropsInternal.AppearancesSmall.Appearance = Appearance9
        ButtonTool18.SharedPropsInternal.Caption = "Search."
        ButtonTool18.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16, ButtonTool17, TextBoxTool2, ButtonTool18})
        '
        '_frmHelp_Toolbars_Dock_Area_Right
        '
        Me._frmHelp_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmHelp_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._frmHelp_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmHelp_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmHelp_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(650, 52)
        Me._frmHelp_Toolbars_Dock_Area_Right.Name = "_frmHelp_Toolbars_Dock_Area_Right"
        Me._frmHelp_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 643)
        Me._frmHelp_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_frmHelp_Toolbars_Dock_Area_Top
        '
        Me._frmHelp_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmHelp_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._frmHelp_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmHelp_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmHelp_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmHelp_Toolbars_Dock_Area_Top.Name = "_frmHelp_Toolbars_Dock_Area_Top"
        Me._frmHelp_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(650, 52)
        Me._frmHelp_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmHelp_Toolbars_Dock_Area_Bottom
        '
        Me._frmHelp_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmHelp_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._frmHelp_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmHelp_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmHelp_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 695)
        Me._frmHelp_Toolbars_Dock_Area_Bottom.Name = "_frmHelp_Toolbars_Dock_Area_Bottom"
        Me._frmHelp_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(650, 0)
        Me._frmHelp_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'frmHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(650, 695)
        Me.Controls.Add(Me.frmHelp_Fill_Panel)
        Me.Controls.Add(Me._frmHelp_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmHelp_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmHelp_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmHelp_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmHelp"
        Me.Text = "Help"
        Me.frmHelp_Fill_Panel.ResumeLayout(False)
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.tvContents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmHelp_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmHelp_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmHelp_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmHelp_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmHelp_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents tvContents As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCloseContents As System.Windows.Forms.Button
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents WPFElementHost As System.Windows.Forms.Integration.ElementHost
    Public WithEvents FlowDocumentReader As System.Windows.Controls.FlowDocumentReader
End Class
