<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixPayScales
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
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblTeacherPayScale", -1)
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherID")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EffectiveDate")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScalePoint")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherPayscale")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPayScale")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolbar5 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbPayScale")
        Dim ControlContainerTool20 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("PayScaleEffectiveDate")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddPayScale")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemovePayScale")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddPayScale")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemovePayScale")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool21 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("PayScaleEffectiveDate")
        Me.dgPayScales = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.dtpPayScaleEffectiveDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me._TortenixPayScales_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixPayScales_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixPayScales_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixPayScales_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.cbxPayScale = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.tbPayScale = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.bsTeacherPayScale = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.dgPayScales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPayScaleEffectiveDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPayScale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPayScale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTeacherPayScale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgPayScales
        '
        Me.dgPayScales.DataSource = Me.bsTeacherPayScale
        UltraGridColumn12.Header.VisiblePosition = 0
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.Header.VisiblePosition = 1
        UltraGridColumn14.Header.VisiblePosition = 2
        UltraGridColumn15.Header.VisiblePosition = 3
        UltraGridColumn16.Header.VisiblePosition = 4
        UltraGridColumn16.Hidden = True
        UltraGridColumn17.Header.VisiblePosition = 5
        UltraGridColumn17.Hidden = True
        UltraGridColumn18.Header.VisiblePosition = 6
        UltraGridColumn18.Hidden = True
        UltraGridColumn19.Header.VisiblePosition = 7
        UltraGridColumn19.Hidden = True
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19})
        Me.dgPayScales.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.dgPayScales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgPayScales.Location = New System.Drawing.Point(0, 27)
        Me.dgPayScales.Name = "dgPayScales"
        Me.dgPayScales.Size = New System.Drawing.Size(900, 448)
        Me.dgPayScales.TabIndex = 3
        '
        'dtpPayScaleEffectiveDate
        '
        Me.dtpPayScaleEffectiveDate.DateTime = New Date(2011, 1, 1, 0, 0, 0, 0)
        Me.dtpPayScaleEffectiveDate.Location = New System.Drawing.Point(330, 88)
        Me.dtpPayScaleEffectiveDate.Name = "dtpPayScaleEffectiveDate"
        Me.dtpPayScaleEffectiveDate.Size = New System.Drawing.Size(101, 21)
        Me.dtpPayScaleEffectiveDate.TabIndex = 4
        Me.dtpPayScaleEffectiveDate.Value = New Date(2011, 1, 1, 0, 0, 0, 0)
        '
        '_TortenixPayScales_Toolbars_Dock_Area_Left
        '
        Me._TortenixPayScales_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPayScales_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._TortenixPayScales_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixPayScales_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPayScales_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 27)
        Me._TortenixPayScales_Toolbars_Dock_Area_Left.Name = "_TortenixPayScales_Toolbars_Dock_Area_Left"
        Me._TortenixPayScales_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 448)
        Me._TortenixPayScales_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbPayScale
        '
        '_TortenixPayScales_Toolbars_Dock_Area_Right
        '
        Me._TortenixPayScales_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPayScales_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._TortenixPayScales_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixPayScales_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPayScales_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(900, 27)
        Me._TortenixPayScales_Toolbars_Dock_Area_Right.Name = "_TortenixPayScales_Toolbars_Dock_Area_Right"
        Me._TortenixPayScales_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 448)
        Me._TortenixPayScales_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbPayScale
        '
        '_TortenixPayScales_Toolbars_Dock_Area_Top
        '
        Me._TortenixPayScales_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPayScales_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._TortenixPayScales_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixPayScales_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPayScales_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixPayScales_Toolbars_Dock_Area_Top.Name = "_TortenixPayScales_Toolbars_Dock_Area_Top"
        Me._TortenixPayScales_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(900, 27)
        Me._TortenixPayScales_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbPayScale
        '
        '_TortenixPayScales_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixPayScales_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPayScales_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._TortenixPayScales_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixPayScales_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPayScales_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 475)
        Me._TortenixPayScales_Toolbars_Dock_Area_Bottom.Name = "_TortenixPayScales_Toolbars_Dock_Area_Bottom"
        Me._TortenixPayScales_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(900, 0)
        Me._TortenixPayScales_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbPayScale
        '
        'cbxPayScale
        '
        Me.cbxPayScale.CheckedListSettings.CheckStateMember = ""
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxPayScale.DisplayLayout.Appearance = Appearance33
        Me.cbxPayScale.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxPayScale.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance34.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxPayScale.DisplayLayout.GroupByBox.Appearance = Appearance34
        Appearance35.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxPayScale.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance35
        Me.cbxPayScale.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance78.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance78.BackColor2 = System.Drawing.SystemColors.Control
        Appearance78.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance78.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxPayScale.DisplayLayout.GroupByBox.PromptAppearance = Appearance78
        Me.cbxPayScale.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxPayScale.DisplayLayout.MaxRowScrollRegions = 1
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxPayScale.DisplayLayout.Override.ActiveCellAppearance = Appearance36
        Appearance37.BackColor = System.Drawing.SystemColors.Highlight
        Appearance37.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxPayScale.DisplayLayout.Override.ActiveRowAppearance = Appearance37
        Me.cbxPayScale.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxPayScale.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Me.cbxPayScale.DisplayLayout.Override.CardAreaAppearance = Appearance38
        Appearance39.BorderColor = System.Drawing.Color.Silver
        Appearance39.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxPayScale.DisplayLayout.Override.CellAppearance = Appearance39
        Me.cbxPayScale.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxPayScale.DisplayLayout.Override.CellPadding = 0
        Appearance42.BackColor = System.Drawing.SystemColors.Control
        Appearance42.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance42.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance42.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxPayScale.DisplayLayout.Override.GroupByRowAppearance = Appearance42
        Appearance43.TextHAlignAsString = "Left"
        Me.cbxPayScale.DisplayLayout.Override.HeaderAppearance = Appearance43
        Me.cbxPayScale.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxPayScale.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Appearance45.BorderColor = System.Drawing.Color.Silver
        Me.cbxPayScale.DisplayLayout.Override.RowAppearance = Appearance45
        Me.cbxPayScale.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance47.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxPayScale.DisplayLayout.Override.TemplateAddRowAppearance = Appearance47
        Me.cbxPayScale.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxPayScale.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxPayScale.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxPayScale.Location = New System.Drawing.Point(361, 212)
        Me.cbxPayScale.Name = "cbxPayScale"
        Me.cbxPayScale.Size = New System.Drawing.Size(100, 22)
        Me.cbxPayScale.TabIndex = 9
        Me.cbxPayScale.Visible = False
        '
        'tbPayScale
        '
        Me.tbPayScale.DesignerFlags = 1
        Me.tbPayScale.DockWithinContainer = Me
        Me.tbPayScale.ShowFullMenusDelay = 500
        UltraToolbar5.DockedColumn = 0
        UltraToolbar5.DockedRow = 0
        ControlContainerTool20.ControlName = "dtpPayScaleEffectiveDate"
        ControlContainerTool20.InstanceProps.Width = 101
        UltraToolbar5.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool20, ButtonTool1, ButtonTool6})
        UltraToolbar5.Text = "tbPayScale"
        Me.tbPayScale.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar5})
        Appearance7.Image = My.Resources.Resources.MakeUp32
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance7
        Appearance8.Image = My.Resources.Resources.MakeUp16
        ButtonTool7.SharedPropsInternal.AppearancesSmall.Appearance = Appearance8
        ButtonTool7.SharedPropsInternal.Caption = "Add PayScale"
        Appearance19.Image = My.Resources.Resources.Delete32
        ButtonTool9.SharedPropsInternal.AppearancesLarge.Appearance = Appearance19
        Appearance20.Image = My.Resources.Resources.Delete16
        ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance20
        ButtonTool9.SharedPropsInternal.Caption = "Remove PayScale"
        ControlContainerTool21.ControlName = "dtpPayScaleEffectiveDate"
        ControlContainerTool21.SharedPropsInternal.Caption = "PayScale Effective Date"
        ControlContainerTool21.SharedPropsInternal.Width = 101
        Me.tbPayScale.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool9, ControlContainerTool21})
        '
        'bsTeacherPayScale
        '
        Me.bsTeacherPayScale.DataSource = GetType(Tortenix.DataObject.Models.tblTeacherPayScale)
        '
        'TortenixPayScales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbxPayScale)
        Me.Controls.Add(Me.dtpPayScaleEffectiveDate)
        Me.Controls.Add(Me.dgPayScales)
        Me.Controls.Add(Me._TortenixPayScales_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixPayScales_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixPayScales_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._TortenixPayScales_Toolbars_Dock_Area_Bottom)
        Me.Name = "TortenixPayScales"
        Me.Size = New System.Drawing.Size(900, 475)
        CType(Me.dgPayScales, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPayScaleEffectiveDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPayScale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPayScale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTeacherPayScale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgPayScales As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents dtpPayScaleEffectiveDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents tbPayScale As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _TortenixPayScales_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixPayScales_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixPayScales_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixPayScales_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents cbxPayScale As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents bsTeacherPayScale As System.Windows.Forms.BindingSource

End Class
