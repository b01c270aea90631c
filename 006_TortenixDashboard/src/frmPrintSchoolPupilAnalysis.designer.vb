<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintSchoolPupilAnalysis
    Inherits Tortenix.Dashboard.frmPrintBase


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the Activity Type", Infragistics.Win.ToolTipImage.[Default], "Include Pupils?", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the report type", Infragistics.Win.ToolTipImage.[Default], "Include Pupils?", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter an As At Date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific school", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant school from menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.gbxActivityType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optActivityType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbxReportType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optReportType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblAsAt = New Infragistics.Win.Misc.UltraLabel()
        Me.dtAsAtDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkSchool = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxActivityType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxActivityType.SuspendLayout()
        CType(Me.optActivityType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxReportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxReportType.SuspendLayout()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtAsAtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtAsAtDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAsAt)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxReportType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxActivityType)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(589, 296)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'gbxActivityType
        '
        Me.gbxActivityType.Controls.Add(Me.optActivityType)
        Me.gbxActivityType.Location = New System.Drawing.Point(340, 25)
        Me.gbxActivityType.Name = "gbxActivityType"
        Me.gbxActivityType.Size = New System.Drawing.Size(174, 128)
        Me.gbxActivityType.TabIndex = 0
        Me.gbxActivityType.Text = "Activity Type"
        '
        'optActivityType
        '
        Me.optActivityType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optActivityType.CheckedIndex = 0
        ValueListItem1.DataValue = "T"
        ValueListItem1.DisplayText = "Tuition"
        ValueListItem2.DataValue = "C"
        ValueListItem2.DisplayText = "Courses"
        ValueListItem3.DataValue = "W"
        ValueListItem3.DisplayText = "First Access"
        ValueListItem4.DataValue = "A"
        ValueListItem4.DisplayText = "All"
        Me.optActivityType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.optActivityType.ItemSpacingVertical = 8
        Me.optActivityType.Location = New System.Drawing.Point(15, 23)
        Me.optActivityType.Name = "optActivityType"
        Me.optActivityType.Size = New System.Drawing.Size(95, 99)
        Me.optActivityType.TabIndex = 93
        Me.optActivityType.Text = "Tuition"
        UltraToolTipInfo1.ToolTipText = "Select the Activity Type"
        UltraToolTipInfo1.ToolTipTextFormatted = "Choose whether to have<br/>pupil names on registers,<br/>or for registers to be blank" & _
    ".<br/>"
        UltraToolTipInfo1.ToolTipTitle = "Include Pupils?"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optActivityType, UltraToolTipInfo1)
        '
        'gbxReportType
        '
        Me.gbxReportType.Controls.Add(Me.optReportType)
        Me.gbxReportType.Location = New System.Drawing.Point(37, 25)
        Me.gbxReportType.Name = "gbxReportType"
        Me.gbxReportType.Size = New System.Drawing.Size(266, 110)
        Me.gbxReportType.TabIndex = 1
        Me.gbxReportType.Text = "Report Type"
        '
        'optReportType
        '
        Me.optReportType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optReportType.CheckedIndex = 0
        ValueListItem5.DataValue = "R"
        ValueListItem5.DisplayText = "Pupil Lesson Ratios"
        ValueListItem6.DataValue = "C"
        ValueListItem6.DisplayText = "Pupil Lesson Count"
        ValueListItem7.DataValue = "T"
        ValueListItem7.DisplayText = "Pupil Lesson Count By Schools"
        Me.optReportType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6, ValueListItem7})
        Me.optReportType.ItemSpacingVertical = 8
        Me.optReportType.Location = New System.Drawing.Point(22, 23)
        Me.optReportType.Name = "optReportType"
        Me.optReportType.Size = New System.Drawing.Size(200, 81)
        Me.optReportType.TabIndex = 92
        Me.optReportType.Text = "Pupil Lesson Ratios"
        UltraToolTipInfo2.ToolTipText = "Select the report type"
        UltraToolTipInfo2.ToolTipTextFormatted = "Choose whether to have<br/>pupil names on registers,<br/>or for registers to be blank" & _
    ".<br/>"
        UltraToolTipInfo2.ToolTipTitle = "Include Pupils?"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optReportType, UltraToolTipInfo2)
        '
        'lblAsAt
        '
        Me.lblAsAt.Location = New System.Drawing.Point(76, 179)
        Me.lblAsAt.Name = "lblAsAt"
        Me.lblAsAt.Size = New System.Drawing.Size(51, 23)
        Me.lblAsAt.TabIndex = 2
        Me.lblAsAt.Text = "As at:"
        '
        'dtAsAtDate
        '
        Me.dtAsAtDate.Location = New System.Drawing.Point(120, 177)
        Me.dtAsAtDate.Name = "dtAsAtDate"
        Me.dtAsAtDate.Size = New System.Drawing.Size(143, 21)
        Me.dtAsAtDate.TabIndex = 3
        UltraToolTipInfo4.ToolTipText = "Enter an As At Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtAsAtDate, UltraToolTipInfo4)
        '
        'chkSchool
        '
        Me.chkSchool.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSchool.Location = New System.Drawing.Point(37, 220)
        Me.chkSchool.Name = "chkSchool"
        Me.chkSchool.Size = New System.Drawing.Size(66, 20)
        Me.chkSchool.TabIndex = 4
        Me.chkSchool.Text = "School"
        UltraToolTipInfo3.ToolTipText = "Tick for specific school"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchool, UltraToolTipInfo3)
        '
        'cbxSchool
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSchool.DisplayLayout.Appearance = Appearance1
        Me.cbxSchool.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSchool.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchool.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchool.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxSchool.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchool.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxSchool.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSchool.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSchool.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSchool.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxSchool.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSchool.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSchool.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSchool.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxSchool.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxSchool.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchool.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxSchool.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxSchool.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxSchool.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cbxSchool.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cbxSchool.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSchool.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cbxSchool.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSchool.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSchool.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSchool.Location = New System.Drawing.Point(120, 218)
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(143, 22)
        Me.cbxSchool.TabIndex = 5
        UltraToolTipInfo5.ToolTipText = "Select relevant school from menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchool, UltraToolTipInfo5)
        Me.cbxSchool.Visible = False
        '
        'frmPrintSchoolPupilAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(589, 485)
        Me.Name = "frmPrintSchoolPupilAnalysis"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "School Pupil Analysis"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxActivityType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxActivityType.ResumeLayout(False)
        CType(Me.optActivityType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxReportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxReportType.ResumeLayout(False)
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtAsAtDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxReportType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbxActivityType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optReportType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optActivityType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents chkSchool As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtAsAtDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblAsAt As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxSchool As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
