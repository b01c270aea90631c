Partial Public Class TortenixSummons

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Summons")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Summons")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewSummons")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveSummons")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewSummons")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveSummons")
        Me.TortenixSummons_Fill_Panel = New System.Windows.Forms.Panel()
        Me.dgSummons = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.tblSummonSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.tbSummons = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixSummons_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixSummons_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixSummons_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixSummons_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.TortenixSummons_Fill_Panel.SuspendLayout()
        CType(Me.dgSummons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tblSummonSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbSummons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TortenixSummons_Fill_Panel
        '
        Me.TortenixSummons_Fill_Panel.Controls.Add(Me.dgSummons)
        Me.TortenixSummons_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixSummons_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.TortenixSummons_Fill_Panel.Name = "TortenixSummons_Fill_Panel"
        Me.TortenixSummons_Fill_Panel.Size = New System.Drawing.Size(975, 465)
        Me.TortenixSummons_Fill_Panel.TabIndex = 0
        '
        'dgSummons
        '
        Me.dgSummons.DataSource = Me.tblSummonSource
        Me.dgSummons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgSummons.Location = New System.Drawing.Point(0, 0)
        Me.dgSummons.Name = "dgSummons"
        Me.dgSummons.Size = New System.Drawing.Size(975, 465)
        Me.dgSummons.TabIndex = 0
        '
        'tblSummonSource
        '
        Me.tblSummonSource.DataSource = GetType(Tortenix.DataObject.Models.tblSummon)
        '
        'tbSummons
        '
        Me.tbSummons.DockWithinContainer = Me
        RibbonTab1.Caption = "Summons"
        RibbonGroup1.Caption = "Summons"
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbSummons.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        ButtonTool3.SharedPropsInternal.Caption = "New Summons"
        ButtonTool4.SharedPropsInternal.Caption = "Remove Summons"
        Me.tbSummons.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        '
        '_TortenixSummons_Toolbars_Dock_Area_Left
        '
        Me._TortenixSummons_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixSummons_Toolbars_Dock_Area_Left.Name = "_TortenixSummons_Toolbars_Dock_Area_Left"
        Me._TortenixSummons_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbSummons
        '
        '_TortenixSummons_Toolbars_Dock_Area_Right
        '
        Me._TortenixSummons_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixSummons_Toolbars_Dock_Area_Right.Name = "_TortenixSummons_Toolbars_Dock_Area_Right"
        Me._TortenixSummons_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbSummons
        '
        '_TortenixSummons_Toolbars_Dock_Area_Top
        '
        Me._TortenixSummons_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixSummons_Toolbars_Dock_Area_Top.Name = "_TortenixSummons_Toolbars_Dock_Area_Top"
        Me._TortenixSummons_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbSummons
        '
        '_TortenixSummons_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixSummons_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixSummons_Toolbars_Dock_Area_Bottom.Name = "_TortenixSummons_Toolbars_Dock_Area_Bottom"
        Me._TortenixSummons_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbSummons
        '
        'TortenixSummons
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TortenixSummons_Fill_Panel)
        Me.Controls.Add(Me._TortenixSummons_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixSummons_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixSummons_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._TortenixSummons_Toolbars_Dock_Area_Bottom)
        Me.Name = "TortenixSummons"
        Me.Size = New System.Drawing.Size(975, 465)
        Me.TortenixSummons_Fill_Panel.ResumeLayout(False)
        CType(Me.dgSummons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tblSummonSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbSummons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
