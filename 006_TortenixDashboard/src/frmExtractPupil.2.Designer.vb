Partial Class frmExtractPupil
    Inherits Tortenix.CoreV4.frmBase

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractPupil))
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a pupil list by type of school", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific pupil list by school", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include all pupil information that is in the database", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for one line on the report for pupil activities", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce one line on the report per pupil", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for Key Stage 5 Pupils", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the As At Academic Year", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for Key Stage 1 Pupils", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for Key Stage 2 Pupils", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for Key Stage 3 Pupils", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for Key Stage 4 Pupils", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter actual school year", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific school year", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for younger than a school year data", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for Older than school year data", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if the pupils are Adults", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include Any School Year", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant school from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific School", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant date range for the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Activity Type from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if pupils attend a specific Activity type", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSchoolType.DisplayLayout.Override.ActiveCellAppearance = Appearance1
        Appearance2.BackColor = System.Drawing.SystemColors.Highlight
        Appearance2.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSchoolType.DisplayLayout.Override.ActiveRowAppearance = Appearance2
        Me.cbxSchoolType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSchoolType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolType.DisplayLayout.Override.CardAreaAppearance = Appearance3
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Appearance4.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSchoolType.DisplayLayout.Override.CellAppearance = Appearance4
        Me.cbxSchoolType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxSchoolType.DisplayLayout.Override.CellPadding = 0
        Appearance5.BackColor = System.Drawing.SystemColors.Control
        Appearance5.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance5.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolType.DisplayLayout.Override.GroupByRowAppearance = Appearance5
        Appearance6.TextHAlignAsString = "Left"
        Me.cbxSchoolType.DisplayLayout.Override.HeaderAppearance = Appearance6
        Me.cbxSchoolType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxSchoolType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Me.cbxSchoolType.DisplayLayout.Override.RowAppearance = Appearance7
        Me.cbxSchoolType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance8.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSchoolType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance8
        Me.cbxSchoolType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSchoolType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSchoolType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSchoolType.Location = New System.Drawing.Point(173, 49)
        Me.cbxSchoolType.Name = "cbxSchoolType"
        Me.cbxSchoolType.Size = New System.Drawing.Size(228, 22)
        Me.cbxSchoolType.TabIndex = 55
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSchool.DisplayLayout.Appearance = Appearance9
        Me.cbxSchool.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSchool.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchool.DisplayLayout.GroupByBox.Appearance = Appearance10
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchool.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance11
        Me.cbxSchool.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance12.BackColor2 = System.Drawing.SystemColors.Control
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance12.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchool.DisplayLayout.GroupByBox.PromptAppearance = Appearance12
        Me.cbxSchool.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSchool.DisplayLayout.MaxRowScrollRegions = 1
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSchool.DisplayLayout.Override.ActiveCellAppearance = Appearance13
        Appearance14.BackColor = System.Drawing.SystemColors.Highlight
        Appearance14.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSchool.DisplayLayout.Override.ActiveRowAppearance = Appearance14
        Me.cbxSchool.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSchool.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSchool.DisplayLayout.Override.CardAreaAppearance = Appearance15
        Appearance16.BorderColor = System.Drawing.Color.Silver
        Appearance16.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSchool.DisplayLayout.Override.CellAppearance = Appearance16
        Me.cbxSchool.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxSchool.DisplayLayout.Override.CellPadding = 0
        Appearance17.BackColor = System.Drawing.SystemColors.Control
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchool.DisplayLayout.Override.GroupByRowAppearance = Appearance17
        Appearance18.TextHAlignAsString = "Left"
        Me.cbxSchool.DisplayLayout.Override.HeaderAppearance = Appearance18
        Me.cbxSchool.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxSchool.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.Color.Silver
        Me.cbxSchool.DisplayLayout.Override.RowAppearance = Appearance19
        Me.cbxSchool.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance20.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSchool.DisplayLayout.Override.TemplateAddRowAppearance = Appearance20
        Me.cbxSchool.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSchool.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSchool.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSchool.Location = New System.Drawing.Point(173, 26)
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(228, 22)
        Me.cbxSchool.TabIndex = 54
        Me.rdoPupilAttendSchoolType.AutoSize = True
        Me.rdoPupilAttendSchoolType.BackColor = System.Drawing.Color.Transparent
        Me.rdoPupilAttendSchoolType.Location = New System.Drawing.Point(6, 51)
        Me.rdoPupilAttendSchoolType.Name = "rdoPupilAttendSchoolType"
        Me.rdoPupilAttendSchoolType.Size = New System.Drawing.Size(149, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoPupilAttendSchoolType, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoPupilAttendSchoolType.TabIndex = 53
        Me.rdoPupilAttendSchoolType.Text = "Attend the Type of School"
        UltraToolTipInfo1.ToolTipText = "Tick for a pupil list by type of school"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoPupilAttendSchoolType, UltraToolTipInfo1)
        Me.rdoPupilAttendSchoolType.UseVisualStyleBackColor = False
        Me.rdoPupilAttendSchool.AutoSize = True
        Me.rdoPupilAttendSchool.BackColor = System.Drawing.Color.Transparent
        Me.rdoPupilAttendSchool.Location = New System.Drawing.Point(6, 28)
        Me.rdoPupilAttendSchool.Name = "rdoPupilAttendSchool"
        Me.rdoPupilAttendSchool.Size = New System.Drawing.Size(110, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoPupilAttendSchool, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoPupilAttendSchool.TabIndex = 52
        Me.rdoPupilAttendSchool.Text = "Attend the School"
        UltraToolTipInfo2.ToolTipText = "Tick for a specific pupil list by school"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoPupilAttendSchool, UltraToolTipInfo2)
        Me.rdoPupilAttendSchool.UseVisualStyleBackColor = False
        Me.rdoPupilAll.AutoSize = True
        Me.rdoPupilAll.BackColor = System.Drawing.Color.Transparent
        Me.rdoPupilAll.Checked = True
        Me.rdoPupilAll.Location = New System.Drawing.Point(6, 5)
        Me.rdoPupilAll.Name = "rdoPupilAll"
        Me.rdoPupilAll.Size = New System.Drawing.Size(119, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoPupilAll, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoPupilAll.TabIndex = 51
        Me.rdoPupilAll.TabStop = True
        Me.rdoPupilAll.Text = "Are in the Database"
        UltraToolTipInfo3.ToolTipText = "Tick to include all pupil information that is in the database"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoPupilAll, UltraToolTipInfo3)
        Me.rdoPupilAll.UseVisualStyleBackColor = False
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 38)
        InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 53
        Me.PictureBox1.TabStop = False
        Me.rdoRecordperActivity.AutoSize = True
        Me.rdoRecordperActivity.BackColor = System.Drawing.Color.Transparent
        Me.rdoRecordperActivity.Location = New System.Drawing.Point(66, 92)
        Me.rdoRecordperActivity.Name = "rdoRecordperActivity"
        Me.rdoRecordperActivity.Size = New System.Drawing.Size(164, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoRecordperActivity, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoRecordperActivity.TabIndex = 40
        Me.rdoRecordperActivity.Text = "One Record per Pupil Activity"
        UltraToolTipInfo4.ToolTipText = "Tick for one line on the report for pupil activities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoRecordperActivity, UltraToolTipInfo4)
        Me.rdoRecordperActivity.UseVisualStyleBackColor = False
        Me.rdoRecordperPupil.AutoSize = True
        Me.rdoRecordperPupil.BackColor = System.Drawing.Color.Transparent
        Me.rdoRecordperPupil.Checked = True
        Me.rdoRecordperPupil.Location = New System.Drawing.Point(66, 69)
        Me.rdoRecordperPupil.Name = "rdoRecordperPupil"
        Me.rdoRecordperPupil.Size = New System.Drawing.Size(127, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoRecordperPupil, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoRecordperPupil.TabIndex = 39
        Me.rdoRecordperPupil.TabStop = True
        Me.rdoRecordperPupil.Text = "One Record per Pupil"
        UltraToolTipInfo5.ToolTipText = "Tick to produce one line on the report per pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoRecordperPupil, UltraToolTipInfo5)
        Me.rdoRecordperPupil.UseVisualStyleBackColor = False
        Me.UltraLabel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel22.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel22.Name = "UltraLabel22"
        Me.UltraLabel22.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel22.TabIndex = 18
        Me.UltraLabel22.Text = "Select"
        Me.UltraTabPageControl6.Controls.Add(Me.rdoKS5)
        Me.UltraTabPageControl6.Controls.Add(Me.gbxYear)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoKS1)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoKS2)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoKS3)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoKS4)
        Me.UltraTabPageControl6.Controls.Add(Me.PictureBox2)
        Me.UltraTabPageControl6.Controls.Add(Me.txtSchoolYear)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoSchoolYearEqual)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoSchoolYearYounger)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoSchoolYearOlder)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoSchoolYearAdults)
        Me.UltraTabPageControl6.Controls.Add(Me.rdoSchoolYearAny)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel9)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(937, 459)
        Me.rdoKS5.AutoSize = True
        Me.rdoKS5.BackColor = System.Drawing.Color.Transparent
        Me.rdoKS5.Location = New System.Drawing.Point(395, 320)
        Me.rdoKS5.Name = "rdoKS5"
        Me.rdoKS5.Size = New System.Drawing.Size(149, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoKS5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoKS5.TabIndex = 46
        Me.rdoKS5.Text = "Key Stage 5 (Years 12-13)"
        UltraToolTipInfo6.ToolTipText = "Tick for Key Stage 5 Pupils"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoKS5, UltraToolTipInfo6)
        Me.rdoKS5.UseVisualStyleBackColor = False
        Me.gbxYear.Controls.Add(Me.cbxAcademicYears)
        Me.gbxYear.Controls.Add(Me.UltraLabel19)
        Me.gbxYear.Location = New System.Drawing.Point(508, 29)
        Me.gbxYear.Name = "gbxYear"
        Me.gbxYear.Size = New System.Drawing.Size(248, 70)
        Me.gbxYear.TabIndex = 45
        Me.gbxYear.Text = "As At:"
        Me.cbxAcademicYears.LimitToList = True
        Me.cbxAcademicYears.Location = New System.Drawing.Point(120, 29)
        Me.cbxAcademicYears.Name = "cbxAcademicYears"
        Me.cbxAcademicYears.Size = New System.Drawing.Size(100, 22)
        Me.cbxAcademicYears.TabIndex = 21
        UltraToolTipInfo7.ToolTipText = "Select the As At Academic Year"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxAcademicYears, UltraToolTipInfo7)
        Me.UltraLabel19.Location = New System.Drawing.Point(29, 32)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(85, 19)
        Me.UltraLabel19.TabIndex = 20
        Me.UltraLabel19.Text = "Academic Year"
        Me.rdoKS1.AutoSize = True
        Me.rdoKS1.BackColor = System.Drawing.Color.Transparent
        Me.rdoKS1.Location = New System.Drawing.Point(395, 143)
        Me.rdoKS1.Name = "rdoKS1"
        Me.rdoKS1.Size = New System.Drawing.Size(137, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoKS1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoKS1.TabIndex = 40
        Me.rdoKS1.Text = "Key Stage 1 (Years 1-2)"
        UltraToolTipInfo8.ToolTipText = "Tick for Key Stage 1 Pupils"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoKS1, UltraToolTipInfo8)
        Me.rdoKS1.UseVisualStyleBackColor = False
        Me.rdoKS2.AutoSize = True
        Me.rdoKS2.BackColor = System.Drawing.Color.Transparent
        Me.rdoKS2.Location = New System.Drawing.Point(395, 189)
        Me.rdoKS2.Name = "rdoKS2"
        Me.rdoKS2.Size = New System.Drawing.Size(137, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoKS2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoKS2.TabIndex = 39
        Me.rdoKS2.Text = "Key Stage 2 (Years 3-6)"
        UltraToolTipInfo9.ToolTipText = "Tick for Key Stage 2 Pupils"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoKS2, UltraToolTipInfo9)
        Me.rdoKS2.UseVisualStyleBackColor = False
        Me.rdoKS3.AutoSize = True
        Me.rdoKS3.BackColor = System.Drawing.Color.Transparent
        Me.rdoKS3.Location = New System.Drawing.Point(395, 234)
        Me.rdoKS3.Name = "rdoKS3"
        Me.rdoKS3.Size = New System.Drawing.Size(137, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoKS3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoKS3.TabIndex = 38
        Me.rdoKS3.Text = "Key Stage 3 (Years 7-9)"
        UltraToolTipInfo10.ToolTipText = "Tick for Key Stage 3 Pupils"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoKS3, UltraToolTipInfo10)
        Me.rdoKS3.UseVisualStyleBackColor = False
        Me.rdoKS4.AutoSize = True
        Me.rdoKS4.BackColor = System.Drawing.Color.Transparent
        Me.rdoKS4.Location = New System.Drawing.Point(395, 280)
        Me.rdoKS4.Name = "rdoKS4"
        Me.rdoKS4.Size = New System.Drawing.Size(149, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoKS4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoKS4.TabIndex = 37
        Me.rdoKS4.Text = "Key Stage 4 (Years 10-11)"
        UltraToolTipInfo11.ToolTipText = "Tick for Key Stage 4 Pupils"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoKS4, UltraToolTipInfo11)
        Me.rdoKS4.UseVisualStyleBackColor = False
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(34, 38)
        InboxControlStyler1.SetStyleSettings(Me.PictureBox2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox2.TabIndex = 34
        Me.PictureBox2.TabStop = False
        Me.txtSchoolYear.Location = New System.Drawing.Point(212, 143)
        Me.txtSchoolYear.Maximum = New Decimal(New Integer() {13, 0, 0, 0})
        Me.txtSchoolYear.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtSchoolYear.Name = "txtSchoolYear"
        Me.txtSchoolYear.Size = New System.Drawing.Size(42, 20)
        InboxControlStyler1.SetStyleSettings(Me.txtSchoolYear, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.txtSchoolYear.TabIndex = 33
        UltraToolTipInfo12.ToolTipText = "Enter actual school year"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSchoolYear, UltraToolTipInfo12)
        Me.txtSchoolYear.Value = New Decimal(New Integer() {6, 0, 0, 0})
        Me.rdoSchoolYearEqual.AutoSize = True
        Me.rdoSchoolYearEqual.BackColor = System.Drawing.Color.Transparent
        Me.rdoSchoolYearEqual.Location = New System.Drawing.Point(25, 143)
        Me.rdoSchoolYearEqual.Name = "rdoSchoolYearEqual"
        Me.rdoSchoolYearEqual.Size = New System.Drawing.Size(125, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoSchoolYearEqual, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSchoolYearEqual.TabIndex = 32
        Me.rdoSchoolYearEqual.Text = "Equal to School Year"
        UltraToolTipInfo13.ToolTipText = "Tick for a specific school year"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSchoolYearEqual, UltraToolTipInfo13)
        Me.rdoSchoolYearEqual.UseVisualStyleBackColor = False
        Me.rdoSchoolYearYounger.AutoSize = True
        Me.rdoSchoolYearYounger.BackColor = System.Drawing.Color.Transparent
        Me.rdoSchoolYearYounger.Location = New System.Drawing.Point(25, 189)
        Me.rdoSchoolYearYounger.Name = "rdoSchoolYearYounger"
        Me.rdoSchoolYearYounger.Size = New System.Drawing.Size(150, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoSchoolYearYounger, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSchoolYearYounger.TabIndex = 31
        Me.rdoSchoolYearYounger.Text = "Younger than School Year"
        UltraToolTipInfo14.ToolTipText = "Tick for younger than a school year data"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSchoolYearYounger, UltraToolTipInfo14)
        Me.rdoSchoolYearYounger.UseVisualStyleBackColor = False
        Me.rdoSchoolYearOlder.AutoSize = True
        Me.rdoSchoolYearOlder.BackColor = System.Drawing.Color.Transparent
        Me.rdoSchoolYearOlder.Location = New System.Drawing.Point(25, 235)
        Me.rdoSchoolYearOlder.Name = "rdoSchoolYearOlder"
        Me.rdoSchoolYearOlder.Size = New System.Drawing.Size(135, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoSchoolYearOlder, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSchoolYearOlder.TabIndex = 30
        Me.rdoSchoolYearOlder.Text = "Older than School Year"
        UltraToolTipInfo15.ToolTipText = "Tick for Older than school year data"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSchoolYearOlder, UltraToolTipInfo15)
        Me.rdoSchoolYearOlder.UseVisualStyleBackColor = False
        Me.rdoSchoolYearAdults.AutoSize = True
        Me.rdoSchoolYearAdults.BackColor = System.Drawing.Color.Transparent
        Me.rdoSchoolYearAdults.Location = New System.Drawing.Point(25, 281)
        Me.rdoSchoolYearAdults.Name = "rdoSchoolYearAdults"
        Me.rdoSchoolYearAdults.Size = New System.Drawing.Size(72, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoSchoolYearAdults, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSchoolYearAdults.TabIndex = 29
        Me.rdoSchoolYearAdults.Text = "Are adults"
        UltraToolTipInfo16.ToolTipText = "Tick if the pupils are Adults"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSchoolYearAdults, UltraToolTipInfo16)
        Me.rdoSchoolYearAdults.UseVisualStyleBackColor = False
        Me.rdoSchoolYearAny.AutoSize = True
        Me.rdoSchoolYearAny.BackColor = System.Drawing.Color.Transparent
        Me.rdoSchoolYearAny.Checked = True
        Me.rdoSchoolYearAny.Location = New System.Drawing.Point(25, 97)
        Me.rdoSchoolYearAny.Name = "rdoSchoolYearAny"
        Me.rdoSchoolYearAny.Size = New System.Drawing.Size(104, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoSchoolYearAny, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSchoolYearAny.TabIndex = 28
        Me.rdoSchoolYearAny.TabStop = True
        Me.rdoSchoolYearAny.Text = "Any School Year"
        UltraToolTipInfo17.ToolTipText = "Tick to include Any School Year"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSchoolYearAny, UltraToolTipInfo17)
        Me.rdoSchoolYearAny.UseVisualStyleBackColor = False
        Me.UltraLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel9.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel9.TabIndex = 27
        Me.UltraLabel9.Text = "And their School Year is"
        Me.UltraTabPageControl9.Controls.Add(Me.cbxReceivesTuitionAtSchool)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoReceivesTuitionAtSchool)
        Me.UltraTabPageControl9.Controls.Add(Me.PDRSchoolLesson)
        Me.UltraTabPageControl9.Controls.Add(Me.cbxSchoolActivityType)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoSchoolActivityType)
        Me.UltraTabPageControl9.Controls.Add(Me.PictureBox5)
        Me.UltraTabPageControl9.Controls.Add(Me.cbxLessonSubject)
        Me.UltraTabPageControl9.Controls.Add(Me.cbxLessonActivity)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoLessonSubject)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoLessonNotAttend)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoLessonAny)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoLessonActivity)
        Me.UltraTabPageControl9.Controls.Add(Me.rdoLessonNotRelevant)
        Me.UltraTabPageControl9.Controls.Add(Me.UltraLabel14)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(937, 459)
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.Appearance = Appearance21
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance22.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.GroupByBox.Appearance = Appearance22
        Appearance23.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance23
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance24.BackColor2 = System.Drawing.SystemColors.Control
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance24.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.GroupByBox.PromptAppearance = Appearance24
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.MaxRowScrollRegions = 1
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.Override.ActiveCellAppearance = Appearance25
        Appearance26.BackColor = System.Drawing.SystemColors.Highlight
        Appearance26.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.Override.ActiveRowAppearance = Appearance26
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.Override.CardAreaAppearance = Appearance27
        Appearance28.BorderColor = System.Drawing.Color.Silver
        Appearance28.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.Override.CellAppearance = Appearance28
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.Override.CellPadding = 0
        Appearance29.BackColor = System.Drawing.SystemColors.Control
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.Override.GroupByRowAppearance = Appearance29
        Appearance30.TextHAlignAsString = "Left"
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.Override.HeaderAppearance = Appearance30
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.BorderColor = System.Drawing.Color.Silver
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.Override.RowAppearance = Appearance31
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance32.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.Override.TemplateAddRowAppearance = Appearance32
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxReceivesTuitionAtSchool.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxReceivesTuitionAtSchool.Location = New System.Drawing.Point(276, 233)
        Me.cbxReceivesTuitionAtSchool.Name = "cbxReceivesTuitionAtSchool"
        Me.cbxReceivesTuitionAtSchool.Size = New System.Drawing.Size(187, 22)
        Me.cbxReceivesTuitionAtSchool.TabIndex = 49
        UltraToolTipInfo18.ToolTipText = "Select relevant school from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxReceivesTuitionAtSchool, UltraToolTipInfo18)
        Me.rdoReceivesTuitionAtSchool.AutoSize = True
        Me.rdoReceivesTuitionAtSchool.BackColor = System.Drawing.Color.Transparent
        Me.rdoReceivesTuitionAtSchool.Location = New System.Drawing.Point(25, 230)
        Me.rdoReceivesTuitionAtSchool.Name = "rdoReceivesTuitionAtSchool"
        Me.rdoReceivesTuitionAtSchool.Size = New System.Drawing.Size(140, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoReceivesTuitionAtSchool, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoReceivesTuitionAtSchool.TabIndex = 48
        Me.rdoReceivesTuitionAtSchool.Text = "And Receives Tuition At"
        UltraToolTipInfo19.ToolTipText = "Tick for a specific School"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoReceivesTuitionAtSchool, UltraToolTipInfo19)
        Me.rdoReceivesTuitionAtSchool.UseVisualStyleBackColor = False
        Me.PDRSchoolLesson.BackColor = System.Drawing.Color.Transparent
        Me.PDRSchoolLesson.CalendarDateRangeDescription = "Select pupils in lessons during a specified Period"
        Me.PDRSchoolLesson.DateRangeDescription = "Select pupils in lessons during a specified Date Range"
        Me.PDRSchoolLesson.Location = New System.Drawing.Point(306, 24)
        Me.PDRSchoolLesson.Name = "PDRSchoolLesson"
        Me.PDRSchoolLesson.ProvisionPeriodType = "T"
        Me.PDRSchoolLesson.Size = New System.Drawing.Size(397, 175)
        Me.PDRSchoolLesson.SpecificDateDescription = "Select pupils in lessons on a Specific Date"
        Me.PDRSchoolLesson.TabIndex = 47
        Me.PDRSchoolLesson.Title = "School Lesson Date Range"
        UltraToolTipInfo20.ToolTipText = "Select the relevant date range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.PDRSchoolLesson, UltraToolTipInfo20)
        Me.PDRSchoolLesson.Visible = False
        Me.PDRSchoolLesson.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.PDRSchoolLesson.WeekStartVisible = False
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSchoolActivityType.DisplayLayout.Appearance = Appearance33
        Me.cbxSchoolActivityType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSchoolActivityType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance34.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolActivityType.DisplayLayout.GroupByBox.Appearance = Appearance34
        Appearance35.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolActivityType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance35
        Me.cbxSchoolActivityType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance36.BackColor2 = System.Drawing.SystemColors.Control
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance36.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolActivityType.DisplayLayout.GroupByBox.PromptAppearance = Appearance36
        Me.cbxSchoolActivityType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSchoolActivityType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSchoolActivityType.DisplayLayout.Override.ActiveCellAppearance = Appearance37
        Appearance38.BackColor = System.Drawing.SystemColors.Highlight
        Appearance38.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSchoolActivityType.DisplayLayout.Override.ActiveRowAppearance = Appearance38
        Me.cbxSchoolActivityType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSchoolActivityType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolActivityType.DisplayLayout.Override.CardAreaAppearance = Appearance39
        Appearance40.BorderColor = System.Drawing.Color.Silver
        Appearance40.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSchoolActivityType.DisplayLayout.Override.CellAppearance = Appearance40
        Me.cbxSchoolActivityType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxSchoolActivityType.DisplayLayout.Override.CellPadding = 0
        Appearance41.BackColor = System.Drawing.SystemColors.Control
        Appearance41.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance41.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance41.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolActivityType.DisplayLayout.Override.GroupByRowAppearance = Appearance41
        Appearance42.TextHAlignAsString = "Left"
        Me.cbxSchoolActivityType.DisplayLayout.Override.HeaderAppearance = Appearance42
        Me.cbxSchoolActivityType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxSchoolActivityType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.BorderColor = System.Drawing.Color.Silver
        Me.cbxSchoolActivityType.DisplayLayout.Override.RowAppearance = Appearance43
        Me.cbxSchoolActivityType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance44.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSchoolActivityType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance44
        Me.cbxSchoolActivityType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSchoolActivityType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSchoolActivityType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSchoolActivityType.Location = New System.Drawing.Point(276, 315)
        Me.cbxSchoolActivityType.Name = "cbxSchoolActivityType"
        Me.cbxSchoolActivityType.Size = New System.Drawing.Size(187, 22)
        Me.cbxSchoolActivityType.TabIndex = 46
        UltraToolTipInfo21.ToolTipText = "Select the relevant Activity Type from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchoolActivityType, UltraToolTipInfo21)
        Me.cbxSchoolActivityType.Visible = False
        Me.rdoSchoolActivityType.AutoSize = True
        Me.rdoSchoolActivityType.BackColor = System.Drawing.Color.Transparent
        Me.rdoSchoolActivityType.Location = New System.Drawing.Point(25, 314)
        Me.rdoSchoolActivityType.Name = "rdoSchoolActivityType"
        Me.rdoSchoolActivityType.Size = New System.Drawing.Size(241, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoSchoolActivityType, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSchoolActivityType.TabIndex = 45
        Me.rdoSchoolActivityType.Text = "And Attends a School Lesson of Activity Type"
        UltraToolTipInfo22.ToolTipText = "Tick if pupils attend a specific Activity type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSchoolActivityType, UltraToolTipInfo22)
        Me.rdoSchoolActivityType.UseVisualStyleBackColor = False
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(34, 38)
        InboxControlStyler1.SetStyleSettings(Me.PictureBox5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox5.TabIndex = 44
        Me.PictureBox5.TabStop = False
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Appearance45.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxLessonSubject.DisplayLayout.Appearance = Appearance45
        Me.cbxLessonSubject.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    End Sub

End Class
