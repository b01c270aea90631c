<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixGovPosition
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("dtoGovPosition", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GovPositionDsc")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GovernorName")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EndDate")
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
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Position")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Pos")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGovApp")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveGovApp")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowAllGovApps")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowCurrentGovApps")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowFinishedGovApps")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExtractGovernors")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGovPosition")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveGovPosition")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.TortenixExams_Fill_Panel = New System.Windows.Forms.Panel()
        Me.dgGovPositions = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsGovPositions = New System.Windows.Forms.BindingSource(Me.components)
        Me._TortenixExams_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbGovPositions = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixExams_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixExams_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixExams_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.TortenixExams_Fill_Panel.SuspendLayout()
        CType(Me.dgGovPositions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsGovPositions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbGovPositions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TortenixExams_Fill_Panel
        '
        Me.TortenixExams_Fill_Panel.Controls.Add(Me.dgGovPositions)
        Me.TortenixExams_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TortenixExams_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixExams_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.TortenixExams_Fill_Panel.Name = "TortenixExams_Fill_Panel"
        Me.TortenixExams_Fill_Panel.Size = New System.Drawing.Size(1043, 430)
        Me.TortenixExams_Fill_Panel.TabIndex = 0
        '
        'dgGovPositions
        '
        Me.dgGovPositions.DataSource = Me.bsGovPositions
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgGovPositions.DisplayLayout.Appearance = Appearance1
        Me.dgGovPositions.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn1.Header.Caption = "Position"
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 391
        UltraGridColumn2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn2.Header.Caption = "Governor"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 407
        UltraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn3.Header.Caption = "Start"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 112
        UltraGridColumn4.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn4.Header.Caption = "End"
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Width = 112
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4})
        Me.dgGovPositions.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgGovPositions.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgGovPositions.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.dgGovPositions.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgGovPositions.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.dgGovPositions.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgGovPositions.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.dgGovPositions.DisplayLayout.MaxColScrollRegions = 1
        Me.dgGovPositions.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgGovPositions.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgGovPositions.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.dgGovPositions.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgGovPositions.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.dgGovPositions.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgGovPositions.DisplayLayout.Override.CellAppearance = Appearance8
        Me.dgGovPositions.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgGovPositions.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.dgGovPositions.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.dgGovPositions.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.dgGovPositions.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgGovPositions.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.dgGovPositions.DisplayLayout.Override.RowAppearance = Appearance11
        Me.dgGovPositions.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgGovPositions.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.dgGovPositions.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.dgGovPositions.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgGovPositions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgGovPositions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgGovPositions.Location = New System.Drawing.Point(0, 0)
        Me.dgGovPositions.Name = "dgGovPositions"
        Me.dgGovPositions.Size = New System.Drawing.Size(1043, 430)
        Me.dgGovPositions.TabIndex = 0
        Me.dgGovPositions.Text = "UltraGrid1"
        '
        'bsGovPositions
        '
        Me.bsGovPositions.DataSource = GetType(Tortenix.DataObject.dtoGovPosition)
        '
        '_TortenixExams_Toolbars_Dock_Area_Left
        '
        Me._TortenixExams_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixExams_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._TortenixExams_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixExams_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixExams_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._TortenixExams_Toolbars_Dock_Area_Left.Name = "_TortenixExams_Toolbars_Dock_Area_Left"
        Me._TortenixExams_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 430)
        Me._TortenixExams_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbGovPositions
        '
        'tbGovPositions
        '
        Me.tbGovPositions.DesignerFlags = 1
        Me.tbGovPositions.DockWithinContainer = Me
        Me.tbGovPositions.Office2007UICompatibility = False
        RibbonTab1.Caption = "Position"
        RibbonGroup1.Caption = "Position"
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbGovPositions.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbGovPositions.ShowFullMenusDelay = 500
        Appearance13.Image = My.Resources.Resources.New32
        ButtonTool1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance13
        ButtonTool1.SharedPropsInternal.Caption = "New Appointment"
        Appearance14.Image = My.Resources.Resources.Delete32
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance14
        ButtonTool2.SharedPropsInternal.Caption = "Remove Appointment"
        Appearance15.Image = My.Resources.Resources.Governor32
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance15
        Appearance16.Image = My.Resources.Resources.Governor16
        ButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance16
        ButtonTool3.SharedPropsInternal.Caption = "Show All Governor Appointments"
        ButtonTool4.SharedPropsInternal.Caption = "Show Current Governor Appointments"
        ButtonTool5.SharedPropsInternal.Caption = "Show Finished Governor Appointments"
        Appearance17.Image = My.Resources.Resources.ExtractData32
        ButtonTool6.SharedPropsInternal.AppearancesLarge.Appearance = Appearance17
        Appearance18.Image = My.Resources.Resources.ExtractData16
        ButtonTool6.SharedPropsInternal.AppearancesSmall.Appearance = Appearance18
        ButtonTool6.SharedPropsInternal.Caption = "Extract Governors"
        Appearance19.Image = My.Resources.Resources.New32
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance19
        ButtonTool7.SharedPropsInternal.Caption = "New Position"
        Appearance20.Image = My.Resources.Resources.Delete32
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance20
        ButtonTool8.SharedPropsInternal.Caption = "Remove Position"
        Me.tbGovPositions.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8})
        '
        '_TortenixExams_Toolbars_Dock_Area_Right
        '
        Me._TortenixExams_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixExams_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._TortenixExams_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixExams_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixExams_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1043, 0)
        Me._TortenixExams_Toolbars_Dock_Area_Right.Name = "_TortenixExams_Toolbars_Dock_Area_Right"
        Me._TortenixExams_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 430)
        Me._TortenixExams_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbGovPositions
        '
        '_TortenixExams_Toolbars_Dock_Area_Top
        '
        Me._TortenixExams_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixExams_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._TortenixExams_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixExams_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixExams_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixExams_Toolbars_Dock_Area_Top.Name = "_TortenixExams_Toolbars_Dock_Area_Top"
        Me._TortenixExams_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1043, 0)
        Me._TortenixExams_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbGovPositions
        '
        '_TortenixExams_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixExams_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixExams_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._TortenixExams_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixExams_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixExams_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 430)
        Me._TortenixExams_Toolbars_Dock_Area_Bottom.Name = "_TortenixExams_Toolbars_Dock_Area_Bottom"
        Me._TortenixExams_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1043, 0)
        Me._TortenixExams_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbGovPositions
        '
        'TortenixGovPosition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TortenixExams_Fill_Panel)
        Me.Controls.Add(Me._TortenixExams_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixExams_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixExams_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixExams_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixGovPosition"
        Me.Size = New System.Drawing.Size(1043, 430)
        Me.TortenixExams_Fill_Panel.ResumeLayout(False)
        CType(Me.dgGovPositions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsGovPositions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbGovPositions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbGovPositions As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents TortenixExams_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _TortenixExams_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixExams_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixExams_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixExams_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents dgGovPositions As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsGovPositions As System.Windows.Forms.BindingSource

End Class
