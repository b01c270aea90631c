<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintTeacherSchedules
    Inherits frmPrintBase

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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Faculty", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Faculty from drop down menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Department", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Teacher from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Department from drop down menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Relevant Area from drop down menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Area", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific teacher", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant date period for the report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select whether the report is a summary or a detailed version", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkFaculty = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxFaculty = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkDepartment = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxArea = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkArea = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.pnlTeacherOptions = New System.Windows.Forms.Panel()
        Me.TortenixDateRange1 = New Tortenix.Dashboard.TortenixDateRange()
        Me.gbxReportType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optReportType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFaculty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFaculty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTeacherOptions.SuspendLayout()
        CType(Me.gbxReportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxReportType.SuspendLayout()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxReportType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlTeacherOptions)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixDateRange1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(666, 350)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkFaculty
        '
        Me.chkFaculty.BackColor = System.Drawing.Color.Transparent
        Me.chkFaculty.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkFaculty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFaculty.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkFaculty.Location = New System.Drawing.Point(49, 59)
        Me.chkFaculty.Name = "chkFaculty"
        Me.chkFaculty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFaculty.Size = New System.Drawing.Size(60, 25)
        Me.chkFaculty.TabIndex = 20
        Me.chkFaculty.Text = "Faculty"
        UltraToolTipInfo1.ToolTipText = "Tick for specific Faculty"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkFaculty, UltraToolTipInfo1)
        '
        'cbxFaculty
        '
        Me.cbxFaculty.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxFaculty.LimitToList = True
        Me.cbxFaculty.Location = New System.Drawing.Point(115, 59)
        Me.cbxFaculty.MaxDropDownItems = 10
        Me.cbxFaculty.Name = "cbxFaculty"
        Me.cbxFaculty.Size = New System.Drawing.Size(217, 22)
        Me.cbxFaculty.TabIndex = 0
        Me.cbxFaculty.TabStop = False
        UltraToolTipInfo2.ToolTipText = "Select relevant Faculty from drop down menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxFaculty, UltraToolTipInfo2)
        Me.cbxFaculty.Visible = False
        '
        'chkDepartment
        '
        Me.chkDepartment.BackColor = System.Drawing.Color.Transparent
        Me.chkDepartment.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkDepartment.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDepartment.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkDepartment.Location = New System.Drawing.Point(25, 3)
        Me.chkDepartment.Name = "chkDepartment"
        Me.chkDepartment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDepartment.Size = New System.Drawing.Size(84, 24)
        Me.chkDepartment.TabIndex = 10
        Me.chkDepartment.Text = "Department"
        UltraToolTipInfo3.ToolTipText = "Tick for specific Department"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDepartment, UltraToolTipInfo3)
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(168, 213)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(217, 22)
        Me.cbxTeacher.TabIndex = 0
        Me.cbxTeacher.TabStop = False
        UltraToolTipInfo4.ToolTipText = "Select the relevant Teacher from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo4)
        Me.cbxTeacher.Visible = False
        '
        'cbxDepartment
        '
        Me.cbxDepartment.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cbxDepartment.LimitToList = True
        Me.cbxDepartment.Location = New System.Drawing.Point(115, 3)
        Me.cbxDepartment.MaxDropDownItems = 10
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(217, 22)
        Me.cbxDepartment.TabIndex = 0
        Me.cbxDepartment.TabStop = False
        UltraToolTipInfo5.ToolTipText = "Select relevant Department from drop down menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDepartment, UltraToolTipInfo5)
        Me.cbxDepartment.Visible = False
        '
        'cbxArea
        '
        Me.cbxArea.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxArea.LimitToList = True
        Me.cbxArea.Location = New System.Drawing.Point(115, 31)
        Me.cbxArea.MaxDropDownItems = 10
        Me.cbxArea.Name = "cbxArea"
        Me.cbxArea.Size = New System.Drawing.Size(217, 22)
        Me.cbxArea.TabIndex = 0
        Me.cbxArea.TabStop = False
        UltraToolTipInfo6.ToolTipText = "Select Relevant Area from drop down menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxArea, UltraToolTipInfo6)
        Me.cbxArea.Visible = False
        '
        'chkArea
        '
        Me.chkArea.BackColor = System.Drawing.Color.Transparent
        Me.chkArea.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkArea.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkArea.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkArea.Location = New System.Drawing.Point(61, 31)
        Me.chkArea.Name = "chkArea"
        Me.chkArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkArea.Size = New System.Drawing.Size(48, 24)
        Me.chkArea.TabIndex = 15
        Me.chkArea.Text = "Area"
        UltraToolTipInfo7.ToolTipText = "Tick for specific Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkArea, UltraToolTipInfo7)
        '
        'chkTeacher
        '
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkTeacher.Location = New System.Drawing.Point(98, 213)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTeacher.Size = New System.Drawing.Size(64, 24)
        Me.chkTeacher.TabIndex = 5
        Me.chkTeacher.Text = "Teacher"
        UltraToolTipInfo8.ToolTipText = "Tick for specific teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo8)
        '
        'pnlTeacherOptions
        '
        Me.pnlTeacherOptions.Controls.Add(Me.cbxArea)
        Me.pnlTeacherOptions.Controls.Add(Me.chkFaculty)
        Me.pnlTeacherOptions.Controls.Add(Me.chkArea)
        Me.pnlTeacherOptions.Controls.Add(Me.cbxFaculty)
        Me.pnlTeacherOptions.Controls.Add(Me.chkDepartment)
        Me.pnlTeacherOptions.Controls.Add(Me.cbxDepartment)
        Me.pnlTeacherOptions.Location = New System.Drawing.Point(53, 241)
        Me.pnlTeacherOptions.Name = "pnlTeacherOptions"
        Me.pnlTeacherOptions.Size = New System.Drawing.Size(373, 98)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlTeacherOptions, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlTeacherOptions.TabIndex = 0
        '
        'TortenixDateRange1
        '
        Me.TortenixDateRange1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixDateRange1.CalendarDateRangeDescription = "Select schedules during a specified Period"
        Me.TortenixDateRange1.DateRangeDescription = "Select schedules during a specified Date Range"
        Me.TortenixDateRange1.Location = New System.Drawing.Point(8, 35)
        Me.TortenixDateRange1.Name = "TortenixDateRange1"
        Me.TortenixDateRange1.ProvisionPeriodType = "T"
        Me.TortenixDateRange1.Size = New System.Drawing.Size(397, 175)
        Me.TortenixDateRange1.SpecificDateDescription = "Select schedules on a Specific Date"
        Me.TortenixDateRange1.TabIndex = 0
        Me.TortenixDateRange1.Title = "Print Teacher Schedules"
        UltraToolTipInfo9.ToolTipText = "Select the relevant date period for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixDateRange1, UltraToolTipInfo9)
        Me.TortenixDateRange1.WeekStartDescription = "Select schedules during a specific week"
        Me.TortenixDateRange1.WeekStartVisible = True
        '
        'gbxReportType
        '
        Me.gbxReportType.Controls.Add(Me.optReportType)
        Me.gbxReportType.Location = New System.Drawing.Point(448, 35)
        Me.gbxReportType.Name = "gbxReportType"
        Me.gbxReportType.Size = New System.Drawing.Size(137, 88)
        Me.gbxReportType.TabIndex = 76
        Me.gbxReportType.Text = "Report Type"
        '
        'optReportType
        '
        Me.optReportType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optReportType.CheckedIndex = 0
        ValueListItem1.DataValue = "D"
        ValueListItem1.DisplayText = "Detail"
        ValueListItem2.DataValue = "S"
        ValueListItem2.DisplayText = "Summary"
        Me.optReportType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optReportType.ItemSpacingHorizontal = 8
        Me.optReportType.ItemSpacingVertical = 8
        Me.optReportType.Location = New System.Drawing.Point(25, 29)
        Me.optReportType.Name = "optReportType"
        Me.optReportType.Size = New System.Drawing.Size(98, 47)
        Me.optReportType.TabIndex = 0
        Me.optReportType.Text = "Detail"
        UltraToolTipInfo10.ToolTipText = "Select whether the report is a summary or a detailed version"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optReportType, UltraToolTipInfo10)
        '
        'frmPrintTeacherSchedules
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(666, 539)
        Me.Name = "frmPrintTeacherSchedules"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Teacher Schedules"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFaculty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFaculty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTeacherOptions.ResumeLayout(False)
        Me.pnlTeacherOptions.PerformLayout()
        CType(Me.gbxReportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxReportType.ResumeLayout(False)
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkFaculty As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxFaculty As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkDepartment As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxArea As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkArea As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents TortenixDateRange1 As Tortenix.Dashboard.TortenixDateRange
    Friend WithEvents pnlTeacherOptions As System.Windows.Forms.Panel
    Friend WithEvents gbxReportType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optReportType As Infragistics.Win.UltraWinEditors.UltraOptionSet
End Class
