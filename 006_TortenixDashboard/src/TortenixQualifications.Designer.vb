<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixQualifications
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
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblTeacherQualification", -1)
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherQualification")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherID")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QualificationDsc", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Qualifications")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddQualification")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveQualification")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddQualification")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveQualification")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.dgQualifications = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsTeacherQualification = New System.Windows.Forms.BindingSource(Me.components)
        Me._TortenixQualifications_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbQualifications = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixQualifications_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixQualifications_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixQualifications_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.dgQualifications, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTeacherQualification, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbQualifications, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgQualifications
        '
        Me.dgQualifications.DataSource = Me.bsTeacherQualification
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgQualifications.DisplayLayout.Appearance = Appearance2
        Me.dgQualifications.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn8.Header.VisiblePosition = 0
        UltraGridColumn8.Hidden = True
        UltraGridColumn6.Header.VisiblePosition = 1
        UltraGridColumn6.Hidden = True
        UltraGridColumn9.Header.Caption = "Qualification"
        UltraGridColumn9.Header.VisiblePosition = 2
        UltraGridColumn9.Width = 713
        UltraGridColumn7.Header.VisiblePosition = 3
        UltraGridColumn7.Hidden = True
        UltraGridColumn1.Header.VisiblePosition = 4
        UltraGridColumn1.Hidden = True
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn8, UltraGridColumn6, UltraGridColumn9, UltraGridColumn7, UltraGridColumn1})
        Me.dgQualifications.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgQualifications.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgQualifications.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.dgQualifications.DisplayLayout.GroupByBox.Appearance = Appearance4
        Appearance1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgQualifications.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance1
        Me.dgQualifications.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Solid]
        Me.dgQualifications.DisplayLayout.GroupByBox.Hidden = True
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance18.BackColor2 = System.Drawing.SystemColors.Control
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgQualifications.DisplayLayout.GroupByBox.PromptAppearance = Appearance18
        Me.dgQualifications.DisplayLayout.MaxColScrollRegions = 1
        Me.dgQualifications.DisplayLayout.MaxRowScrollRegions = 1
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgQualifications.DisplayLayout.Override.ActiveCellAppearance = Appearance14
        Appearance10.BackColor = System.Drawing.SystemColors.Highlight
        Appearance10.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgQualifications.DisplayLayout.Override.ActiveRowAppearance = Appearance10
        Me.dgQualifications.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgQualifications.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Me.dgQualifications.DisplayLayout.Override.CardAreaAppearance = Appearance9
        Appearance5.BorderColor = System.Drawing.Color.Silver
        Appearance5.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgQualifications.DisplayLayout.Override.CellAppearance = Appearance5
        Me.dgQualifications.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgQualifications.DisplayLayout.Override.CellPadding = 0
        Appearance13.BackColor = System.Drawing.SystemColors.Control
        Appearance13.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance13.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance13.BorderColor = System.Drawing.SystemColors.Window
        Me.dgQualifications.DisplayLayout.Override.GroupByRowAppearance = Appearance13
        Appearance11.TextHAlignAsString = "Left"
        Me.dgQualifications.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.dgQualifications.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgQualifications.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Me.dgQualifications.DisplayLayout.Override.RowAppearance = Appearance8
        Me.dgQualifications.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgQualifications.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.dgQualifications.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgQualifications.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgQualifications.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgQualifications.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgQualifications.Location = New System.Drawing.Point(0, 27)
        Me.dgQualifications.Name = "dgQualifications"
        Me.dgQualifications.Size = New System.Drawing.Size(715, 392)
        Me.dgQualifications.TabIndex = 0
        '
        'bsTeacherQualification
        '
        Me.bsTeacherQualification.DataSource = GetType(Tortenix.DataObject.Models.tblTeacherQualification)
        '
        '_TortenixQualifications_Toolbars_Dock_Area_Left
        '
        Me._TortenixQualifications_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixQualifications_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._TortenixQualifications_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixQualifications_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixQualifications_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 27)
        Me._TortenixQualifications_Toolbars_Dock_Area_Left.Name = "_TortenixQualifications_Toolbars_Dock_Area_Left"
        Me._TortenixQualifications_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 392)
        Me._TortenixQualifications_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbQualifications
        '
        'tbQualifications
        '
        Me.tbQualifications.DesignerFlags = 1
        Me.tbQualifications.DockWithinContainer = Me
        Me.tbQualifications.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        UltraToolbar1.Text = "Qualifications"
        Me.tbQualifications.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance28.Image = Global.Tortenix.Dashboard.My.Resources.Resources.MakeUp32
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance28
        Appearance26.Image = Global.Tortenix.Dashboard.My.Resources.Resources.MakeUp16
        ButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance26
        ButtonTool2.SharedPropsInternal.Caption = "Add Qualification"
        Appearance24.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Delete32
        ButtonTool1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance24
        Appearance27.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Delete16
        ButtonTool1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance27
        ButtonTool1.SharedPropsInternal.Caption = "Remove Qualification"
        Me.tbQualifications.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2, ButtonTool1})
        '
        '_TortenixQualifications_Toolbars_Dock_Area_Right
        '
        Me._TortenixQualifications_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixQualifications_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._TortenixQualifications_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixQualifications_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixQualifications_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(715, 27)
        Me._TortenixQualifications_Toolbars_Dock_Area_Right.Name = "_TortenixQualifications_Toolbars_Dock_Area_Right"
        Me._TortenixQualifications_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 392)
        Me._TortenixQualifications_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbQualifications
        '
        '_TortenixQualifications_Toolbars_Dock_Area_Top
        '
        Me._TortenixQualifications_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixQualifications_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._TortenixQualifications_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixQualifications_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixQualifications_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixQualifications_Toolbars_Dock_Area_Top.Name = "_TortenixQualifications_Toolbars_Dock_Area_Top"
        Me._TortenixQualifications_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(715, 27)
        Me._TortenixQualifications_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbQualifications
        '
        '_TortenixQualifications_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixQualifications_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixQualifications_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._TortenixQualifications_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixQualifications_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixQualifications_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 419)
        Me._TortenixQualifications_Toolbars_Dock_Area_Bottom.Name = "_TortenixQualifications_Toolbars_Dock_Area_Bottom"
        Me._TortenixQualifications_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(715, 0)
        Me._TortenixQualifications_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbQualifications
        '
        'TortenixQualifications
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgQualifications)
        Me.Controls.Add(Me._TortenixQualifications_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixQualifications_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixQualifications_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._TortenixQualifications_Toolbars_Dock_Area_Bottom)
        Me.Name = "TortenixQualifications"
        Me.Size = New System.Drawing.Size(715, 419)
        CType(Me.dgQualifications, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTeacherQualification, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbQualifications, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgQualifications As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents tbQualifications As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _TortenixQualifications_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixQualifications_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixQualifications_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixQualifications_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents bsTeacherQualification As System.Windows.Forms.BindingSource
End Class
