<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixReportDisciplineComment
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblReportDisciplineComment", -1)
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportDisciplineComment")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportDiscipline")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportComment")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblReportComment")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblReportDiscipline")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportCommentCategoryDsc", 0)
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportCommentText", 1)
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
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Comments")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Comments")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectComments")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveComment")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectComments")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveComment")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.dgDisciplineComment = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsReportComment = New System.Windows.Forms.BindingSource(Me.components)
        Me.TortenixProspectus_Fill_Panel = New System.Windows.Forms.Panel()
        Me._TortenixProspectus_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbMain = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixProspectus_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixProspectus_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.dgDisciplineComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsReportComment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TortenixProspectus_Fill_Panel.SuspendLayout()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgDisciplineComment
        '
        Me.dgDisciplineComment.AllowDrop = True
        Me.dgDisciplineComment.DataSource = Me.bsReportComment
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgDisciplineComment.DisplayLayout.Appearance = Appearance1
        Me.dgDisciplineComment.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn10.Header.VisiblePosition = 0
        UltraGridColumn10.Hidden = True
        UltraGridColumn11.Header.VisiblePosition = 2
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.Header.VisiblePosition = 1
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.Header.VisiblePosition = 3
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.Header.VisiblePosition = 5
        UltraGridColumn14.Hidden = True
        UltraGridColumn15.Header.VisiblePosition = 4
        UltraGridColumn15.Hidden = True
        UltraGridColumn1.Header.Caption = "Category"
        UltraGridColumn1.Header.VisiblePosition = 6
        UltraGridColumn1.Width = 173
        UltraGridColumn2.Header.Caption = "Comment"
        UltraGridColumn2.Header.VisiblePosition = 7
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn1, UltraGridColumn2})
        Me.dgDisciplineComment.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgDisciplineComment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgDisciplineComment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.dgDisciplineComment.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgDisciplineComment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.dgDisciplineComment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgDisciplineComment.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.dgDisciplineComment.DisplayLayout.MaxBandDepth = 1
        Me.dgDisciplineComment.DisplayLayout.MaxColScrollRegions = 1
        Me.dgDisciplineComment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDisciplineComment.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgDisciplineComment.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.dgDisciplineComment.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgDisciplineComment.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgDisciplineComment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgDisciplineComment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.dgDisciplineComment.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgDisciplineComment.DisplayLayout.Override.CellAppearance = Appearance8
        Me.dgDisciplineComment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgDisciplineComment.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.dgDisciplineComment.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.dgDisciplineComment.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.dgDisciplineComment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.dgDisciplineComment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.dgDisciplineComment.DisplayLayout.Override.RowAppearance = Appearance11
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgDisciplineComment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.dgDisciplineComment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgDisciplineComment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgDisciplineComment.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgDisciplineComment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgDisciplineComment.Location = New System.Drawing.Point(0, 0)
        Me.dgDisciplineComment.Name = "dgDisciplineComment"
        Me.dgDisciplineComment.Size = New System.Drawing.Size(925, 358)
        Me.dgDisciplineComment.SyncWithCurrencyManager = False
        Me.dgDisciplineComment.TabIndex = 0
        '
        'bsReportComment
        '
        Me.bsReportComment.DataSource = GetType(Tortenix.DataObject.Models.tblReportDisciplineComment)
        '
        'TortenixProspectus_Fill_Panel
        '
        Me.TortenixProspectus_Fill_Panel.Controls.Add(Me.dgDisciplineComment)
        Me.TortenixProspectus_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TortenixProspectus_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixProspectus_Fill_Panel.Location = New System.Drawing.Point(0, 158)
        Me.TortenixProspectus_Fill_Panel.Name = "TortenixProspectus_Fill_Panel"
        Me.TortenixProspectus_Fill_Panel.Size = New System.Drawing.Size(925, 358)
        Me.TortenixProspectus_Fill_Panel.TabIndex = 0
        '
        '_TortenixProspectus_Toolbars_Dock_Area_Left
        '
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 158)
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.Name = "_TortenixProspectus_Toolbars_Dock_Area_Left"
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 358)
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbMain
        '
        'tbMain
        '
        Me.tbMain.DesignerFlags = 1
        Me.tbMain.DockWithinContainer = Me
        Me.tbMain.Office2007UICompatibility = False
        RibbonTab1.Caption = "Comments"
        RibbonGroup1.Caption = "Comments"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbMain.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbMain.Ribbon.Visible = True
        Me.tbMain.ShowFullMenusDelay = 500
        Appearance13.Image = My.Resources.Resources.ClipboardCheck32
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance13
        ButtonTool3.SharedPropsInternal.Caption = "Select Comments"
        Appearance14.Image = My.Resources.Resources.Delete32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance14
        ButtonTool4.SharedPropsInternal.Caption = "Remove Comment"
        Me.tbMain.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        '
        '_TortenixProspectus_Toolbars_Dock_Area_Right
        '
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(925, 158)
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.Name = "_TortenixProspectus_Toolbars_Dock_Area_Right"
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 358)
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbMain
        '
        '_TortenixProspectus_Toolbars_Dock_Area_Top
        '
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.Name = "_TortenixProspectus_Toolbars_Dock_Area_Top"
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(925, 158)
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbMain
        '
        '_TortenixProspectus_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 516)
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.Name = "_TortenixProspectus_Toolbars_Dock_Area_Bottom"
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(925, 0)
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbMain
        '
        'TortenixReportDisciplineComment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TortenixProspectus_Fill_Panel)
        Me.Controls.Add(Me._TortenixProspectus_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixProspectus_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixProspectus_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixProspectus_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixReportDisciplineComment"
        Me.Size = New System.Drawing.Size(925, 516)
        CType(Me.dgDisciplineComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsReportComment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TortenixProspectus_Fill_Panel.ResumeLayout(False)
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgDisciplineComment As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents TortenixProspectus_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents tbMain As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _TortenixProspectus_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixProspectus_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixProspectus_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixProspectus_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents bsReportComment As System.Windows.Forms.BindingSource
End Class
