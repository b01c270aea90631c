<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintCentreSchedules
    Inherits frmPrintBase


    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cbxCentre As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkCentre As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxArea As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkArea As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkSector As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Centre", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Centre", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Area", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Area", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Department", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Sector", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select date range for report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select a detailed or summarised report ", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkCentre = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cbxCentre = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cbxArea = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chkArea = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chkSector = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.TortenixDateRange1 = New Tortenix.Dashboard.TortenixDateRange
        Me.pnlCentreOptions = New System.Windows.Forms.Panel
        Me.gbxReportType = New Infragistics.Win.Misc.UltraGroupBox
        Me.optReportType = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSector, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCentreOptions.SuspendLayout()
        CType(Me.gbxReportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxReportType.SuspendLayout()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxReportType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlCentreOptions)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixDateRange1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxCentre)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkCentre)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(679, 341)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkCentre
        '
        Me.chkCentre.BackColor = System.Drawing.Color.Transparent
        Me.chkCentre.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCentre.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkCentre.Location = New System.Drawing.Point(113, 198)
        Me.chkCentre.Name = "chkCentre"
        Me.chkCentre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCentre.Size = New System.Drawing.Size(68, 25)
        Me.chkCentre.TabIndex = 45
        Me.chkCentre.Text = "Centre"
        UltraToolTipInfo11.ToolTipTextFormatted = "To print schedules for<br/>one Centre only, tick<br/>the box and select a&edsp;<br/>centre from th" & _
            "e list.<br/>"
        UltraToolTipInfo11.ToolTipTitle = "Centre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCentre, UltraToolTipInfo11)
        '
        'cbxCentre
        '
        Me.cbxCentre.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxCentre.LimitToList = True
        Me.cbxCentre.Location = New System.Drawing.Point(187, 198)
        Me.cbxCentre.MaxDropDownItems = 10
        Me.cbxCentre.Name = "cbxCentre"
        Me.cbxCentre.Size = New System.Drawing.Size(240, 22)
        Me.cbxCentre.TabIndex = 46
        UltraToolTipInfo12.ToolTipTextFormatted = "To print schedules for<br/>one Centre only, tick<br/>the box and select a&edsp;<br/>centre from th" & _
            "e list.<br/>"
        UltraToolTipInfo12.ToolTipTitle = "Centre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCentre, UltraToolTipInfo12)
        Me.cbxCentre.Visible = False
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(187, 226)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(240, 22)
        Me.cbxTeacher.TabIndex = 54
        UltraToolTipInfo1.ToolTipTextFormatted = "To print centre schedules <br/>for one Teacher only, tick<br/>the box and select a<br/>t" & _
            "eacher from the list."
        UltraToolTipInfo1.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo1)
        Me.cbxTeacher.Visible = False
        '
        'chkTeacher
        '
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.Location = New System.Drawing.Point(113, 226)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.Size = New System.Drawing.Size(68, 24)
        Me.chkTeacher.TabIndex = 53
        Me.chkTeacher.Text = "Teacher"
        UltraToolTipInfo2.ToolTipTextFormatted = "To print centre schedules <br/>for one Teacher only, tick<br/>the box and select a<br/>t" & _
            "eacher from the list."
        UltraToolTipInfo2.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo2)
        '
        'cbxArea
        '
        Me.cbxArea.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxArea.LimitToList = True
        Me.cbxArea.Location = New System.Drawing.Point(116, 3)
        Me.cbxArea.MaxDropDownItems = 10
        Me.cbxArea.Name = "cbxArea"
        Me.cbxArea.Size = New System.Drawing.Size(240, 22)
        Me.cbxArea.TabIndex = 52
        UltraToolTipInfo3.ToolTipTextFormatted = "To print centre schedules <br/>for one Area only, tick<br/>the box and select a<br/>area" & _
            " from the list."
        UltraToolTipInfo3.ToolTipTitle = "Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxArea, UltraToolTipInfo3)
        Me.cbxArea.Visible = False
        '
        'chkArea
        '
        Me.chkArea.BackColor = System.Drawing.Color.Transparent
        Me.chkArea.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkArea.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkArea.Location = New System.Drawing.Point(1, 3)
        Me.chkArea.Name = "chkArea"
        Me.chkArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkArea.Size = New System.Drawing.Size(68, 24)
        Me.chkArea.TabIndex = 51
        Me.chkArea.Text = "Area"
        UltraToolTipInfo4.ToolTipTextFormatted = "To print centre schedules <br/>for one Area only, tick<br/>the box and select a<br/>area" & _
            " from the list."
        UltraToolTipInfo4.ToolTipTitle = "Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkArea, UltraToolTipInfo4)
        '
        'cbxDepartment
        '
        Me.cbxDepartment.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxDepartment.LimitToList = True
        Me.cbxDepartment.Location = New System.Drawing.Point(116, 31)
        Me.cbxDepartment.MaxDropDownItems = 10
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(240, 22)
        Me.cbxDepartment.TabIndex = 50
        UltraToolTipInfo5.ToolTipTextFormatted = "To print centre schedules <br/>for one department only,&edsp;<br/>tick the box and select" & _
            " a<br/>department from the list."
        UltraToolTipInfo5.ToolTipTitle = "Department"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDepartment, UltraToolTipInfo5)
        Me.cbxDepartment.Visible = False
        '
        'chkSector
        '
        Me.chkSector.BackColor = System.Drawing.Color.Transparent
        Me.chkSector.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSector.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkSector.Location = New System.Drawing.Point(1, 31)
        Me.chkSector.Name = "chkSector"
        Me.chkSector.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSector.Size = New System.Drawing.Size(88, 25)
        Me.chkSector.TabIndex = 49
        Me.chkSector.Text = "Department"
        UltraToolTipInfo6.ToolTipTextFormatted = "To print centre schedules <br/>for one Sector only, tick<br/>the box and select a<br/>sect" & _
            "or from the list."
        UltraToolTipInfo6.ToolTipTitle = "Sector"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSector, UltraToolTipInfo6)
        '
        'TortenixDateRange1
        '
        Me.TortenixDateRange1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixDateRange1.CalendarDateRangeDescription = "Select schedules during a specified Period"
        Me.TortenixDateRange1.DateRangeDescription = "Select schedules during a specified Date Range"
        Me.TortenixDateRange1.Location = New System.Drawing.Point(28, 17)
        Me.TortenixDateRange1.Name = "TortenixDateRange1"
        Me.TortenixDateRange1.ProvisionPeriodType = "T"
        Me.TortenixDateRange1.Size = New System.Drawing.Size(397, 175)
        Me.TortenixDateRange1.SpecificDateDescription = "Select schedules on a Specific Date"
        Me.TortenixDateRange1.TabIndex = 55
        Me.TortenixDateRange1.Title = "Print Centre Schedules"
        UltraToolTipInfo7.ToolTipText = "Select date range for report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixDateRange1, UltraToolTipInfo7)
        Me.TortenixDateRange1.WeekStartDescription = "Select schedules during a specific week"
        Me.TortenixDateRange1.WeekStartVisible = True
        '
        'pnlCentreOptions
        '
        Me.pnlCentreOptions.Controls.Add(Me.chkArea)
        Me.pnlCentreOptions.Controls.Add(Me.cbxArea)
        Me.pnlCentreOptions.Controls.Add(Me.cbxDepartment)
        Me.pnlCentreOptions.Controls.Add(Me.chkSector)
        Me.pnlCentreOptions.Location = New System.Drawing.Point(111, 254)
        Me.pnlCentreOptions.Name = "pnlCentreOptions"
        Me.pnlCentreOptions.Size = New System.Drawing.Size(370, 73)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlCentreOptions, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlCentreOptions.TabIndex = 56
        '
        'gbxReportType
        '
        Me.gbxReportType.Controls.Add(Me.optReportType)
        Me.gbxReportType.Location = New System.Drawing.Point(467, 17)
        Me.gbxReportType.Name = "gbxReportType"
        Me.gbxReportType.Size = New System.Drawing.Size(137, 88)
        Me.gbxReportType.TabIndex = 77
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
        UltraToolTipInfo8.ToolTipText = "Select a detailed or summarised report "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optReportType, UltraToolTipInfo8)
        '
        'frmPrintCentreSchedules
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(679, 530)
        Me.Name = "frmPrintCentreSchedules"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Music Centre Schedules"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCentre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSector, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCentreOptions.ResumeLayout(False)
        Me.pnlCentreOptions.PerformLayout()
        CType(Me.gbxReportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxReportType.ResumeLayout(False)
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TortenixDateRange1 As Tortenix.Dashboard.TortenixDateRange
    Friend WithEvents pnlCentreOptions As System.Windows.Forms.Panel
    Friend WithEvents gbxReportType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optReportType As Infragistics.Win.UltraWinEditors.UltraOptionSet
End Class
