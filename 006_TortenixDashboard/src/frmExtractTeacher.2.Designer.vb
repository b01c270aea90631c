Partial Class frmExtractTeacher
    Inherits Tortenix.CoreV4.frmBase
    Implements Tortenix.CoreV4.IExtract

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractTeacher))
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant department from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant faculty from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant payscale type from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance126 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance127 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance128 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance134 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo57 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant area from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance135 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo58 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to filter by faculty", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance136 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo59 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to filter by department", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance137 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo60 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to filter by payscale type", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance138 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo61 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to filter by area", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo62 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include a record for each lesson or group the teacher takes part in", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo63 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select teachers delivering lessons during a specified period or date range, or on a specific date ", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance139 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance140 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance141 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance142 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance143 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance144 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance145 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance146 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance147 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance148 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance149 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance150 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo64 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant school department from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance151 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance152 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance153 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance154 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance155 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance156 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance157 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance158 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance159 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance160 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance161 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance162 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo65 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant school area from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance163 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo66 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to specify the school department that the teacher delivers lessons in", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance164 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Appearance88.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance88.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance88.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance88.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.GroupByBox.Appearance = Appearance88
        Appearance89.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance89
        Me.cbxDepartment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance90.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance90.BackColor2 = System.Drawing.SystemColors.Control
        Appearance90.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance90.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.PromptAppearance = Appearance90
        Me.cbxDepartment.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxDepartment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance91.BackColor = System.Drawing.SystemColors.Window
        Appearance91.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxDepartment.DisplayLayout.Override.ActiveCellAppearance = Appearance91
        Appearance92.BackColor = System.Drawing.SystemColors.Highlight
        Appearance92.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxDepartment.DisplayLayout.Override.ActiveRowAppearance = Appearance92
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance93.BackColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.CardAreaAppearance = Appearance93
        Appearance94.BorderColor = System.Drawing.Color.Silver
        Appearance94.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxDepartment.DisplayLayout.Override.CellAppearance = Appearance94
        Me.cbxDepartment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.cbxDepartment.DisplayLayout.Override.CellPadding = 0
        Appearance95.BackColor = System.Drawing.SystemColors.Control
        Appearance95.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance95.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance95.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance95.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.GroupByRowAppearance = Appearance95
        Appearance96.TextHAlignAsString = "Left"
        Me.cbxDepartment.DisplayLayout.Override.HeaderAppearance = Appearance96
        Me.cbxDepartment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.cbxDepartment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance97.BackColor = System.Drawing.SystemColors.Window
        Appearance97.BorderColor = System.Drawing.Color.Silver
        Me.cbxDepartment.DisplayLayout.Override.RowAppearance = Appearance97
        Me.cbxDepartment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance98.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxDepartment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance98
        Me.cbxDepartment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxDepartment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxDepartment.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxDepartment.Location = New System.Drawing.Point(149, 366)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(233, 22)
        Me.cbxDepartment.TabIndex = 39
        UltraToolTipInfo54.ToolTipText = "Select the relevant department from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDepartment, UltraToolTipInfo54)
        Me.cbxDepartment.Visible = False
        Appearance99.BackColor = System.Drawing.SystemColors.Window
        Appearance99.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxFaculty.DisplayLayout.Appearance = Appearance99
        Me.cbxFaculty.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxFaculty.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance100.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance100.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance100.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance100.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxFaculty.DisplayLayout.GroupByBox.Appearance = Appearance100
        Appearance101.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxFaculty.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance101
        Me.cbxFaculty.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance102.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance102.BackColor2 = System.Drawing.SystemColors.Control
        Appearance102.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance102.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxFaculty.DisplayLayout.GroupByBox.PromptAppearance = Appearance102
        Me.cbxFaculty.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxFaculty.DisplayLayout.MaxRowScrollRegions = 1
        Appearance103.BackColor = System.Drawing.SystemColors.Window
        Appearance103.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxFaculty.DisplayLayout.Override.ActiveCellAppearance = Appearance103
        Appearance104.BackColor = System.Drawing.SystemColors.Highlight
        Appearance104.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxFaculty.DisplayLayout.Override.ActiveRowAppearance = Appearance104
        Me.cbxFaculty.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxFaculty.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance105.BackColor = System.Drawing.SystemColors.Window
        Me.cbxFaculty.DisplayLayout.Override.CardAreaAppearance = Appearance105
        Appearance106.BorderColor = System.Drawing.Color.Silver
        Appearance106.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxFaculty.DisplayLayout.Override.CellAppearance = Appearance106
        Me.cbxFaculty.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.cbxFaculty.DisplayLayout.Override.CellPadding = 0
        Appearance107.BackColor = System.Drawing.SystemColors.Control
        Appearance107.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance107.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance107.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance107.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxFaculty.DisplayLayout.Override.GroupByRowAppearance = Appearance107
        Appearance108.TextHAlignAsString = "Left"
        Me.cbxFaculty.DisplayLayout.Override.HeaderAppearance = Appearance108
        Me.cbxFaculty.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.cbxFaculty.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance109.BackColor = System.Drawing.SystemColors.Window
        Appearance109.BorderColor = System.Drawing.Color.Silver
        Me.cbxFaculty.DisplayLayout.Override.RowAppearance = Appearance109
        Me.cbxFaculty.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance110.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxFaculty.DisplayLayout.Override.TemplateAddRowAppearance = Appearance110
        Me.cbxFaculty.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxFaculty.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxFaculty.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxFaculty.Location = New System.Drawing.Point(149, 392)
        Me.cbxFaculty.Name = "cbxFaculty"
        Me.cbxFaculty.Size = New System.Drawing.Size(233, 22)
        Me.cbxFaculty.TabIndex = 38
        UltraToolTipInfo55.ToolTipText = "Select the relevant faculty from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxFaculty, UltraToolTipInfo55)
        Me.cbxFaculty.Visible = False
        Appearance111.BackColor = System.Drawing.SystemColors.Window
        Appearance111.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxPayscaleType.DisplayLayout.Appearance = Appearance111
        Me.cbxPayscaleType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxPayscaleType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance112.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance112.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance112.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance112.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxPayscaleType.DisplayLayout.GroupByBox.Appearance = Appearance112
        Appearance113.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxPayscaleType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance113
        Me.cbxPayscaleType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance114.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance114.BackColor2 = System.Drawing.SystemColors.Control
        Appearance114.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance114.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxPayscaleType.DisplayLayout.GroupByBox.PromptAppearance = Appearance114
        Me.cbxPayscaleType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxPayscaleType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance115.BackColor = System.Drawing.SystemColors.Window
        Appearance115.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxPayscaleType.DisplayLayout.Override.ActiveCellAppearance = Appearance115
        Appearance116.BackColor = System.Drawing.SystemColors.Highlight
        Appearance116.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxPayscaleType.DisplayLayout.Override.ActiveRowAppearance = Appearance116
        Me.cbxPayscaleType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxPayscaleType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance117.BackColor = System.Drawing.SystemColors.Window
        Me.cbxPayscaleType.DisplayLayout.Override.CardAreaAppearance = Appearance117
        Appearance118.BorderColor = System.Drawing.Color.Silver
        Appearance118.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxPayscaleType.DisplayLayout.Override.CellAppearance = Appearance118
        Me.cbxPayscaleType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.cbxPayscaleType.DisplayLayout.Override.CellPadding = 0
        Appearance119.BackColor = System.Drawing.SystemColors.Control
        Appearance119.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance119.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance119.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance119.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxPayscaleType.DisplayLayout.Override.GroupByRowAppearance = Appearance119
        Appearance120.TextHAlignAsString = "Left"
        Me.cbxPayscaleType.DisplayLayout.Override.HeaderAppearance = Appearance120
        Me.cbxPayscaleType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.cbxPayscaleType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance121.BackColor = System.Drawing.SystemColors.Window
        Appearance121.BorderColor = System.Drawing.Color.Silver
        Me.cbxPayscaleType.DisplayLayout.Override.RowAppearance = Appearance121
        Me.cbxPayscaleType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance122.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxPayscaleType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance122
        Me.cbxPayscaleType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxPayscaleType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxPayscaleType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxPayscaleType.Location = New System.Drawing.Point(149, 420)
        Me.cbxPayscaleType.Name = "cbxPayscaleType"
        Me.cbxPayscaleType.Size = New System.Drawing.Size(233, 22)
        Me.cbxPayscaleType.TabIndex = 36
        UltraToolTipInfo56.ToolTipText = "Select the relevant payscale type from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxPayscaleType, UltraToolTipInfo56)
        Me.cbxPayscaleType.Visible = False
        Appearance123.BackColor = System.Drawing.SystemColors.Window
        Appearance123.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxArea.DisplayLayout.Appearance = Appearance123
        Me.cbxArea.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxArea.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance124.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance124.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance124.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance124.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxArea.DisplayLayout.GroupByBox.Appearance = Appearance124
        Appearance125.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxArea.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance125
        Me.cbxArea.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance126.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance126.BackColor2 = System.Drawing.SystemColors.Control
        Appearance126.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance126.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxArea.DisplayLayout.GroupByBox.PromptAppearance = Appearance126
        Me.cbxArea.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxArea.DisplayLayout.MaxRowScrollRegions = 1
        Appearance127.BackColor = System.Drawing.SystemColors.Window
        Appearance127.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxArea.DisplayLayout.Override.ActiveCellAppearance = Appearance127
        Appearance128.BackColor = System.Drawing.SystemColors.Highlight
        Appearance128.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxArea.DisplayLayout.Override.ActiveRowAppearance = Appearance128
        Me.cbxArea.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxArea.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance129.BackColor = System.Drawing.SystemColors.Window
        Me.cbxArea.DisplayLayout.Override.CardAreaAppearance = Appearance129
        Appearance130.BorderColor = System.Drawing.Color.Silver
        Appearance130.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxArea.DisplayLayout.Override.CellAppearance = Appearance130
        Me.cbxArea.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.cbxArea.DisplayLayout.Override.CellPadding = 0
        Appearance131.BackColor = System.Drawing.SystemColors.Control
        Appearance131.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance131.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance131.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance131.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxArea.DisplayLayout.Override.GroupByRowAppearance = Appearance131
        Appearance132.TextHAlignAsString = "Left"
        Me.cbxArea.DisplayLayout.Override.HeaderAppearance = Appearance132
        Me.cbxArea.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.cbxArea.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance133.BackColor = System.Drawing.SystemColors.Window
        Appearance133.BorderColor = System.Drawing.Color.Silver
        Me.cbxArea.DisplayLayout.Override.RowAppearance = Appearance133
        Me.cbxArea.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance134.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxArea.DisplayLayout.Override.TemplateAddRowAppearance = Appearance134
        Me.cbxArea.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxArea.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxArea.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxArea.Location = New System.Drawing.Point(149, 340)
        Me.cbxArea.Name = "cbxArea"
        Me.cbxArea.Size = New System.Drawing.Size(233, 22)
        Me.cbxArea.TabIndex = 35
        UltraToolTipInfo57.ToolTipText = "Select the relevant area from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxArea, UltraToolTipInfo57)
        Me.cbxArea.Visible = False
        Me.UltraLabel4.Location = New System.Drawing.Point(527, 116)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(244, 31)
        Me.UltraLabel4.TabIndex = 29
        Me.UltraLabel4.Text = "Tick this box if you want to include a record for each lesson or group the teache" &
    "r takes part in."
        Me.UltraLabel4.Visible = False
        Appearance135.TextHAlignAsString = "Right"
        Me.chkFaculty.Appearance = Appearance135
        Me.chkFaculty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFaculty.Location = New System.Drawing.Point(44, 392)
        Me.chkFaculty.Name = "chkFaculty"
        Me.chkFaculty.Size = New System.Drawing.Size(99, 20)
        Me.chkFaculty.TabIndex = 28
        Me.chkFaculty.Text = "Faculty"
        UltraToolTipInfo58.ToolTipText = "Tick to filter by faculty"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkFaculty, UltraToolTipInfo58)
        Appearance136.TextHAlignAsString = "Right"
        Me.chkDepartment.Appearance = Appearance136
        Me.chkDepartment.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDepartment.Location = New System.Drawing.Point(44, 366)
        Me.chkDepartment.Name = "chkDepartment"
        Me.chkDepartment.Size = New System.Drawing.Size(99, 20)
        Me.chkDepartment.TabIndex = 27
        Me.chkDepartment.Text = "Department"
        UltraToolTipInfo59.ToolTipText = "Tick to filter by department"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDepartment, UltraToolTipInfo59)
        Appearance137.TextHAlignAsString = "Right"
        Me.chkPayscaleType.Appearance = Appearance137
        Me.chkPayscaleType.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPayscaleType.Location = New System.Drawing.Point(44, 422)
        Me.chkPayscaleType.Name = "chkPayscaleType"
        Me.chkPayscaleType.Size = New System.Drawing.Size(99, 20)
        Me.chkPayscaleType.TabIndex = 25
        Me.chkPayscaleType.Text = "Payscale Type"
        UltraToolTipInfo60.ToolTipText = "Tick to filter by payscale type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkPayscaleType, UltraToolTipInfo60)
        Appearance138.TextHAlignAsString = "Right"
        Me.chkArea.Appearance = Appearance138
        Me.chkArea.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkArea.Location = New System.Drawing.Point(44, 340)
        Me.chkArea.Name = "chkArea"
        Me.chkArea.Size = New System.Drawing.Size(99, 20)
        Me.chkArea.TabIndex = 24
        Me.chkArea.Text = "Area"
        UltraToolTipInfo61.ToolTipText = "Tick to filter by area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkArea, UltraToolTipInfo61)
        Me.chkLessonDetail.Location = New System.Drawing.Point(509, 90)
        Me.chkLessonDetail.Name = "chkLessonDetail"
        Me.chkLessonDetail.Size = New System.Drawing.Size(193, 20)
        Me.chkLessonDetail.TabIndex = 23
        Me.chkLessonDetail.Text = "Include a record for each lesson"
        UltraToolTipInfo62.ToolTipText = "Tick to include a record for each lesson or group the teacher takes part in"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkLessonDetail, UltraToolTipInfo62)
        Me.chkLessonDetail.Visible = False
        Me.UltraLabel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel22.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel22.Name = "UltraLabel22"
        Me.UltraLabel22.Size = New System.Drawing.Size(168, 23)
        Me.UltraLabel22.TabIndex = 18
        Me.UltraLabel22.Text = "Select Teachers Who"
        Me.UltraTabPageControl6.Controls.Add(Me.PDRSchoolLessons)
        Me.UltraTabPageControl6.Controls.Add(Me.PictureBox2)
        Me.UltraTabPageControl6.Controls.Add(Me.pnlLesson)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoLessonNotAttend)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoLessonAny)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoLessonNotRelevant)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel7)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(858, 447)
        '
        'PDRSchoolLessons
        '
        Me.PDRSchoolLessons.BackColor = System.Drawing.Color.Transparent
        Me.PDRSchoolLessons.CalendarDateRangeDescription = "Select teachers delivering lessons during a specified Period"
        Me.PDRSchoolLessons.DateRangeDescription = "Select teachers delivering lessons during a specified Date Range"
        Me.PDRSchoolLessons.Location = New System.Drawing.Point(288, 25)
        Me.PDRSchoolLessons.Name = "PDRSchoolLessons"
        Me.PDRSchoolLessons.ProvisionPeriodType = "T"
        Me.PDRSchoolLessons.Size = New System.Drawing.Size(405, 175)
        Me.PDRSchoolLessons.SpecificDateDescription = "Select  teachers delivering lessons on a Specific Date"
        Me.PDRSchoolLessons.TabIndex = 65
        Me.PDRSchoolLessons.Title = Nothing
        UltraToolTipInfo63.ToolTipText = "Select teachers delivering lessons during a specified period or date range, or on" &
    " a specific date "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.PDRSchoolLessons, UltraToolTipInfo63)
        Me.PDRSchoolLessons.Visible = False
        Me.PDRSchoolLessons.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.PDRSchoolLessons.WeekStartVisible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox2.TabIndex = 24
        Me.PictureBox2.TabStop = False
        '
        'pnlLesson
        '
        Me.pnlLesson.BackColor = System.Drawing.Color.Transparent
        Me.pnlLesson.Controls.Add(Me.cbxSchoolDepartment)
        Me.pnlLesson.Controls.Add(Me.cbxSchoolArea)
        Me.pnlLesson.Controls.Add(Me.chkSchoolDepartment)
        Me.pnlLesson.Controls.Add(Me.chkSchoolArea)
        Me.pnlLesson.Controls.Add(Me.cbxLessonActivity)
        Me.pnlLesson.Controls.Add(Me.cbxLessonSchool)
        Me.pnlLesson.Controls.Add(Me.chkLessonActivity)
        Me.pnlLesson.Controls.Add(Me.chkLessonSchool)
        Me.pnlLesson.Location = New System.Drawing.Point(40, 268)
        Me.pnlLesson.Name = "pnlLesson"
        Me.pnlLesson.Size = New System.Drawing.Size(455, 137)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlLesson, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlLesson.TabIndex = 23
        Me.pnlLesson.Visible = False
        '
        'cbxSchoolDepartment
        '
        Appearance139.BackColor = System.Drawing.SystemColors.Window
        Appearance139.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSchoolDepartment.DisplayLayout.Appearance = Appearance139
        Me.cbxSchoolDepartment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSchoolDepartment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance140.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance140.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance140.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance140.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolDepartment.DisplayLayout.GroupByBox.Appearance = Appearance140
        Appearance141.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolDepartment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance141
        Me.cbxSchoolDepartment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance142.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance142.BackColor2 = System.Drawing.SystemColors.Control
        Appearance142.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance142.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolDepartment.DisplayLayout.GroupByBox.PromptAppearance = Appearance142
        Me.cbxSchoolDepartment.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSchoolDepartment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance143.BackColor = System.Drawing.SystemColors.Window
        Appearance143.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSchoolDepartment.DisplayLayout.Override.ActiveCellAppearance = Appearance143
        Appearance144.BackColor = System.Drawing.SystemColors.Highlight
        Appearance144.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSchoolDepartment.DisplayLayout.Override.ActiveRowAppearance = Appearance144
        Me.cbxSchoolDepartment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSchoolDepartment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance145.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolDepartment.DisplayLayout.Override.CardAreaAppearance = Appearance145
        Appearance146.BorderColor = System.Drawing.Color.Silver
        Appearance146.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSchoolDepartment.DisplayLayout.Override.CellAppearance = Appearance146
        Me.cbxSchoolDepartment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.cbxSchoolDepartment.DisplayLayout.Override.CellPadding = 0
        Appearance147.BackColor = System.Drawing.SystemColors.Control
        Appearance147.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance147.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance147.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance147.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolDepartment.DisplayLayout.Override.GroupByRowAppearance = Appearance147
        Appearance148.TextHAlignAsString = "Left"
        Me.cbxSchoolDepartment.DisplayLayout.Override.HeaderAppearance = Appearance148
        Me.cbxSchoolDepartment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.cbxSchoolDepartment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance149.BackColor = System.Drawing.SystemColors.Window
        Appearance149.BorderColor = System.Drawing.Color.Silver
        Me.cbxSchoolDepartment.DisplayLayout.Override.RowAppearance = Appearance149
        Me.cbxSchoolDepartment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance150.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSchoolDepartment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance150
        Me.cbxSchoolDepartment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSchoolDepartment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSchoolDepartment.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSchoolDepartment.Location = New System.Drawing.Point(138, 86)
        Me.cbxSchoolDepartment.Name = "cbxSchoolDepartment"
        Me.cbxSchoolDepartment.Size = New System.Drawing.Size(257, 22)
        Me.cbxSchoolDepartment.TabIndex = 43
        UltraToolTipInfo64.ToolTipText = "Select the relevant school department from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchoolDepartment, UltraToolTipInfo64)
        Me.cbxSchoolDepartment.Visible = False
        '
        'cbxSchoolArea
        '
        Appearance151.BackColor = System.Drawing.SystemColors.Window
        Appearance151.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSchoolArea.DisplayLayout.Appearance = Appearance151
        Me.cbxSchoolArea.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSchoolArea.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance152.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance152.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance152.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance152.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolArea.DisplayLayout.GroupByBox.Appearance = Appearance152
        Appearance153.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolArea.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance153
        Me.cbxSchoolArea.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance154.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance154.BackColor2 = System.Drawing.SystemColors.Control
        Appearance154.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance154.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolArea.DisplayLayout.GroupByBox.PromptAppearance = Appearance154
        Me.cbxSchoolArea.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSchoolArea.DisplayLayout.MaxRowScrollRegions = 1
        Appearance155.BackColor = System.Drawing.SystemColors.Window
        Appearance155.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSchoolArea.DisplayLayout.Override.ActiveCellAppearance = Appearance155
        Appearance156.BackColor = System.Drawing.SystemColors.Highlight
        Appearance156.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSchoolArea.DisplayLayout.Override.ActiveRowAppearance = Appearance156
        Me.cbxSchoolArea.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSchoolArea.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance157.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolArea.DisplayLayout.Override.CardAreaAppearance = Appearance157
        Appearance158.BorderColor = System.Drawing.Color.Silver
        Appearance158.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSchoolArea.DisplayLayout.Override.CellAppearance = Appearance158
        Me.cbxSchoolArea.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.cbxSchoolArea.DisplayLayout.Override.CellPadding = 0
        Appearance159.BackColor = System.Drawing.SystemColors.Control
        Appearance159.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance159.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance159.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance159.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolArea.DisplayLayout.Override.GroupByRowAppearance = Appearance159
        Appearance160.TextHAlignAsString = "Left"
        Me.cbxSchoolArea.DisplayLayout.Override.HeaderAppearance = Appearance160
        Me.cbxSchoolArea.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.cbxSchoolArea.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance161.BackColor = System.Drawing.SystemColors.Window
        Appearance161.BorderColor = System.Drawing.Color.Silver
        Me.cbxSchoolArea.DisplayLayout.Override.RowAppearance = Appearance161
        Me.cbxSchoolArea.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance162.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSchoolArea.DisplayLayout.Override.TemplateAddRowAppearance = Appearance162
        Me.cbxSchoolArea.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSchoolArea.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSchoolArea.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSchoolArea.Location = New System.Drawing.Point(138, 59)
        Me.cbxSchoolArea.Name = "cbxSchoolArea"
        Me.cbxSchoolArea.Size = New System.Drawing.Size(257, 22)
        Me.cbxSchoolArea.TabIndex = 42
        UltraToolTipInfo65.ToolTipText = "Select the relevant school area from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchoolArea, UltraToolTipInfo65)
        Me.cbxSchoolArea.Visible = False
        '
        'chkSchoolDepartment
        '
        Appearance163.TextHAlignAsString = "Right"
        Me.chkSchoolDepartment.Appearance = Appearance163
        Me.chkSchoolDepartment.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSchoolDepartment.Location = New System.Drawing.Point(3, 87)
        Me.chkSchoolDepartment.Name = "chkSchoolDepartment"
        Me.chkSchoolDepartment.Size = New System.Drawing.Size(120, 20)
        Me.chkSchoolDepartment.TabIndex = 41
        Me.chkSchoolDepartment.Text = "School Department"
        UltraToolTipInfo66.ToolTipText = "Tick to specify the school department that the teacher delivers lessons in"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchoolDepartment, UltraToolTipInfo66)
        '
        'chkSchoolArea
        '
        Appearance164.TextHAlignAsString = "Right"
        Me.chkSchoolArea.Appearance = Appearance164
    End Sub

End Class
