<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintTeacherPupilAnalysis
    Inherits frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Teacher", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Teacehr from menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Activity Type Information", Infragistics.Win.ToolTipImage.Default, "Include Pupils?", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter As At Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Information for Report Type", Infragistics.Win.ToolTipImage.Default, "Include Pupils?", Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.gbxActivityType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optActivityType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.dtAsAtDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlRatio = New System.Windows.Forms.Panel()
        Me.optReportType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxActivityType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxActivityType.SuspendLayout()
        CType(Me.optActivityType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtAsAtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRatio.SuspendLayout()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.GroupBox1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlRatio)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel2)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtAsAtDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxActivityType)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(666, 322)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkTeacher
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.chkTeacher.Appearance = Appearance1
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Location = New System.Drawing.Point(43, 2)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTeacher.Size = New System.Drawing.Size(96, 24)
        Me.chkTeacher.TabIndex = 62
        Me.chkTeacher.Text = "Teacher"
        UltraToolTipInfo1.ToolTipText = "Tick for specific Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo1)
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(145, 3)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(217, 22)
        Me.cbxTeacher.TabIndex = 70
        UltraToolTipInfo2.ToolTipText = "Select relevant Teacehr from menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo2)
        Me.cbxTeacher.Visible = False
        '
        'gbxActivityType
        '
        Me.gbxActivityType.Controls.Add(Me.optActivityType)
        Me.gbxActivityType.Location = New System.Drawing.Point(315, 18)
        Me.gbxActivityType.Name = "gbxActivityType"
        Me.gbxActivityType.Size = New System.Drawing.Size(200, 129)
        Me.gbxActivityType.TabIndex = 100
        Me.gbxActivityType.Text = "Activity Type"
        '
        'optActivityType
        '
        Me.optActivityType.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.optActivityType.CheckedIndex = 0
        ValueListItem4.DataValue = "T"c
        ValueListItem4.DisplayText = "Tuition"
        ValueListItem4.Tag = "rdoTuition"
        ValueListItem5.DataValue = "C"c
        ValueListItem5.DisplayText = "Courses"
        ValueListItem5.Tag = "rdoCourses"
        ValueListItem6.DataValue = "W"c
        ValueListItem6.DisplayText = "Wider Opps"
        ValueListItem6.Tag = "rdoWider"
        Me.optActivityType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5, ValueListItem6})
        Me.optActivityType.ItemSpacingVertical = 8
        Me.optActivityType.Location = New System.Drawing.Point(18, 19)
        Me.optActivityType.Name = "optActivityType"
        Me.optActivityType.Size = New System.Drawing.Size(140, 80)
        Me.optActivityType.TabIndex = 81
        Me.optActivityType.Text = "Tuition"
        UltraToolTipInfo3.ToolTipText = "Select Activity Type Information"
        UltraToolTipInfo3.ToolTipTextFormatted = "Choose whether to have<br/>pupil names on registers,<br/>or for registers to be bl" & _
    "ank.<br/>"
        UltraToolTipInfo3.ToolTipTitle = "Include Pupils?"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optActivityType, UltraToolTipInfo3)
        '
        'dtAsAtDate
        '
        Me.dtAsAtDate.Location = New System.Drawing.Point(156, 166)
        Me.dtAsAtDate.Name = "dtAsAtDate"
        Me.dtAsAtDate.Size = New System.Drawing.Size(101, 21)
        Me.dtAsAtDate.TabIndex = 103
        UltraToolTipInfo4.ToolTipText = "Enter As At Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtAsAtDate, UltraToolTipInfo4)
        '
        'UltraLabel2
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance2
        Me.UltraLabel2.Location = New System.Drawing.Point(108, 166)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(42, 23)
        Me.UltraLabel2.TabIndex = 104
        Me.UltraLabel2.Text = "As At"
        '
        'pnlRatio
        '
        Me.pnlRatio.Controls.Add(Me.cbxTeacher)
        Me.pnlRatio.Controls.Add(Me.chkTeacher)
        Me.pnlRatio.Location = New System.Drawing.Point(11, 197)
        Me.pnlRatio.Name = "pnlRatio"
        Me.pnlRatio.Size = New System.Drawing.Size(408, 70)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlRatio, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlRatio.TabIndex = 105
        '
        'optReportType
        '
        Me.optReportType.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        ValueListItem1.DataValue = "R"c
        ValueListItem1.DisplayText = "Pupil Lesson Ratios"
        ValueListItem2.DataValue = "C"c
        ValueListItem2.DisplayText = "Pupil Lesson Count"
        ValueListItem3.DataValue = "T"c
        ValueListItem3.DisplayText = "Pupil Lesson Count By Teachers"
        ValueListItem7.DataValue = "A"
        ValueListItem7.DisplayText = "Teacher Activities and Pupil Count"
        Me.optReportType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem7})
        Me.optReportType.ItemSpacingVertical = 8
        Me.optReportType.Location = New System.Drawing.Point(21, 19)
        Me.optReportType.Name = "optReportType"
        Me.optReportType.Size = New System.Drawing.Size(234, 104)
        Me.optReportType.TabIndex = 106
        UltraToolTipInfo5.ToolTipText = "Select Information for Report Type"
        UltraToolTipInfo5.ToolTipTextFormatted = "Choose whether to have<br/>pupil names on registers,<br/>or for registers to be bl" & _
    "ank.<br/>"
        UltraToolTipInfo5.ToolTipTitle = "Include Pupils?"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optReportType, UltraToolTipInfo5)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optReportType)
        Me.GroupBox1.Location = New System.Drawing.Point(48, 18)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(261, 129)
        Me.InboxControlStyler1.SetStyleSettings(Me.GroupBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.GroupBox1.TabIndex = 107
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Report Type"
        '
        'frmPrintTeacherPupilAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(666, 511)
        Me.Name = "frmPrintTeacherPupilAnalysis"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Teacher Pupil Analysis"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxActivityType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxActivityType.ResumeLayout(False)
        CType(Me.optActivityType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtAsAtDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRatio.ResumeLayout(False)
        Me.pnlRatio.PerformLayout()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxActivityType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optActivityType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtAsAtDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optReportType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents pnlRatio As System.Windows.Forms.Panel
End Class
