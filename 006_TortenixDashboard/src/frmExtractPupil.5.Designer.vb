Partial Class frmExtractPupil
    Inherits Tortenix.CoreV4.frmBase
    Implements Tortenix.CoreV4.IExtract

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractPupil))
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for the relevant date range for the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance521 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance522 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance523 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance524 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance525 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance526 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance527 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance528 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance529 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance530 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance531 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance532 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant teacher from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if the pupils are taught by a specifc teacher", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if the Teacher is not relevant", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo57 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if pupils attend a Course", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo58 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if pupils taking courses is not relevant", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance533 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo59 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Activity Plan", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance534 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo60 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Module", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance535 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo61 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Course", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance536 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance537 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance538 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance539 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance540 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance541 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance542 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance543 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance544 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance545 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance546 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance547 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo62 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Activity Plan from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance548 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance549 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance550 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance551 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance552 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance553 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance554 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance555 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance556 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance557 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance558 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance559 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo63 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Module from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance560 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance561 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance562 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance563 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance564 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance565 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance566 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance567 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance568 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance569 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance570 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance571 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo64 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Course from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance572 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.rdoResourceNotRelevant.UseVisualStyleBackColor = False
        Me.UltraLabel17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel17.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel17.TabIndex = 46
        Me.UltraLabel17.Text = "Resource Hire"
        '
        'UltraTabPageControl13
        '
        Me.UltraTabPageControl13.Controls.Add(Me.PDRTeacher)
        Me.UltraTabPageControl13.Controls.Add(Me.PictureBox9)
        Me.UltraTabPageControl13.Controls.Add(Me.UltraLabel18)
        Me.UltraTabPageControl13.Controls.Add(Me.cbxTeacher)
        Me.UltraTabPageControl13.Controls.Add(Me.rdoTeacherSpecific)
        Me.UltraTabPageControl13.Controls.Add(Me.rdoTeacherNotRelevant)
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(937, 459)
        '
        'PDRTeacher
        '
        Me.PDRTeacher.BackColor = System.Drawing.Color.Transparent
        Me.PDRTeacher.CalendarDateRangeDescription = "Select pupils taught during a specified Period"
        Me.PDRTeacher.DateRangeDescription = "Select pupils taught lessons during a specified Date Range"
        Me.PDRTeacher.Location = New System.Drawing.Point(306, 24)
        Me.PDRTeacher.Name = "PDRTeacher"
        Me.PDRTeacher.ProvisionPeriodType = "T"
        Me.PDRTeacher.Size = New System.Drawing.Size(397, 175)
        Me.PDRTeacher.SpecificDateDescription = "Select pupils taught lessons on a Specific Date"
        Me.PDRTeacher.TabIndex = 59
        Me.PDRTeacher.Title = "Teacher Date Range"
        UltraToolTipInfo53.ToolTipText = "Tick for the relevant date range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.PDRTeacher, UltraToolTipInfo53)
        Me.PDRTeacher.Visible = False
        Me.PDRTeacher.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.PDRTeacher.WeekStartVisible = False
        '
        'PictureBox9
        '
        Me.PictureBox9.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox9, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox9.TabIndex = 58
        Me.PictureBox9.TabStop = False
        '
        'UltraLabel18
        '
        Me.UltraLabel18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel18.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel18.TabIndex = 57
        Me.UltraLabel18.Text = "Teacher"
        '
        'cbxTeacher
        '
        Appearance521.BackColor = System.Drawing.SystemColors.Window
        Appearance521.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxTeacher.DisplayLayout.Appearance = Appearance521
        Me.cbxTeacher.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxTeacher.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance522.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance522.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance522.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance522.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.GroupByBox.Appearance = Appearance522
        Appearance523.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance523
        Me.cbxTeacher.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance524.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance524.BackColor2 = System.Drawing.SystemColors.Control
        Appearance524.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance524.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.PromptAppearance = Appearance524
        Me.cbxTeacher.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxTeacher.DisplayLayout.MaxRowScrollRegions = 1
        Appearance525.BackColor = System.Drawing.SystemColors.Window
        Appearance525.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxTeacher.DisplayLayout.Override.ActiveCellAppearance = Appearance525
        Appearance526.BackColor = System.Drawing.SystemColors.Highlight
        Appearance526.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxTeacher.DisplayLayout.Override.ActiveRowAppearance = Appearance526
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance527.BackColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.CardAreaAppearance = Appearance527
        Appearance528.BorderColor = System.Drawing.Color.Silver
        Appearance528.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxTeacher.DisplayLayout.Override.CellAppearance = Appearance528
        Me.cbxTeacher.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxTeacher.DisplayLayout.Override.CellPadding = 0
        Appearance529.BackColor = System.Drawing.SystemColors.Control
        Appearance529.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance529.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance529.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance529.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.GroupByRowAppearance = Appearance529
        Appearance530.TextHAlignAsString = "Left"
        Me.cbxTeacher.DisplayLayout.Override.HeaderAppearance = Appearance530
        Me.cbxTeacher.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxTeacher.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance531.BackColor = System.Drawing.SystemColors.Window
        Appearance531.BorderColor = System.Drawing.Color.Silver
        Me.cbxTeacher.DisplayLayout.Override.RowAppearance = Appearance531
        Me.cbxTeacher.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance532.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxTeacher.DisplayLayout.Override.TemplateAddRowAppearance = Appearance532
        Me.cbxTeacher.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxTeacher.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxTeacher.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxTeacher.Location = New System.Drawing.Point(100, 272)
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(274, 22)
        Me.cbxTeacher.TabIndex = 56
        UltraToolTipInfo54.ToolTipText = "Select the relevant teacher from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo54)
        Me.cbxTeacher.Visible = False
        '
        'rdoTeacherSpecific
        '
        Me.rdoTeacherSpecific.AutoSize = True
        Me.rdoTeacherSpecific.BackColor = System.Drawing.Color.Transparent
        Me.rdoTeacherSpecific.Location = New System.Drawing.Point(20, 270)
        Me.rdoTeacherSpecific.Name = "rdoTeacherSpecific"
        Me.rdoTeacherSpecific.Size = New System.Drawing.Size(74, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoTeacherSpecific, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoTeacherSpecific.TabIndex = 55
        Me.rdoTeacherSpecific.Text = "Taught By"
        UltraToolTipInfo55.ToolTipText = "Tick if the pupils are taught by a specifc teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoTeacherSpecific, UltraToolTipInfo55)
        Me.rdoTeacherSpecific.UseVisualStyleBackColor = False
        '
        'rdoTeacherNotRelevant
        '
        Me.rdoTeacherNotRelevant.AutoSize = True
        Me.rdoTeacherNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoTeacherNotRelevant.Checked = True
        Me.rdoTeacherNotRelevant.Location = New System.Drawing.Point(20, 225)
        Me.rdoTeacherNotRelevant.Name = "rdoTeacherNotRelevant"
        Me.rdoTeacherNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoTeacherNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoTeacherNotRelevant.TabIndex = 54
        Me.rdoTeacherNotRelevant.TabStop = True
        Me.rdoTeacherNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo56.ToolTipText = "Tick if the Teacher is not relevant"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoTeacherNotRelevant, UltraToolTipInfo56)
        Me.rdoTeacherNotRelevant.UseVisualStyleBackColor = False
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.rdoAttendsACourse)
        Me.UltraTabPageControl8.Controls.Add(Me.rdoCourseNotRelevant)
        Me.UltraTabPageControl8.Controls.Add(Me.PDRCourse)
        Me.UltraTabPageControl8.Controls.Add(Me.PictureBox3)
        Me.UltraTabPageControl8.Controls.Add(Me.UltraLabel4)
        Me.UltraTabPageControl8.Controls.Add(Me.chkActivityPlan)
        Me.UltraTabPageControl8.Controls.Add(Me.chkModule)
        Me.UltraTabPageControl8.Controls.Add(Me.chkCourse)
        Me.UltraTabPageControl8.Controls.Add(Me.cbxActivityPlan)
        Me.UltraTabPageControl8.Controls.Add(Me.cbxModule)
        Me.UltraTabPageControl8.Controls.Add(Me.cbxCourse)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(937, 459)
        '
        'rdoAttendsACourse
        '
        Me.rdoAttendsACourse.AutoSize = True
        Me.rdoAttendsACourse.BackColor = System.Drawing.Color.Transparent
        Me.rdoAttendsACourse.Location = New System.Drawing.Point(34, 123)
        Me.rdoAttendsACourse.Name = "rdoAttendsACourse"
        Me.rdoAttendsACourse.Size = New System.Drawing.Size(106, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoAttendsACourse, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoAttendsACourse.TabIndex = 49
        Me.rdoAttendsACourse.Text = "Attends a Course"
        UltraToolTipInfo57.ToolTipText = "Tick if pupils attend a Course"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoAttendsACourse, UltraToolTipInfo57)
        Me.rdoAttendsACourse.UseVisualStyleBackColor = False
        '
        'rdoCourseNotRelevant
        '
        Me.rdoCourseNotRelevant.AutoSize = True
        Me.rdoCourseNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoCourseNotRelevant.Checked = True
        Me.rdoCourseNotRelevant.Location = New System.Drawing.Point(34, 90)
        Me.rdoCourseNotRelevant.Name = "rdoCourseNotRelevant"
        Me.rdoCourseNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCourseNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCourseNotRelevant.TabIndex = 48
        Me.rdoCourseNotRelevant.TabStop = True
        Me.rdoCourseNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo58.ToolTipText = "Tick if pupils taking courses is not relevant"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCourseNotRelevant, UltraToolTipInfo58)
        Me.rdoCourseNotRelevant.UseVisualStyleBackColor = False
        '
        'PDRCourse
        '
        Me.PDRCourse.BackColor = System.Drawing.Color.Transparent
        Me.PDRCourse.CalendarDateRangeDescription = "Select pupils on a Course during a specified Period"
        Me.PDRCourse.DateRangeDescription = "Select pupils on a Course during a specified Date Range"
        Me.PDRCourse.Location = New System.Drawing.Point(306, 24)
        Me.PDRCourse.Name = "PDRCourse"
        Me.PDRCourse.ProvisionPeriodType = "T"
        Me.PDRCourse.Size = New System.Drawing.Size(388, 174)
        Me.PDRCourse.SpecificDateDescription = "Select pupils on a Course on a specific date"
        Me.PDRCourse.TabIndex = 46
        Me.PDRCourse.Title = Nothing
        Me.PDRCourse.WeekStartDescription = "Select pupils on a Course during a specific week"
        Me.PDRCourse.WeekStartVisible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox3.TabIndex = 45
        Me.PictureBox3.TabStop = False
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(65, 25)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel4.TabIndex = 42
        Me.UltraLabel4.Text = "Filter By"
        '
        'chkActivityPlan
        '
        Appearance533.TextHAlignAsString = "Right"
        Me.chkActivityPlan.Appearance = Appearance533
        Me.chkActivityPlan.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkActivityPlan.Location = New System.Drawing.Point(25, 269)
        Me.chkActivityPlan.Name = "chkActivityPlan"
        Me.chkActivityPlan.Size = New System.Drawing.Size(97, 20)
        Me.chkActivityPlan.TabIndex = 5
        Me.chkActivityPlan.Text = "Activity Plan:"
        UltraToolTipInfo59.ToolTipText = "Tick for a specific Activity Plan"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkActivityPlan, UltraToolTipInfo59)
        Me.chkActivityPlan.Visible = False
        '
        'chkModule
        '
        Appearance534.TextHAlignAsString = "Right"
        Me.chkModule.Appearance = Appearance534
        Me.chkModule.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkModule.Location = New System.Drawing.Point(25, 223)
        Me.chkModule.Name = "chkModule"
        Me.chkModule.Size = New System.Drawing.Size(97, 20)
        Me.chkModule.TabIndex = 4
        Me.chkModule.Text = "Module:"
        UltraToolTipInfo60.ToolTipText = "Tick for a specific Module"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkModule, UltraToolTipInfo60)
        Me.chkModule.Visible = False
        '
        'chkCourse
        '
        Appearance535.TextHAlignAsString = "Right"
        Me.chkCourse.Appearance = Appearance535
        Me.chkCourse.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCourse.Location = New System.Drawing.Point(25, 177)
        Me.chkCourse.Name = "chkCourse"
        Me.chkCourse.Size = New System.Drawing.Size(97, 20)
        Me.chkCourse.TabIndex = 3
        Me.chkCourse.Text = "Course:"
        UltraToolTipInfo61.ToolTipText = "Tick for a specific Course"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCourse, UltraToolTipInfo61)
        '
        'cbxActivityPlan
        '
        Appearance536.BackColor = System.Drawing.SystemColors.Window
        Appearance536.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxActivityPlan.DisplayLayout.Appearance = Appearance536
        Me.cbxActivityPlan.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxActivityPlan.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance537.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance537.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance537.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance537.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityPlan.DisplayLayout.GroupByBox.Appearance = Appearance537
        Appearance538.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityPlan.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance538
        Me.cbxActivityPlan.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance539.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance539.BackColor2 = System.Drawing.SystemColors.Control
        Appearance539.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance539.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityPlan.DisplayLayout.GroupByBox.PromptAppearance = Appearance539
        Me.cbxActivityPlan.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxActivityPlan.DisplayLayout.MaxRowScrollRegions = 1
        Appearance540.BackColor = System.Drawing.SystemColors.Window
        Appearance540.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxActivityPlan.DisplayLayout.Override.ActiveCellAppearance = Appearance540
        Appearance541.BackColor = System.Drawing.SystemColors.Highlight
        Appearance541.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxActivityPlan.DisplayLayout.Override.ActiveRowAppearance = Appearance541
        Me.cbxActivityPlan.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxActivityPlan.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance542.BackColor = System.Drawing.SystemColors.Window
        Me.cbxActivityPlan.DisplayLayout.Override.CardAreaAppearance = Appearance542
        Appearance543.BorderColor = System.Drawing.Color.Silver
        Appearance543.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxActivityPlan.DisplayLayout.Override.CellAppearance = Appearance543
        Me.cbxActivityPlan.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxActivityPlan.DisplayLayout.Override.CellPadding = 0
        Appearance544.BackColor = System.Drawing.SystemColors.Control
        Appearance544.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance544.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance544.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance544.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityPlan.DisplayLayout.Override.GroupByRowAppearance = Appearance544
        Appearance545.TextHAlignAsString = "Left"
        Me.cbxActivityPlan.DisplayLayout.Override.HeaderAppearance = Appearance545
        Me.cbxActivityPlan.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxActivityPlan.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance546.BackColor = System.Drawing.SystemColors.Window
        Appearance546.BorderColor = System.Drawing.Color.Silver
        Me.cbxActivityPlan.DisplayLayout.Override.RowAppearance = Appearance546
        Me.cbxActivityPlan.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance547.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxActivityPlan.DisplayLayout.Override.TemplateAddRowAppearance = Appearance547
        Me.cbxActivityPlan.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxActivityPlan.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxActivityPlan.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxActivityPlan.Location = New System.Drawing.Point(128, 268)
        Me.cbxActivityPlan.Name = "cbxActivityPlan"
        Me.cbxActivityPlan.Size = New System.Drawing.Size(153, 22)
        Me.cbxActivityPlan.TabIndex = 2
        UltraToolTipInfo62.ToolTipText = "Select the relevant Activity Plan from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityPlan, UltraToolTipInfo62)
        Me.cbxActivityPlan.Visible = False
        '
        'cbxModule
        '
        Appearance548.BackColor = System.Drawing.SystemColors.Window
        Appearance548.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxModule.DisplayLayout.Appearance = Appearance548
        Me.cbxModule.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxModule.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance549.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance549.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance549.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance549.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxModule.DisplayLayout.GroupByBox.Appearance = Appearance549
        Appearance550.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxModule.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance550
        Me.cbxModule.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance551.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance551.BackColor2 = System.Drawing.SystemColors.Control
        Appearance551.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance551.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxModule.DisplayLayout.GroupByBox.PromptAppearance = Appearance551
        Me.cbxModule.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxModule.DisplayLayout.MaxRowScrollRegions = 1
        Appearance552.BackColor = System.Drawing.SystemColors.Window
        Appearance552.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxModule.DisplayLayout.Override.ActiveCellAppearance = Appearance552
        Appearance553.BackColor = System.Drawing.SystemColors.Highlight
        Appearance553.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxModule.DisplayLayout.Override.ActiveRowAppearance = Appearance553
        Me.cbxModule.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxModule.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance554.BackColor = System.Drawing.SystemColors.Window
        Me.cbxModule.DisplayLayout.Override.CardAreaAppearance = Appearance554
        Appearance555.BorderColor = System.Drawing.Color.Silver
        Appearance555.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxModule.DisplayLayout.Override.CellAppearance = Appearance555
        Me.cbxModule.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxModule.DisplayLayout.Override.CellPadding = 0
        Appearance556.BackColor = System.Drawing.SystemColors.Control
        Appearance556.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance556.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance556.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance556.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxModule.DisplayLayout.Override.GroupByRowAppearance = Appearance556
        Appearance557.TextHAlignAsString = "Left"
        Me.cbxModule.DisplayLayout.Override.HeaderAppearance = Appearance557
        Me.cbxModule.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxModule.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance558.BackColor = System.Drawing.SystemColors.Window
        Appearance558.BorderColor = System.Drawing.Color.Silver
        Me.cbxModule.DisplayLayout.Override.RowAppearance = Appearance558
        Me.cbxModule.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance559.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxModule.DisplayLayout.Override.TemplateAddRowAppearance = Appearance559
        Me.cbxModule.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxModule.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxModule.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxModule.Location = New System.Drawing.Point(128, 222)
        Me.cbxModule.Name = "cbxModule"
        Me.cbxModule.Size = New System.Drawing.Size(153, 22)
        Me.cbxModule.TabIndex = 1
        UltraToolTipInfo63.ToolTipText = "Select the relevant Module from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxModule, UltraToolTipInfo63)
        Me.cbxModule.Visible = False
        '
        'cbxCourse
        '
        Appearance560.BackColor = System.Drawing.SystemColors.Window
        Appearance560.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxCourse.DisplayLayout.Appearance = Appearance560
        Me.cbxCourse.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxCourse.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance561.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance561.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance561.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance561.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCourse.DisplayLayout.GroupByBox.Appearance = Appearance561
        Appearance562.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCourse.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance562
        Me.cbxCourse.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance563.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance563.BackColor2 = System.Drawing.SystemColors.Control
        Appearance563.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance563.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCourse.DisplayLayout.GroupByBox.PromptAppearance = Appearance563
        Me.cbxCourse.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxCourse.DisplayLayout.MaxRowScrollRegions = 1
        Appearance564.BackColor = System.Drawing.SystemColors.Window
        Appearance564.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxCourse.DisplayLayout.Override.ActiveCellAppearance = Appearance564
        Appearance565.BackColor = System.Drawing.SystemColors.Highlight
        Appearance565.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxCourse.DisplayLayout.Override.ActiveRowAppearance = Appearance565
        Me.cbxCourse.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxCourse.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance566.BackColor = System.Drawing.SystemColors.Window
        Me.cbxCourse.DisplayLayout.Override.CardAreaAppearance = Appearance566
        Appearance567.BorderColor = System.Drawing.Color.Silver
        Appearance567.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxCourse.DisplayLayout.Override.CellAppearance = Appearance567
        Me.cbxCourse.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxCourse.DisplayLayout.Override.CellPadding = 0
        Appearance568.BackColor = System.Drawing.SystemColors.Control
        Appearance568.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance568.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance568.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance568.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCourse.DisplayLayout.Override.GroupByRowAppearance = Appearance568
        Appearance569.TextHAlignAsString = "Left"
        Me.cbxCourse.DisplayLayout.Override.HeaderAppearance = Appearance569
        Me.cbxCourse.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxCourse.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance570.BackColor = System.Drawing.SystemColors.Window
        Appearance570.BorderColor = System.Drawing.Color.Silver
        Me.cbxCourse.DisplayLayout.Override.RowAppearance = Appearance570
        Me.cbxCourse.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance571.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxCourse.DisplayLayout.Override.TemplateAddRowAppearance = Appearance571
        Me.cbxCourse.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxCourse.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxCourse.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxCourse.Location = New System.Drawing.Point(128, 176)
        Me.cbxCourse.Name = "cbxCourse"
        Me.cbxCourse.Size = New System.Drawing.Size(153, 22)
        Me.cbxCourse.TabIndex = 0
        UltraToolTipInfo64.ToolTipText = "Select the relevant Course from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCourse, UltraToolTipInfo64)
        Me.cbxCourse.Visible = False
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl4.Controls.Add(Me.PictureBox4)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(937, 459)
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel11.Location = New System.Drawing.Point(70, 69)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(375, 53)
        Me.UltraLabel11.TabIndex = 13
        Me.UltraLabel11.Text = "Click on the Extract Data button on the Tool Ribbon above to extract data."
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(394, 57)
        Me.UltraLabel5.TabIndex = 7
        Me.UltraLabel5.Text = "The Wizard now has all the information it requires"
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox4.TabIndex = 6
        Me.PictureBox4.TabStop = False
        '
        'rdoKSAny
        '
        Me.rdoKSAny.AutoSize = True
        Me.rdoKSAny.Checked = True
        Me.rdoKSAny.Location = New System.Drawing.Point(90, 100)
        Me.rdoKSAny.Name = "rdoKSAny"
        Me.rdoKSAny.Size = New System.Drawing.Size(95, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoKSAny, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoKSAny.TabIndex = 36
        Me.rdoKSAny.TabStop = True
        Me.rdoKSAny.Text = "Any Key Stage"
        Me.rdoKSAny.UseVisualStyleBackColor = True
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel10.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel10.TabIndex = 35
        Me.UltraLabel10.Text = "And their Key Stage is"
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(766, 396)
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(766, 396)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(766, 396)
        '
        'txtReportTitle
        '
        Me.txtReportTitle.Location = New System.Drawing.Point(248, 67)
        Me.txtReportTitle.Name = "txtReportTitle"
        Me.txtReportTitle.Size = New System.Drawing.Size(498, 21)
        Me.txtReportTitle.TabIndex = 7
        '
        'UltraLabel3
        '
        Appearance572.TextHAlignAsString = "Right"
        Appearance572.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance572
        Me.UltraLabel3.Location = New System.Drawing.Point(139, 67)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel3.TabIndex = 6
        Me.UltraLabel3.Text = "Report Title:"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(506, 38)
        Me.UltraLabel2.TabIndex = 12
        Me.UltraLabel2.Text = "Enter your report Title and Select the Report columns"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(64, 23)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel1.TabIndex = 7
        Me.UltraLabel1.Text = "Select the Group By columns"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.Location = New System.Drawing.Point(64, 27)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel6.TabIndex = 18
        Me.UltraLabel6.Text = "Enter the Letter Content"
        '
        'UltraLabel13
        '
        Me.UltraLabel13.Location = New System.Drawing.Point(24, 69)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(219, 45)
        Me.UltraLabel13.TabIndex = 7
        Me.UltraLabel13.Text = "Each Section of the Document will be published to the associated recipient.  Thes" &
            "e are:"
        '
        'UltraLabel12
        '
        Me.UltraLabel12.Location = New System.Drawing.Point(0, 0)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel12.TabIndex = 0
        '
        'frmReportWizard_Fill_Panel
        '
        Me.frmReportWizard_Fill_Panel.Controls.Add(Me.tcWizard)
        Me.frmReportWizard_Fill_Panel.Controls.Add(Me.StatusBar)
        Me.frmReportWizard_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmReportWizard_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmReportWizard_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.frmReportWizard_Fill_Panel.Name = "frmReportWizard_Fill_Panel"
        Me.frmReportWizard_Fill_Panel.Size = New System.Drawing.Size(939, 505)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmReportWizard_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmReportWizard_Fill_Panel.TabIndex = 0
        '
        'tcWizard
        '
        Me.tcWizard.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl4)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl2)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl6)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl9)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl10)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl11)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl12)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl13)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl8)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl14)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl15)
        Me.tcWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcWizard.Location = New System.Drawing.Point(0, 0)
        Me.tcWizard.Name = "tcWizard"
        Me.tcWizard.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcWizard.Size = New System.Drawing.Size(939, 482)
    End Sub

End Class
