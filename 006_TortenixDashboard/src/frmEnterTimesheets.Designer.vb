<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnterTimesheets
    Inherits Tortenix.Dashboard.frmSingleBase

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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant teacher from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Credit Heading", Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant starting week from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Credit Heading", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("dtoDiaryUser", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueDsc")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueContactID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryUser")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TaskResult")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RowCollectionState")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RowState")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OriginalRowState")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartTime", 0, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate", 1)
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionNo", 2)
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionMakeUp", 3)
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueRoom", 4)
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlanDsc", 5)
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Duration", 6)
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
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Data")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Diary")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnterManualDiary")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Timesheets")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnterManualDiary")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnterManualDiary")
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxTaskResult = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTeacher = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxWeekStart = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblWeekStart = New Infragistics.Win.Misc.UltraLabel()
        Me.dgTimesheets = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsTimesheets = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblTeacherName = New Infragistics.Win.Misc.UltraLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer1_Fill_Panel = New System.Windows.Forms.Panel()
        Me.Timesheets = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TabTimesheets_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TabTimesheets_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TabTimesheets_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTaskResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxWeekStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgTimesheets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTimesheets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.Timesheets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.frmBase_Fill_Panel.Controls.Add(Me._TabTimesheets_Toolbars_Dock_Area_Left)
        Me.frmBase_Fill_Panel.Controls.Add(Me._TabTimesheets_Toolbars_Dock_Area_Right)
        Me.frmBase_Fill_Panel.Controls.Add(Me._TabTimesheets_Toolbars_Dock_Area_Bottom)
        Me.frmBase_Fill_Panel.Controls.Add(Me._TabTimesheets_Toolbars_Dock_Area_Top)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(865, 349)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxTaskResult
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxTaskResult.DisplayLayout.Appearance = Appearance1
        Me.cbxTaskResult.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxTaskResult.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTaskResult.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTaskResult.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxTaskResult.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTaskResult.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxTaskResult.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxTaskResult.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxTaskResult.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxTaskResult.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxTaskResult.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxTaskResult.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxTaskResult.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxTaskResult.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxTaskResult.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxTaskResult.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTaskResult.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxTaskResult.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxTaskResult.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxTaskResult.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cbxTaskResult.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cbxTaskResult.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxTaskResult.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cbxTaskResult.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxTaskResult.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxTaskResult.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxTaskResult.Location = New System.Drawing.Point(616, 77)
        Me.cbxTaskResult.Name = "cbxTaskResult"
        Me.cbxTaskResult.Size = New System.Drawing.Size(132, 22)
        Me.cbxTaskResult.TabIndex = 58
        Me.cbxTaskResult.Visible = False
        '
        'cbxTeacher
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxTeacher.DisplayLayout.Appearance = Appearance13
        Me.cbxTeacher.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxTeacher.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.cbxTeacher.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.cbxTeacher.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxTeacher.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxTeacher.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxTeacher.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxTeacher.DisplayLayout.Override.CellAppearance = Appearance20
        Me.cbxTeacher.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxTeacher.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.cbxTeacher.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.cbxTeacher.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxTeacher.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.cbxTeacher.DisplayLayout.Override.RowAppearance = Appearance23
        Me.cbxTeacher.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxTeacher.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.cbxTeacher.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxTeacher.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxTeacher.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxTeacher.Location = New System.Drawing.Point(74, 13)
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(232, 22)
        Me.cbxTeacher.TabIndex = 53
        UltraToolTipInfo1.ToolTipText = "Select the relevant teacher from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo1)
        '
        'lblTeacher
        '
        Appearance25.TextHAlignAsString = "Right"
        Appearance25.TextVAlignAsString = "Middle"
        Me.lblTeacher.Appearance = Appearance25
        Me.lblTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTeacher.Location = New System.Drawing.Point(6, 13)
        Me.lblTeacher.Name = "lblTeacher"
        Me.lblTeacher.Size = New System.Drawing.Size(62, 22)
        Me.lblTeacher.TabIndex = 52
        Me.lblTeacher.Text = "Teacher:"
        UltraToolTipInfo2.ToolTipTextFormatted = "Type the heading that <br/>will appear on the credit <br/>note."
        UltraToolTipInfo2.ToolTipTitle = "Credit Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblTeacher, UltraToolTipInfo2)
        '
        'cbxWeekStart
        '
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxWeekStart.DisplayLayout.Appearance = Appearance26
        Me.cbxWeekStart.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxWeekStart.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance27.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance27.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxWeekStart.DisplayLayout.GroupByBox.Appearance = Appearance27
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxWeekStart.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance28
        Me.cbxWeekStart.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance29.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance29.BackColor2 = System.Drawing.SystemColors.Control
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxWeekStart.DisplayLayout.GroupByBox.PromptAppearance = Appearance29
        Me.cbxWeekStart.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxWeekStart.DisplayLayout.MaxRowScrollRegions = 1
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxWeekStart.DisplayLayout.Override.ActiveCellAppearance = Appearance30
        Appearance31.BackColor = System.Drawing.SystemColors.Highlight
        Appearance31.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxWeekStart.DisplayLayout.Override.ActiveRowAppearance = Appearance31
        Me.cbxWeekStart.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxWeekStart.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Me.cbxWeekStart.DisplayLayout.Override.CardAreaAppearance = Appearance32
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Appearance33.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxWeekStart.DisplayLayout.Override.CellAppearance = Appearance33
        Me.cbxWeekStart.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxWeekStart.DisplayLayout.Override.CellPadding = 0
        Appearance34.BackColor = System.Drawing.SystemColors.Control
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxWeekStart.DisplayLayout.Override.GroupByRowAppearance = Appearance34
        Appearance35.TextHAlignAsString = "Left"
        Me.cbxWeekStart.DisplayLayout.Override.HeaderAppearance = Appearance35
        Me.cbxWeekStart.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxWeekStart.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Me.cbxWeekStart.DisplayLayout.Override.RowAppearance = Appearance36
        Me.cbxWeekStart.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance37.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxWeekStart.DisplayLayout.Override.TemplateAddRowAppearance = Appearance37
        Me.cbxWeekStart.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxWeekStart.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxWeekStart.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxWeekStart.Location = New System.Drawing.Point(419, 13)
        Me.cbxWeekStart.Name = "cbxWeekStart"
        Me.cbxWeekStart.Size = New System.Drawing.Size(123, 22)
        Me.cbxWeekStart.TabIndex = 55
        UltraToolTipInfo3.ToolTipText = "Select the relevant starting week from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxWeekStart, UltraToolTipInfo3)
        '
        'lblWeekStart
        '
        Appearance38.TextHAlignAsString = "Right"
        Appearance38.TextVAlignAsString = "Middle"
        Me.lblWeekStart.Appearance = Appearance38
        Me.lblWeekStart.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblWeekStart.Location = New System.Drawing.Point(344, 13)
        Me.lblWeekStart.Name = "lblWeekStart"
        Me.lblWeekStart.Size = New System.Drawing.Size(69, 22)
        Me.lblWeekStart.TabIndex = 54
        Me.lblWeekStart.Text = "Week Start:"
        UltraToolTipInfo4.ToolTipTextFormatted = "Type the heading that <br/>will appear on the credit <br/>note."
        UltraToolTipInfo4.ToolTipTitle = "Credit Heading"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblWeekStart, UltraToolTipInfo4)
        '
        'dgTimesheets
        '
        Me.dgTimesheets.DataSource = Me.bsTimesheets
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgTimesheets.DisplayLayout.Appearance = Appearance39
        Me.dgTimesheets.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn1.Header.Caption = "Venue"
        UltraGridColumn1.Header.VisiblePosition = 6
        UltraGridColumn1.Width = 171
        UltraGridColumn2.Header.VisiblePosition = 7
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.VisiblePosition = 8
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.EditorComponent = Me.cbxTaskResult
        UltraGridColumn4.Header.Caption = "Task Result"
        UltraGridColumn4.Header.VisiblePosition = 13
        UltraGridColumn4.Width = 150
        UltraGridColumn5.Header.VisiblePosition = 9
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.VisiblePosition = 10
        UltraGridColumn6.Hidden = True
        UltraGridColumn16.Header.VisiblePosition = 11
        UltraGridColumn16.Hidden = True
        UltraGridColumn7.DataType = GetType(Date)
        UltraGridColumn7.Header.Caption = "Time"
        UltraGridColumn7.Header.VisiblePosition = 1
        UltraGridColumn7.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Time
        UltraGridColumn7.Width = 70
        UltraGridColumn8.DataType = GetType(Date)
        UltraGridColumn8.Header.Caption = "Date"
        UltraGridColumn8.Header.VisiblePosition = 0
        UltraGridColumn8.Width = 73
        UltraGridColumn9.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn9.DataType = GetType(Short)
        UltraGridColumn9.Header.Caption = "Session"
        UltraGridColumn9.Header.VisiblePosition = 3
        UltraGridColumn9.Width = 71
        UltraGridColumn10.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn10.DataType = GetType(Short)
        UltraGridColumn10.Header.Caption = "Make Up"
        UltraGridColumn10.Header.VisiblePosition = 4
        UltraGridColumn10.Width = 67
        UltraGridColumn11.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn11.Header.Caption = "Venue Room"
        UltraGridColumn11.Header.VisiblePosition = 12
        UltraGridColumn11.Width = 81
        UltraGridColumn12.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn12.Header.Caption = "Activity Plan"
        UltraGridColumn12.Header.VisiblePosition = 5
        UltraGridColumn12.Width = 139
        UltraGridColumn13.DataType = GetType(Short)
        UltraGridColumn13.Header.Caption = "Dur"
        UltraGridColumn13.Header.VisiblePosition = 2
        UltraGridColumn13.Width = 41
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn16, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13})
        Me.dgTimesheets.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgTimesheets.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgTimesheets.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance40.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance40.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance40.BorderColor = System.Drawing.SystemColors.Window
        Me.dgTimesheets.DisplayLayout.GroupByBox.Appearance = Appearance40
        Appearance41.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgTimesheets.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance41
        Me.dgTimesheets.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance42.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance42.BackColor2 = System.Drawing.SystemColors.Control
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgTimesheets.DisplayLayout.GroupByBox.PromptAppearance = Appearance42
        Me.dgTimesheets.DisplayLayout.MaxColScrollRegions = 1
        Me.dgTimesheets.DisplayLayout.MaxRowScrollRegions = 1
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgTimesheets.DisplayLayout.Override.ActiveCellAppearance = Appearance43
        Appearance44.BackColor = System.Drawing.SystemColors.Highlight
        Appearance44.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgTimesheets.DisplayLayout.Override.ActiveRowAppearance = Appearance44
        Me.dgTimesheets.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgTimesheets.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Me.dgTimesheets.DisplayLayout.Override.CardAreaAppearance = Appearance45
        Appearance46.BorderColor = System.Drawing.Color.Silver
        Appearance46.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgTimesheets.DisplayLayout.Override.CellAppearance = Appearance46
        Me.dgTimesheets.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgTimesheets.DisplayLayout.Override.CellPadding = 0
        Appearance47.BackColor = System.Drawing.SystemColors.Control
        Appearance47.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance47.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance47.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance47.BorderColor = System.Drawing.SystemColors.Window
        Me.dgTimesheets.DisplayLayout.Override.GroupByRowAppearance = Appearance47
        Appearance48.TextHAlignAsString = "Left"
        Me.dgTimesheets.DisplayLayout.Override.HeaderAppearance = Appearance48
        Me.dgTimesheets.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgTimesheets.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.BorderColor = System.Drawing.Color.Silver
        Me.dgTimesheets.DisplayLayout.Override.RowAppearance = Appearance49
        Me.dgTimesheets.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance50.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgTimesheets.DisplayLayout.Override.TemplateAddRowAppearance = Appearance50
        Me.dgTimesheets.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgTimesheets.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgTimesheets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTimesheets.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgTimesheets.Location = New System.Drawing.Point(0, 0)
        Me.dgTimesheets.Name = "dgTimesheets"
        Me.dgTimesheets.Size = New System.Drawing.Size(865, 123)
        Me.dgTimesheets.TabIndex = 56
        Me.dgTimesheets.Text = "UltraGrid1"
        '
        'bsTimesheets
        '
        Me.bsTimesheets.DataSource = GetType(Tortenix.DataObject.dtoDiaryUser)
        '
        'lblTeacherName
        '
        Me.lblTeacherName.Location = New System.Drawing.Point(580, 17)
        Me.lblTeacherName.Name = "lblTeacherName"
        Me.lblTeacherName.Size = New System.Drawing.Size(232, 23)
        Me.lblTeacherName.TabIndex = 59
        Me.lblTeacherName.Text = "lblTeacherName"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 162)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxTeacher)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblTeacherName)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblTeacher)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblWeekStart)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxWeekStart)
        Me.SplitContainer1.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.Panel1MinSize = 5
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.cbxTaskResult)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgTimesheets)
        Me.SplitContainer1.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer1.Size = New System.Drawing.Size(865, 187)
        Me.SplitContainer1.SplitterDistance = 60
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.TabIndex = 60
        '
        'SplitContainer1_Fill_Panel
        '
        Me.SplitContainer1_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitContainer1_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1_Fill_Panel.Name = "SplitContainer1_Fill_Panel"
        Me.SplitContainer1_Fill_Panel.Size = New System.Drawing.Size(849, 360)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1_Fill_Panel.TabIndex = 0
        '
        'Timesheets
        '
        Me.Timesheets.DesignerFlags = 1
        Me.Timesheets.DockWithinContainer = Me.frmBase_Fill_Panel
        Me.Timesheets.Office2007UICompatibility = False
        RibbonTab1.Caption = "Data"
        RibbonGroup1.Caption = "Diary"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool1.Tag = "Enter Manual Diary"
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.Timesheets.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.Timesheets.Ribbon.Visible = True
        Me.Timesheets.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4})
        UltraToolbar1.Text = "Timesheets"
        UltraToolbar1.Visible = False
        Me.Timesheets.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Me.Timesheets.ToolbarSettings.UseLargeImages = Infragistics.Win.DefaultableBoolean.[True]
        Appearance51.Image = My.Resources.Resources.TeacherTimesheet32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance51
        Appearance52.Image = My.Resources.Resources.TeacherTimesheet16
        ButtonTool5.SharedPropsInternal.AppearancesSmall.Appearance = Appearance52
        ButtonTool5.SharedPropsInternal.Caption = "Enter Manual Diary Records"
        ButtonTool5.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Me.Timesheets.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5})
        '
        '_TabTimesheets_Toolbars_Dock_Area_Top
        '
        Me._TabTimesheets_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TabTimesheets_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TabTimesheets_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TabTimesheets_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TabTimesheets_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TabTimesheets_Toolbars_Dock_Area_Top.Name = "_TabTimesheets_Toolbars_Dock_Area_Top"
        Me._TabTimesheets_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(865, 162)
        Me._TabTimesheets_Toolbars_Dock_Area_Top.ToolbarsManager = Me.Timesheets
        '
        '_TabTimesheets_Toolbars_Dock_Area_Bottom
        '
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 349)
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom.Name = "_TabTimesheets_Toolbars_Dock_Area_Bottom"
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(865, 0)
        Me._TabTimesheets_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.Timesheets
        '
        '_TabTimesheets_Toolbars_Dock_Area_Left
        '
        Me._TabTimesheets_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TabTimesheets_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TabTimesheets_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TabTimesheets_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TabTimesheets_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._TabTimesheets_Toolbars_Dock_Area_Left.Name = "_TabTimesheets_Toolbars_Dock_Area_Left"
        Me._TabTimesheets_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 187)
        Me._TabTimesheets_Toolbars_Dock_Area_Left.ToolbarsManager = Me.Timesheets
        '
        '_TabTimesheets_Toolbars_Dock_Area_Right
        '
        Me._TabTimesheets_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TabTimesheets_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TabTimesheets_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TabTimesheets_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TabTimesheets_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(865, 162)
        Me._TabTimesheets_Toolbars_Dock_Area_Right.Name = "_TabTimesheets_Toolbars_Dock_Area_Right"
        Me._TabTimesheets_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 187)
        Me._TabTimesheets_Toolbars_Dock_Area_Right.ToolbarsManager = Me.Timesheets
        '
        'frmEnterTimesheets
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(865, 538)
        Me.Name = "frmEnterTimesheets"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Enter Timesheets"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTaskResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxWeekStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgTimesheets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTimesheets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.Timesheets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbxWeekStart As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblWeekStart As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTeacher As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dgTimesheets As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsTimesheets As System.Windows.Forms.BindingSource
    Friend WithEvents cbxTaskResult As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTeacherName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer1_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _TabTimesheets_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents Timesheets As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _TabTimesheets_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TabTimesheets_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TabTimesheets_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
End Class
