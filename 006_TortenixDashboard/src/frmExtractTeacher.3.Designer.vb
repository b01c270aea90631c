Partial Class frmExtractTeacher
    Inherits Tortenix.CoreV4.frmBase

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractTeacher))
        Dim UltraToolTipInfo116 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to specify the school area that the teacher delivers lessons in", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance240 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance241 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance242 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance243 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance244 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance245 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance246 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance247 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance248 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance249 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance250 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance251 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo117 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant activity from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance252 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance253 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance254 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance255 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance256 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance257 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance258 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance259 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance260 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance261 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance262 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance263 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo118 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant school from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance264 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo119 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to specify the lesson activity that the teacher delivers", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance265 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo120 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to specify the school that the teacher delivers lessons in", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo121 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select the teachers that do not deliver school lessons", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo122 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select the teachers that do deliver at least one school leasson", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo123 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if it is not relevant whether the teacher delivers school lessons or not", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo124 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select teachers delivering lessons during a specified period or date range, or on a" & _
                " specific date ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance266 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance267 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance268 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance269 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance270 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance271 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance272 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance273 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance274 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance275 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance276 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance277 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo125 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant lesson activity from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance278 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance279 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance280 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance281 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance282 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance283 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance284 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance285 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance286 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance287 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance288 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance289 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo126 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant centre from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance290 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo127 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to specify the lesson activity that the teacher delivers", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance291 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo128 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to specify the centre that the teacher delivers lessons in", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo129 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select the teachers that do not deliver centre lessons", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo130 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select the teachers that do deliver centre lessons", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo131 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if it is not relevant whether the teacher delivers centre lessons or not", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo132 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select teachers attending groups during a specified period or date range, or on a " & _
                "specific date ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo133 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("List of groups specified", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo134 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("List of groups not specified", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo135 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Move all groups to the not-specified list", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo136 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Move selected group to the not-specified list", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkSchoolArea.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSchoolArea.Location = New System.Drawing.Point(24, 61)
        Me.chkSchoolArea.Name = "chkSchoolArea"
        Me.chkSchoolArea.Size = New System.Drawing.Size(99, 20)
        Me.chkSchoolArea.TabIndex = 40
        Me.chkSchoolArea.Text = "School Area"
        UltraToolTipInfo116.ToolTipText = "Tick to specify the school area that the teacher delivers lessons in"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchoolArea, UltraToolTipInfo116)
        Appearance240.BackColor = System.Drawing.SystemColors.Window
        Appearance240.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxLessonActivity.DisplayLayout.Appearance = Appearance240
        Me.cbxLessonActivity.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxLessonActivity.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance241.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance241.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance241.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance241.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLessonActivity.DisplayLayout.GroupByBox.Appearance = Appearance241
        Appearance242.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLessonActivity.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance242
        Me.cbxLessonActivity.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance243.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance243.BackColor2 = System.Drawing.SystemColors.Control
        Appearance243.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance243.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLessonActivity.DisplayLayout.GroupByBox.PromptAppearance = Appearance243
        Me.cbxLessonActivity.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxLessonActivity.DisplayLayout.MaxRowScrollRegions = 1
        Appearance244.BackColor = System.Drawing.SystemColors.Window
        Appearance244.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxLessonActivity.DisplayLayout.Override.ActiveCellAppearance = Appearance244
        Appearance245.BackColor = System.Drawing.SystemColors.Highlight
        Appearance245.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxLessonActivity.DisplayLayout.Override.ActiveRowAppearance = Appearance245
        Me.cbxLessonActivity.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxLessonActivity.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance246.BackColor = System.Drawing.SystemColors.Window
        Me.cbxLessonActivity.DisplayLayout.Override.CardAreaAppearance = Appearance246
        Appearance247.BorderColor = System.Drawing.Color.Silver
        Appearance247.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxLessonActivity.DisplayLayout.Override.CellAppearance = Appearance247
        Me.cbxLessonActivity.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxLessonActivity.DisplayLayout.Override.CellPadding = 0
        Appearance248.BackColor = System.Drawing.SystemColors.Control
        Appearance248.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance248.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance248.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance248.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLessonActivity.DisplayLayout.Override.GroupByRowAppearance = Appearance248
        Appearance249.TextHAlignAsString = "Left"
        Me.cbxLessonActivity.DisplayLayout.Override.HeaderAppearance = Appearance249
        Me.cbxLessonActivity.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxLessonActivity.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance250.BackColor = System.Drawing.SystemColors.Window
        Appearance250.BorderColor = System.Drawing.Color.Silver
        Me.cbxLessonActivity.DisplayLayout.Override.RowAppearance = Appearance250
        Me.cbxLessonActivity.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance251.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxLessonActivity.DisplayLayout.Override.TemplateAddRowAppearance = Appearance251
        Me.cbxLessonActivity.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxLessonActivity.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxLessonActivity.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxLessonActivity.Location = New System.Drawing.Point(138, 32)
        Me.cbxLessonActivity.Name = "cbxLessonActivity"
        Me.cbxLessonActivity.Size = New System.Drawing.Size(257, 22)
        Me.cbxLessonActivity.TabIndex = 27
        UltraToolTipInfo117.ToolTipText = "Select the relevant activity from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxLessonActivity, UltraToolTipInfo117)
        Me.cbxLessonActivity.Visible = False
        Appearance252.BackColor = System.Drawing.SystemColors.Window
        Appearance252.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxLessonSchool.DisplayLayout.Appearance = Appearance252
        Me.cbxLessonSchool.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxLessonSchool.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance253.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance253.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance253.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance253.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLessonSchool.DisplayLayout.GroupByBox.Appearance = Appearance253
        Appearance254.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLessonSchool.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance254
        Me.cbxLessonSchool.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance255.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance255.BackColor2 = System.Drawing.SystemColors.Control
        Appearance255.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance255.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLessonSchool.DisplayLayout.GroupByBox.PromptAppearance = Appearance255
        Me.cbxLessonSchool.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxLessonSchool.DisplayLayout.MaxRowScrollRegions = 1
        Appearance256.BackColor = System.Drawing.SystemColors.Window
        Appearance256.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxLessonSchool.DisplayLayout.Override.ActiveCellAppearance = Appearance256
        Appearance257.BackColor = System.Drawing.SystemColors.Highlight
        Appearance257.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxLessonSchool.DisplayLayout.Override.ActiveRowAppearance = Appearance257
        Me.cbxLessonSchool.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxLessonSchool.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance258.BackColor = System.Drawing.SystemColors.Window
        Me.cbxLessonSchool.DisplayLayout.Override.CardAreaAppearance = Appearance258
        Appearance259.BorderColor = System.Drawing.Color.Silver
        Appearance259.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxLessonSchool.DisplayLayout.Override.CellAppearance = Appearance259
        Me.cbxLessonSchool.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxLessonSchool.DisplayLayout.Override.CellPadding = 0
        Appearance260.BackColor = System.Drawing.SystemColors.Control
        Appearance260.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance260.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance260.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance260.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLessonSchool.DisplayLayout.Override.GroupByRowAppearance = Appearance260
        Appearance261.TextHAlignAsString = "Left"
        Me.cbxLessonSchool.DisplayLayout.Override.HeaderAppearance = Appearance261
        Me.cbxLessonSchool.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxLessonSchool.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance262.BackColor = System.Drawing.SystemColors.Window
        Appearance262.BorderColor = System.Drawing.Color.Silver
        Me.cbxLessonSchool.DisplayLayout.Override.RowAppearance = Appearance262
        Me.cbxLessonSchool.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance263.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxLessonSchool.DisplayLayout.Override.TemplateAddRowAppearance = Appearance263
        Me.cbxLessonSchool.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxLessonSchool.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxLessonSchool.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxLessonSchool.Location = New System.Drawing.Point(138, 5)
        Me.cbxLessonSchool.Name = "cbxLessonSchool"
        Me.cbxLessonSchool.Size = New System.Drawing.Size(257, 22)
        Me.cbxLessonSchool.TabIndex = 26
        UltraToolTipInfo118.ToolTipText = "Select the relevant school from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxLessonSchool, UltraToolTipInfo118)
        Me.cbxLessonSchool.Visible = False
        Appearance264.TextHAlignAsString = "Right"
        Me.chkLessonActivity.Appearance = Appearance264
        Me.chkLessonActivity.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLessonActivity.Location = New System.Drawing.Point(3, 35)
        Me.chkLessonActivity.Name = "chkLessonActivity"
        Me.chkLessonActivity.Size = New System.Drawing.Size(120, 20)
        Me.chkLessonActivity.TabIndex = 1
        Me.chkLessonActivity.Text = "Lesson Activity"
        UltraToolTipInfo119.ToolTipText = "Tick to specify the lesson activity that the teacher delivers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkLessonActivity, UltraToolTipInfo119)
        Appearance265.TextHAlignAsString = "Right"
        Me.chkLessonSchool.Appearance = Appearance265
        Me.chkLessonSchool.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLessonSchool.Location = New System.Drawing.Point(3, 6)
        Me.chkLessonSchool.Name = "chkLessonSchool"
        Me.chkLessonSchool.Size = New System.Drawing.Size(120, 20)
        Me.chkLessonSchool.TabIndex = 0
        Me.chkLessonSchool.Text = "At School"
        UltraToolTipInfo120.ToolTipText = "Tick to specify the school that the teacher delivers lessons in"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkLessonSchool, UltraToolTipInfo120)
        Me.rdoLessonNotAttend.AutoSize = True
        Me.rdoLessonNotAttend.BackColor = System.Drawing.Color.Transparent
        Me.rdoLessonNotAttend.Location = New System.Drawing.Point(25, 190)
        Me.rdoLessonNotAttend.Name = "rdoLessonNotAttend"
        Me.rdoLessonNotAttend.Size = New System.Drawing.Size(199, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoLessonNotAttend, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoLessonNotAttend.TabIndex = 22
        Me.rdoLessonNotAttend.Text = "And doesn't Deliver a School Lesson"
        UltraToolTipInfo121.ToolTipText = "Tick to select the teachers that do not deliver school lessons"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoLessonNotAttend, UltraToolTipInfo121)
        Me.rdoLessonNotAttend.UseVisualStyleBackColor = False
        Me.rdoLessonAny.AutoSize = True
        Me.rdoLessonAny.BackColor = System.Drawing.Color.Transparent
        Me.rdoLessonAny.Location = New System.Drawing.Point(25, 236)
        Me.rdoLessonAny.Name = "rdoLessonAny"
        Me.rdoLessonAny.Size = New System.Drawing.Size(220, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoLessonAny, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoLessonAny.TabIndex = 21
        Me.rdoLessonAny.Text = "And delivers at Least One School Lesson"
        UltraToolTipInfo122.ToolTipText = "Tick to select the teachers that do deliver at least one school leasson"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoLessonAny, UltraToolTipInfo122)
        Me.rdoLessonAny.UseVisualStyleBackColor = False
        Me.rdoLessonNotRelevant.AutoSize = True
        Me.rdoLessonNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoLessonNotRelevant.Checked = True
        Me.rdoLessonNotRelevant.Location = New System.Drawing.Point(25, 144)
        Me.rdoLessonNotRelevant.Name = "rdoLessonNotRelevant"
        Me.rdoLessonNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoLessonNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoLessonNotRelevant.TabIndex = 20
        Me.rdoLessonNotRelevant.TabStop = True
        Me.rdoLessonNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo123.ToolTipText = "Tick if it is not relevant whether the teacher delivers school lessons or not"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoLessonNotRelevant, UltraToolTipInfo123)
        Me.rdoLessonNotRelevant.UseVisualStyleBackColor = False
        Me.UltraLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel7.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(168, 23)
        Me.UltraLabel7.TabIndex = 19
        Me.UltraLabel7.Text = "School Lessons"
        'UltraTabPageControl8
        Me.UltraTabPageControl8.Controls.Add(Me.PDRCentre)
        Me.UltraTabPageControl8.Controls.Add(Me.PictureBox5)
        Me.UltraTabPageControl8.Controls.Add(Me.pnlCentre)
        Me.UltraTabPageControl8.Controls.Add(Me.rdoCentreNotAttend)
        Me.UltraTabPageControl8.Controls.Add(Me.rdoCentreAny)
        Me.UltraTabPageControl8.Controls.Add(Me.rdoCentreNotRelevant)
        Me.UltraTabPageControl8.Controls.Add(Me.UltraLabel8)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(858, 447)
        'PDRCentre
        Me.PDRCentre.BackColor = System.Drawing.Color.Transparent
        Me.PDRCentre.CalendarDateRangeDescription = "Select teachers delivering lessons during a specified Period"
        Me.PDRCentre.DateRangeDescription = "Select teachers delivering lessons during a specified Date Range"
        Me.PDRCentre.Location = New System.Drawing.Point(288, 25)
        Me.PDRCentre.Name = "PDRCentre"
        Me.PDRCentre.ProvisionPeriodType = "T"
        Me.PDRCentre.Size = New System.Drawing.Size(405, 175)
        Me.PDRCentre.SpecificDateDescription = "Select  teachers delivering lessons on a Specific Date"
        Me.PDRCentre.TabIndex = 64
        Me.PDRCentre.Title = Nothing
        UltraToolTipInfo124.ToolTipText = "Select teachers delivering lessons during a specified period or date range, or on" & _
            " a specific date "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.PDRCentre, UltraToolTipInfo124)
        Me.PDRCentre.Visible = False
        Me.PDRCentre.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.PDRCentre.WeekStartVisible = False
        'PictureBox5
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox5.TabIndex = 29
        Me.PictureBox5.TabStop = False
        'pnlCentre
        Me.pnlCentre.BackColor = System.Drawing.Color.Transparent
        Me.pnlCentre.Controls.Add(Me.cbxCentreActivity)
        Me.pnlCentre.Controls.Add(Me.cbxCentre)
        Me.pnlCentre.Controls.Add(Me.chkCentreActivity)
        Me.pnlCentre.Controls.Add(Me.chkCentre)
        Me.pnlCentre.Location = New System.Drawing.Point(40, 243)
        Me.pnlCentre.Name = "pnlCentre"
        Me.pnlCentre.Size = New System.Drawing.Size(532, 93)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlCentre, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlCentre.TabIndex = 28
        Me.pnlCentre.Visible = False
        'cbxCentreActivity
        Appearance266.BackColor = System.Drawing.SystemColors.Window
        Appearance266.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxCentreActivity.DisplayLayout.Appearance = Appearance266
        Me.cbxCentreActivity.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxCentreActivity.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance267.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance267.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance267.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance267.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCentreActivity.DisplayLayout.GroupByBox.Appearance = Appearance267
        Appearance268.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCentreActivity.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance268
        Me.cbxCentreActivity.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance269.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance269.BackColor2 = System.Drawing.SystemColors.Control
        Appearance269.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance269.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCentreActivity.DisplayLayout.GroupByBox.PromptAppearance = Appearance269
        Me.cbxCentreActivity.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxCentreActivity.DisplayLayout.MaxRowScrollRegions = 1
        Appearance270.BackColor = System.Drawing.SystemColors.Window
        Appearance270.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxCentreActivity.DisplayLayout.Override.ActiveCellAppearance = Appearance270
        Appearance271.BackColor = System.Drawing.SystemColors.Highlight
        Appearance271.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxCentreActivity.DisplayLayout.Override.ActiveRowAppearance = Appearance271
        Me.cbxCentreActivity.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxCentreActivity.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance272.BackColor = System.Drawing.SystemColors.Window
        Me.cbxCentreActivity.DisplayLayout.Override.CardAreaAppearance = Appearance272
        Appearance273.BorderColor = System.Drawing.Color.Silver
        Appearance273.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxCentreActivity.DisplayLayout.Override.CellAppearance = Appearance273
        Me.cbxCentreActivity.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxCentreActivity.DisplayLayout.Override.CellPadding = 0
        Appearance274.BackColor = System.Drawing.SystemColors.Control
        Appearance274.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance274.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance274.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance274.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCentreActivity.DisplayLayout.Override.GroupByRowAppearance = Appearance274
        Appearance275.TextHAlignAsString = "Left"
        Me.cbxCentreActivity.DisplayLayout.Override.HeaderAppearance = Appearance275
        Me.cbxCentreActivity.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxCentreActivity.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance276.BackColor = System.Drawing.SystemColors.Window
        Appearance276.BorderColor = System.Drawing.Color.Silver
        Me.cbxCentreActivity.DisplayLayout.Override.RowAppearance = Appearance276
        Me.cbxCentreActivity.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance277.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxCentreActivity.DisplayLayout.Override.TemplateAddRowAppearance = Appearance277
        Me.cbxCentreActivity.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxCentreActivity.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxCentreActivity.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxCentreActivity.Location = New System.Drawing.Point(138, 42)
        Me.cbxCentreActivity.Name = "cbxCentreActivity"
        Me.cbxCentreActivity.Size = New System.Drawing.Size(256, 22)
        Me.cbxCentreActivity.TabIndex = 27
        UltraToolTipInfo125.ToolTipText = "Select the relevant lesson activity from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCentreActivity, UltraToolTipInfo125)
        Me.cbxCentreActivity.Visible = False
        'cbxCentre
        Appearance278.BackColor = System.Drawing.SystemColors.Window
        Appearance278.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxCentre.DisplayLayout.Appearance = Appearance278
        Me.cbxCentre.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxCentre.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance279.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance279.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance279.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance279.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCentre.DisplayLayout.GroupByBox.Appearance = Appearance279
        Appearance280.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCentre.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance280
        Me.cbxCentre.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance281.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance281.BackColor2 = System.Drawing.SystemColors.Control
        Appearance281.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance281.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCentre.DisplayLayout.GroupByBox.PromptAppearance = Appearance281
        Me.cbxCentre.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxCentre.DisplayLayout.MaxRowScrollRegions = 1
        Appearance282.BackColor = System.Drawing.SystemColors.Window
        Appearance282.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxCentre.DisplayLayout.Override.ActiveCellAppearance = Appearance282
        Appearance283.BackColor = System.Drawing.SystemColors.Highlight
        Appearance283.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxCentre.DisplayLayout.Override.ActiveRowAppearance = Appearance283
        Me.cbxCentre.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxCentre.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance284.BackColor = System.Drawing.SystemColors.Window
        Me.cbxCentre.DisplayLayout.Override.CardAreaAppearance = Appearance284
        Appearance285.BorderColor = System.Drawing.Color.Silver
        Appearance285.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxCentre.DisplayLayout.Override.CellAppearance = Appearance285
        Me.cbxCentre.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxCentre.DisplayLayout.Override.CellPadding = 0
        Appearance286.BackColor = System.Drawing.SystemColors.Control
        Appearance286.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance286.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance286.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance286.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCentre.DisplayLayout.Override.GroupByRowAppearance = Appearance286
        Appearance287.TextHAlignAsString = "Left"
        Me.cbxCentre.DisplayLayout.Override.HeaderAppearance = Appearance287
        Me.cbxCentre.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxCentre.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance288.BackColor = System.Drawing.SystemColors.Window
        Appearance288.BorderColor = System.Drawing.Color.Silver
        Me.cbxCentre.DisplayLayout.Override.RowAppearance = Appearance288
        Me.cbxCentre.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance289.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxCentre.DisplayLayout.Override.TemplateAddRowAppearance = Appearance289
        Me.cbxCentre.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxCentre.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxCentre.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxCentre.Location = New System.Drawing.Point(138, 5)
        Me.cbxCentre.Name = "cbxCentre"
        Me.cbxCentre.Size = New System.Drawing.Size(256, 22)
        Me.cbxCentre.TabIndex = 26
        UltraToolTipInfo126.ToolTipText = "Select the relevant centre from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCentre, UltraToolTipInfo126)
        Me.cbxCentre.Visible = False
        'chkCentreActivity
        Appearance290.TextHAlignAsString = "Right"
        Me.chkCentreActivity.Appearance = Appearance290
        Me.chkCentreActivity.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCentreActivity.Location = New System.Drawing.Point(3, 43)
        Me.chkCentreActivity.Name = "chkCentreActivity"
        Me.chkCentreActivity.Size = New System.Drawing.Size(120, 20)
        Me.chkCentreActivity.TabIndex = 1
        Me.chkCentreActivity.Text = "Lesson Activity"
        UltraToolTipInfo127.ToolTipText = "Tick to specify the lesson activity that the teacher delivers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCentreActivity, UltraToolTipInfo127)
        'chkCentre
        Appearance291.TextHAlignAsString = "Right"
        Me.chkCentre.Appearance = Appearance291
        Me.chkCentre.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCentre.Location = New System.Drawing.Point(3, 6)
        Me.chkCentre.Name = "chkCentre"
        Me.chkCentre.Size = New System.Drawing.Size(120, 20)
        Me.chkCentre.TabIndex = 0
        Me.chkCentre.Text = "At Centre"
        UltraToolTipInfo128.ToolTipText = "Tick to specify the centre that the teacher delivers lessons in"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCentre, UltraToolTipInfo128)
        'rdoCentreNotAttend
        Me.rdoCentreNotAttend.AutoSize = True
        Me.rdoCentreNotAttend.BackColor = System.Drawing.Color.Transparent
        Me.rdoCentreNotAttend.Location = New System.Drawing.Point(25, 165)
        Me.rdoCentreNotAttend.Name = "rdoCentreNotAttend"
        Me.rdoCentreNotAttend.Size = New System.Drawing.Size(197, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentreNotAttend, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentreNotAttend.TabIndex = 27
        Me.rdoCentreNotAttend.Text = "And doesn't Deliver a Centre Lesson"
        UltraToolTipInfo129.ToolTipText = "Tick to select the teachers that do not deliver centre lessons"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCentreNotAttend, UltraToolTipInfo129)
        Me.rdoCentreNotAttend.UseVisualStyleBackColor = False
        'rdoCentreAny
        Me.rdoCentreAny.AutoSize = True
        Me.rdoCentreAny.BackColor = System.Drawing.Color.Transparent
        Me.rdoCentreAny.Location = New System.Drawing.Point(25, 211)
        Me.rdoCentreAny.Name = "rdoCentreAny"
        Me.rdoCentreAny.Size = New System.Drawing.Size(220, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentreAny, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentreAny.TabIndex = 26
        Me.rdoCentreAny.Text = "And Delivers at Least One Centre Lesson"
        UltraToolTipInfo130.ToolTipText = "Tick to select the teachers that do deliver centre lessons"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCentreAny, UltraToolTipInfo130)
        Me.rdoCentreAny.UseVisualStyleBackColor = False
        'rdoCentreNotRelevant
        Me.rdoCentreNotRelevant.AutoSize = True
        Me.rdoCentreNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoCentreNotRelevant.Checked = True
        Me.rdoCentreNotRelevant.Location = New System.Drawing.Point(25, 119)
        Me.rdoCentreNotRelevant.Name = "rdoCentreNotRelevant"
        Me.rdoCentreNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentreNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentreNotRelevant.TabIndex = 25
        Me.rdoCentreNotRelevant.TabStop = True
        Me.rdoCentreNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo131.ToolTipText = "Tick if it is not relevant whether the teacher delivers centre lessons or not"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCentreNotRelevant, UltraToolTipInfo131)
        Me.rdoCentreNotRelevant.UseVisualStyleBackColor = False
        'UltraLabel8
        Me.UltraLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel8.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(168, 23)
        Me.UltraLabel8.TabIndex = 24
        Me.UltraLabel8.Text = "Centre Attendance"
        'UltraTabPageControl9
        Me.UltraTabPageControl9.Controls.Add(Me.PDRGroup)
        Me.UltraTabPageControl9.Controls.Add(Me.PictureBox6)
        Me.UltraTabPageControl9.Controls.Add(Me.pnlGroup)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoGroupNotAttend)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoGroupAny)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoGroupSpecific)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoGroupNotRelevant)
        Me.UltraTabPageControl9.Controls.Add(Me.UltraLabel9)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(858, 447)
        'PDRGroup
        Me.PDRGroup.BackColor = System.Drawing.Color.Transparent
        Me.PDRGroup.CalendarDateRangeDescription = "Select teachers attending groups during a specified Period"
        Me.PDRGroup.DateRangeDescription = "Select teachers attending groups during a specified Date Range"
        Me.PDRGroup.Location = New System.Drawing.Point(288, 25)
        Me.PDRGroup.Name = "PDRGroup"
        Me.PDRGroup.ProvisionPeriodType = "T"
        Me.PDRGroup.Size = New System.Drawing.Size(405, 175)
        Me.PDRGroup.SpecificDateDescription = "Select  teachers attending groups on a Specific Date"
        Me.PDRGroup.TabIndex = 63
        Me.PDRGroup.Title = Nothing
        UltraToolTipInfo132.ToolTipText = "Select teachers attending groups during a specified period or date range, or on a" & _
            " specific date "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.PDRGroup, UltraToolTipInfo132)
        Me.PDRGroup.Visible = False
        Me.PDRGroup.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.PDRGroup.WeekStartVisible = False
        'PictureBox6
        Me.PictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox6.TabIndex = 62
        Me.PictureBox6.TabStop = False
        'pnlGroup
        Me.pnlGroup.BackColor = System.Drawing.Color.Transparent
        Me.pnlGroup.Controls.Add(Me.lvSelectedGroups)
        Me.pnlGroup.Controls.Add(Me.lvAvailableGroups)
        Me.pnlGroup.Controls.Add(Me.btnActivityRemoveAllGroup)
        Me.pnlGroup.Controls.Add(Me.btnActivityRemoveGroup)
        Me.pnlGroup.Controls.Add(Me.btnActivityAddAllGroup)
        Me.pnlGroup.Controls.Add(Me.btnActivityAddGroup)
        Me.pnlGroup.Location = New System.Drawing.Point(43, 227)
        Me.pnlGroup.Name = "pnlGroup"
        Me.pnlGroup.Size = New System.Drawing.Size(635, 197)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlGroup, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlGroup.TabIndex = 61
        Me.pnlGroup.Visible = False
        'lvSelectedGroups
        Me.lvSelectedGroups.Location = New System.Drawing.Point(335, 4)
        Me.lvSelectedGroups.MainColumn.DataType = GetType(Integer)
        Me.lvSelectedGroups.MainColumn.VisiblePositionInDetailsView = 0
        Me.lvSelectedGroups.MainColumn.Width = 278
        Me.lvSelectedGroups.Name = "lvSelectedGroups"
        Me.lvSelectedGroups.Size = New System.Drawing.Size(280, 190)
        Me.lvSelectedGroups.TabIndex = 56
        UltraToolTipInfo133.ToolTipText = "List of groups specified"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lvSelectedGroups, UltraToolTipInfo133)
        Me.lvSelectedGroups.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.List
        'lvAvailableGroups
        Me.lvAvailableGroups.Location = New System.Drawing.Point(3, 4)
        Me.lvAvailableGroups.MainColumn.DataType = GetType(String)
        Me.lvAvailableGroups.MainColumn.VisiblePositionInDetailsView = 0
        Me.lvAvailableGroups.MainColumn.Width = 278
        Me.lvAvailableGroups.Name = "lvAvailableGroups"
        Me.lvAvailableGroups.Size = New System.Drawing.Size(280, 190)
        Me.lvAvailableGroups.TabIndex = 55
        UltraToolTipInfo134.ToolTipText = "List of groups not specified"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lvAvailableGroups, UltraToolTipInfo134)
        Me.lvAvailableGroups.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.List
        'btnActivityRemoveAllGroup
        Me.btnActivityRemoveAllGroup.Location = New System.Drawing.Point(289, 154)
        Me.btnActivityRemoveAllGroup.Name = "btnActivityRemoveAllGroup"
        Me.btnActivityRemoveAllGroup.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityRemoveAllGroup.TabIndex = 59
        Me.btnActivityRemoveAllGroup.Text = "<<"
        UltraToolTipInfo135.ToolTipText = "Move all groups to the not-specified list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnActivityRemoveAllGroup, UltraToolTipInfo135)
        'btnActivityRemoveGroup
        Me.btnActivityRemoveGroup.Location = New System.Drawing.Point(289, 112)
        Me.btnActivityRemoveGroup.Name = "btnActivityRemoveGroup"
        Me.btnActivityRemoveGroup.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityRemoveGroup.TabIndex = 58
        Me.btnActivityRemoveGroup.Text = "<"
        UltraToolTipInfo136.ToolTipText = "Move selected group to the not-specified list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnActivityRemoveGroup, UltraToolTipInfo136)
        'btnActivityAddAllGroup
        Me.btnActivityAddAllGroup.Location = New System.Drawing.Point(289, 71)
        Me.btnActivityAddAllGroup.Name = "btnActivityAddAllGroup"
        Me.btnActivityAddAllGroup.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityAddAllGroup.TabIndex = 57
    End Sub

End Class
