<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixPupilReportReview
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
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("dtoTeacherReportStats", -1)
        Dim FirstName As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherID", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim LastName As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WithTeacher")
        Dim Middles As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WithManager")
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Authorised")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Published")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Total")
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("File")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Review")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ReviewReports")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ReviewReports")
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TortenixProspectus_Fill_Panel = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.chkLineManager = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxLineManager = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxProvisionPeriod = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dgTeacherReportStats = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.BSTeacherReportStats = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraSpellChecker1 = New Infragistics.Win.UltraWinSpellChecker.UltraSpellChecker(Me.components)
        Me._TortenixProspectus_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbMain = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixProspectus_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixProspectus_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TortenixProspectus_Fill_Panel.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.chkLineManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLineManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvisionPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgTeacherReportStats, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BSTeacherReportStats, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraSpellChecker1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxTeacher
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxTeacher.DisplayLayout.Appearance = Appearance1
        Me.cbxTeacher.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxTeacher.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxTeacher.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxTeacher.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxTeacher.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxTeacher.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxTeacher.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxTeacher.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxTeacher.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.cbxTeacher.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxTeacher.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxTeacher.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxTeacher.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cbxTeacher.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cbxTeacher.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxTeacher.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cbxTeacher.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxTeacher.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxTeacher.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxTeacher.Location = New System.Drawing.Point(669, 172)
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(100, 22)
        Me.cbxTeacher.TabIndex = 1
        Me.cbxTeacher.Visible = False
        '
        'TortenixProspectus_Fill_Panel
        '
        Me.TortenixProspectus_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.TortenixProspectus_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TortenixProspectus_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixProspectus_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.TortenixProspectus_Fill_Panel.Name = "TortenixProspectus_Fill_Panel"
        Me.TortenixProspectus_Fill_Panel.Size = New System.Drawing.Size(925, 354)
        Me.TortenixProspectus_Fill_Panel.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkLineManager)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxLineManager)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraLabel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxProvisionPeriod)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.cbxTeacher)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgTeacherReportStats)
        Me.SplitContainer1.Size = New System.Drawing.Size(925, 354)
        Me.SplitContainer1.SplitterDistance = 65
        Me.SplitContainer1.TabIndex = 1
        '
        'chkLineManager
        '
        Me.chkLineManager.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLineManager.Location = New System.Drawing.Point(365, 21)
        Me.chkLineManager.Name = "chkLineManager"
        Me.chkLineManager.Size = New System.Drawing.Size(98, 20)
        Me.chkLineManager.TabIndex = 3
        Me.chkLineManager.Text = "Line Manager:"
        '
        'cbxLineManager
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxLineManager.DisplayLayout.Appearance = Appearance13
        Me.cbxLineManager.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxLineManager.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLineManager.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLineManager.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.cbxLineManager.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLineManager.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.cbxLineManager.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxLineManager.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxLineManager.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxLineManager.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.cbxLineManager.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxLineManager.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.cbxLineManager.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxLineManager.DisplayLayout.Override.CellAppearance = Appearance20
        Me.cbxLineManager.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.cbxLineManager.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLineManager.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.cbxLineManager.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.cbxLineManager.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxLineManager.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.cbxLineManager.DisplayLayout.Override.RowAppearance = Appearance23
        Me.cbxLineManager.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxLineManager.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.cbxLineManager.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxLineManager.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxLineManager.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxLineManager.Location = New System.Drawing.Point(470, 19)
        Me.cbxLineManager.Name = "cbxLineManager"
        Me.cbxLineManager.Size = New System.Drawing.Size(221, 22)
        Me.cbxLineManager.TabIndex = 2
        Me.cbxLineManager.Visible = False
        '
        'UltraLabel1
        '
        Appearance25.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance25
        Me.UltraLabel1.Location = New System.Drawing.Point(8, 24)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(56, 22)
        Me.UltraLabel1.TabIndex = 1
        Me.UltraLabel1.Text = "Period:"
        '
        'cbxProvisionPeriod
        '
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxProvisionPeriod.DisplayLayout.Appearance = Appearance26
        Me.cbxProvisionPeriod.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxProvisionPeriod.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance27.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance27.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxProvisionPeriod.DisplayLayout.GroupByBox.Appearance = Appearance27
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxProvisionPeriod.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance28
        Me.cbxProvisionPeriod.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance29.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance29.BackColor2 = System.Drawing.SystemColors.Control
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxProvisionPeriod.DisplayLayout.GroupByBox.PromptAppearance = Appearance29
        Me.cbxProvisionPeriod.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxProvisionPeriod.DisplayLayout.MaxRowScrollRegions = 1
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxProvisionPeriod.DisplayLayout.Override.ActiveCellAppearance = Appearance30
        Appearance31.BackColor = System.Drawing.SystemColors.Highlight
        Appearance31.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxProvisionPeriod.DisplayLayout.Override.ActiveRowAppearance = Appearance31
        Me.cbxProvisionPeriod.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxProvisionPeriod.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Me.cbxProvisionPeriod.DisplayLayout.Override.CardAreaAppearance = Appearance32
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Appearance33.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxProvisionPeriod.DisplayLayout.Override.CellAppearance = Appearance33
        Me.cbxProvisionPeriod.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.cbxProvisionPeriod.DisplayLayout.Override.CellPadding = 0
        Appearance34.BackColor = System.Drawing.SystemColors.Control
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxProvisionPeriod.DisplayLayout.Override.GroupByRowAppearance = Appearance34
        Appearance35.TextHAlignAsString = "Left"
        Me.cbxProvisionPeriod.DisplayLayout.Override.HeaderAppearance = Appearance35
        Me.cbxProvisionPeriod.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxProvisionPeriod.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Me.cbxProvisionPeriod.DisplayLayout.Override.RowAppearance = Appearance36
        Me.cbxProvisionPeriod.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance37.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxProvisionPeriod.DisplayLayout.Override.TemplateAddRowAppearance = Appearance37
        Me.cbxProvisionPeriod.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxProvisionPeriod.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxProvisionPeriod.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxProvisionPeriod.Location = New System.Drawing.Point(70, 19)
        Me.cbxProvisionPeriod.Name = "cbxProvisionPeriod"
        Me.cbxProvisionPeriod.Size = New System.Drawing.Size(221, 22)
        Me.cbxProvisionPeriod.TabIndex = 0
        '
        'dgTeacherReportStats
        '
        Me.dgTeacherReportStats.DataSource = Me.BSTeacherReportStats
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgTeacherReportStats.DisplayLayout.Appearance = Appearance38
        FirstName.EditorComponent = Me.cbxTeacher
        FirstName.Header.Caption = "Teacher"
        FirstName.Header.VisiblePosition = 0
        LastName.Header.Caption = "With Teacher"
        LastName.Header.VisiblePosition = 1
        Middles.Header.Caption = "With Manager"
        Middles.Header.VisiblePosition = 2
        UltraGridColumn1.Header.VisiblePosition = 3
        UltraGridColumn2.Header.VisiblePosition = 4
        UltraGridColumn3.Header.VisiblePosition = 5
        UltraGridBand1.Columns.AddRange(New Object() {FirstName, LastName, Middles, UltraGridColumn1, UltraGridColumn2, UltraGridColumn3})
        Me.dgTeacherReportStats.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgTeacherReportStats.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgTeacherReportStats.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance39.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance39.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance39.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance39.BorderColor = System.Drawing.SystemColors.Window
        Me.dgTeacherReportStats.DisplayLayout.GroupByBox.Appearance = Appearance39
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgTeacherReportStats.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance40
        Me.dgTeacherReportStats.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance41.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance41.BackColor2 = System.Drawing.SystemColors.Control
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance41.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgTeacherReportStats.DisplayLayout.GroupByBox.PromptAppearance = Appearance41
        Me.dgTeacherReportStats.DisplayLayout.MaxBandDepth = 2
        Me.dgTeacherReportStats.DisplayLayout.MaxColScrollRegions = 1
        Me.dgTeacherReportStats.DisplayLayout.MaxRowScrollRegions = 1
        Appearance42.BackColor = System.Drawing.SystemColors.Window
        Appearance42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgTeacherReportStats.DisplayLayout.Override.ActiveCellAppearance = Appearance42
        Appearance43.BackColor = System.Drawing.SystemColors.Highlight
        Appearance43.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgTeacherReportStats.DisplayLayout.Override.ActiveRowAppearance = Appearance43
        Me.dgTeacherReportStats.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgTeacherReportStats.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgTeacherReportStats.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Me.dgTeacherReportStats.DisplayLayout.Override.CardAreaAppearance = Appearance44
        Appearance45.BorderColor = System.Drawing.Color.Silver
        Appearance45.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgTeacherReportStats.DisplayLayout.Override.CellAppearance = Appearance45
        Me.dgTeacherReportStats.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgTeacherReportStats.DisplayLayout.Override.CellPadding = 0
        Appearance46.BackColor = System.Drawing.SystemColors.Control
        Appearance46.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance46.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance46.BorderColor = System.Drawing.SystemColors.Window
        Me.dgTeacherReportStats.DisplayLayout.Override.GroupByRowAppearance = Appearance46
        Appearance47.TextHAlignAsString = "Left"
        Me.dgTeacherReportStats.DisplayLayout.Override.HeaderAppearance = Appearance47
        Me.dgTeacherReportStats.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgTeacherReportStats.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance48.BackColor = System.Drawing.SystemColors.Window
        Appearance48.BorderColor = System.Drawing.Color.Silver
        Me.dgTeacherReportStats.DisplayLayout.Override.RowAppearance = Appearance48
        Me.dgTeacherReportStats.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance49.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgTeacherReportStats.DisplayLayout.Override.TemplateAddRowAppearance = Appearance49
        Me.dgTeacherReportStats.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgTeacherReportStats.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgTeacherReportStats.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgTeacherReportStats.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTeacherReportStats.Location = New System.Drawing.Point(0, 0)
        Me.dgTeacherReportStats.Name = "dgTeacherReportStats"
        Me.dgTeacherReportStats.Size = New System.Drawing.Size(925, 285)
        Me.dgTeacherReportStats.TabIndex = 0
        Me.dgTeacherReportStats.Text = "UltraGrid1"
        '
        'BSTeacherReportStats
        '
        Me.BSTeacherReportStats.DataSource = GetType(Tortenix.DataObject.dtoTeacherReportStats)
        '
        'UltraSpellChecker1
        '
        Me.UltraSpellChecker1.ContainingControl = Me
        '
        '_TortenixProspectus_Toolbars_Dock_Area_Left
        '
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.Name = "_TortenixProspectus_Toolbars_Dock_Area_Left"
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 354)
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbMain
        '
        'tbMain
        '
        Me.tbMain.DesignerFlags = 1
        Me.tbMain.DockWithinContainer = Me
        Me.tbMain.Office2007UICompatibility = False
        RibbonTab1.Caption = "File"
        RibbonGroup1.Caption = "Review"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbMain.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbMain.Ribbon.Visible = True
        Me.tbMain.ShowFullMenusDelay = 500
        Appearance51.Image = Global.Tortenix.Dashboard.My.Resources.Resources.DocumentCheck32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance51
        ButtonTool5.SharedPropsInternal.Caption = "Review Reports"
        Me.tbMain.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5})
        '
        '_TortenixProspectus_Toolbars_Dock_Area_Right
        '
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(925, 162)
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.Name = "_TortenixProspectus_Toolbars_Dock_Area_Right"
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 354)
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
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(925, 162)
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
        'TortenixPupilReportReview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TortenixProspectus_Fill_Panel)
        Me.Controls.Add(Me._TortenixProspectus_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixProspectus_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixProspectus_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixProspectus_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixPupilReportReview"
        Me.Size = New System.Drawing.Size(925, 516)
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TortenixProspectus_Fill_Panel.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.chkLineManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLineManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvisionPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgTeacherReportStats, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BSTeacherReportStats, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraSpellChecker1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TortenixProspectus_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents tbMain As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _TortenixProspectus_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixProspectus_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixProspectus_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixProspectus_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraSpellChecker1 As Infragistics.Win.UltraWinSpellChecker.UltraSpellChecker
    Friend WithEvents BSTeacherReportStats As System.Windows.Forms.BindingSource
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxProvisionPeriod As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dgTeacherReportStats As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkLineManager As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxLineManager As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
