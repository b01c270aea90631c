<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintSchoolSchedules
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cbxArea As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkArea As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkDepartment As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSchool As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Area from menu", Infragistics.Win.ToolTipImage.[Default], "Area", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Area", Infragistics.Win.ToolTipImage.[Default], "Area", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Department from menu", Infragistics.Win.ToolTipImage.[Default], "Sector", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Department", Infragistics.Win.ToolTipImage.[Default], "Sector", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific School", Infragistics.Win.ToolTipImage.[Default], "School", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Teacher", Infragistics.Win.ToolTipImage.[Default], "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant school from menu", Infragistics.Win.ToolTipImage.[Default], "School", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Selelct relevant Teacher from menu", Infragistics.Win.ToolTipImage.[Default], "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select date range for the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.cbxArea = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkArea = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkDepartment = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSchool = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.pnlSchoolOptions = New System.Windows.Forms.Panel()
        Me.TortenixDateRange1 = New Tortenix.Dashboard.TortenixDateRange()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSchoolOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlSchoolOptions)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixDateRange1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(778, 333)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxArea
        '
        Me.cbxArea.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxArea.LimitToList = True
        Me.cbxArea.Location = New System.Drawing.Point(111, 3)
        Me.cbxArea.MaxDropDownItems = 10
        Me.cbxArea.Name = "cbxArea"
        Me.cbxArea.Size = New System.Drawing.Size(240, 22)
        Me.cbxArea.TabIndex = 43
        UltraToolTipInfo1.ToolTipText = "Select relevant Area from menu"
        UltraToolTipInfo1.ToolTipTextFormatted = "To print school schedules<br/>for one area only, tick&edsp;<br/>the box and select a" & _
    "<br/>area from the list."
        UltraToolTipInfo1.ToolTipTitle = "Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxArea, UltraToolTipInfo1)
        Me.cbxArea.Visible = False
        '
        'chkArea
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.chkArea.Appearance = Appearance3
        Me.chkArea.BackColor = System.Drawing.Color.Transparent
        Me.chkArea.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkArea.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkArea.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkArea.Location = New System.Drawing.Point(41, 1)
        Me.chkArea.Name = "chkArea"
        Me.chkArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkArea.Size = New System.Drawing.Size(64, 24)
        Me.chkArea.TabIndex = 41
        Me.chkArea.Text = "Area"
        UltraToolTipInfo2.ToolTipText = "Tick for specific Area"
        UltraToolTipInfo2.ToolTipTextFormatted = "To print school schedules<br/>for one area only, tick&edsp;<br/>the box and select a" & _
    "<br/>area from the list."
        UltraToolTipInfo2.ToolTipTitle = "Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkArea, UltraToolTipInfo2)
        '
        'cbxDepartment
        '
        Me.cbxDepartment.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxDepartment.LimitToList = True
        Me.cbxDepartment.Location = New System.Drawing.Point(111, 31)
        Me.cbxDepartment.MaxDropDownItems = 10
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(240, 22)
        Me.cbxDepartment.TabIndex = 37
        UltraToolTipInfo3.ToolTipText = "Select relevant Department from menu"
        UltraToolTipInfo3.ToolTipTextFormatted = "To print school schedules<br/>for one sector only, tick&edsp;<br/>the box and sele" & _
    "ct a<br/>sector from the list."
        UltraToolTipInfo3.ToolTipTitle = "Sector"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDepartment, UltraToolTipInfo3)
        Me.cbxDepartment.Visible = False
        '
        'chkDepartment
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.chkDepartment.Appearance = Appearance2
        Me.chkDepartment.BackColor = System.Drawing.Color.Transparent
        Me.chkDepartment.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkDepartment.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDepartment.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkDepartment.Location = New System.Drawing.Point(2, 29)
        Me.chkDepartment.Name = "chkDepartment"
        Me.chkDepartment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDepartment.Size = New System.Drawing.Size(103, 24)
        Me.chkDepartment.TabIndex = 36
        Me.chkDepartment.Text = "Department"
        UltraToolTipInfo4.ToolTipText = "Tick for specific Department"
        UltraToolTipInfo4.ToolTipTextFormatted = "To print school schedules<br/>for one sector only, tick&edsp;<br/>the box and sele" & _
    "ct a<br/>sector from the list."
        UltraToolTipInfo4.ToolTipTitle = "Sector"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDepartment, UltraToolTipInfo4)
        '
        'chkSchool
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.chkSchool.Appearance = Appearance4
        Me.chkSchool.BackColor = System.Drawing.Color.Transparent
        Me.chkSchool.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSchool.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSchool.Location = New System.Drawing.Point(99, 211)
        Me.chkSchool.Name = "chkSchool"
        Me.chkSchool.Size = New System.Drawing.Size(64, 24)
        Me.chkSchool.TabIndex = 45
        Me.chkSchool.Text = "School"
        UltraToolTipInfo5.ToolTipText = "Tick for specific School"
        UltraToolTipInfo5.ToolTipTextFormatted = "To print schedules for<br/>one school only, tick&edsp;<br/>the box and select a<br" & _
    "/>school from the list.<br/>"
        UltraToolTipInfo5.ToolTipTitle = "School"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchool, UltraToolTipInfo5)
        '
        'chkTeacher
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.chkTeacher.Appearance = Appearance1
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Location = New System.Drawing.Point(99, 239)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.Size = New System.Drawing.Size(64, 24)
        Me.chkTeacher.TabIndex = 47
        Me.chkTeacher.Text = "Teacher"
        UltraToolTipInfo7.ToolTipText = "Tick for specific Teacher"
        UltraToolTipInfo7.ToolTipTextFormatted = "To print school schedules<br/>for one teacher only, tick&edsp;<br/>the box and selec" & _
    "t a<br/>teacher from the list."
        UltraToolTipInfo7.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo7)
        '
        'cbxSchool
        '
        Me.cbxSchool.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxSchool.LimitToList = True
        Me.cbxSchool.Location = New System.Drawing.Point(169, 211)
        Me.cbxSchool.MaxDropDownItems = 10
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(240, 22)
        Me.cbxSchool.TabIndex = 49
        UltraToolTipInfo8.ToolTipText = "Select relevant school from menu"
        UltraToolTipInfo8.ToolTipTextFormatted = "To print schedules for<br/>one school only, tick&edsp;<br/>the box and select a<br" & _
    "/>school from the list.<br/>"
        UltraToolTipInfo8.ToolTipTitle = "School"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchool, UltraToolTipInfo8)
        Me.cbxSchool.Visible = False
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(169, 239)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(240, 22)
        Me.cbxTeacher.TabIndex = 50
        UltraToolTipInfo9.ToolTipText = "Selelct relevant Teacher from menu"
        UltraToolTipInfo9.ToolTipTextFormatted = "To print school schedules<br/>for one teacher only, tick&edsp;<br/>the box and sele" & _
    "ct a<br/>teacher from the list."
        UltraToolTipInfo9.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo9)
        Me.cbxTeacher.Visible = False
        '
        'pnlSchoolOptions
        '
        Me.pnlSchoolOptions.Controls.Add(Me.cbxDepartment)
        Me.pnlSchoolOptions.Controls.Add(Me.chkDepartment)
        Me.pnlSchoolOptions.Controls.Add(Me.chkArea)
        Me.pnlSchoolOptions.Controls.Add(Me.cbxArea)
        Me.pnlSchoolOptions.Location = New System.Drawing.Point(58, 264)
        Me.pnlSchoolOptions.Name = "pnlSchoolOptions"
        Me.pnlSchoolOptions.Size = New System.Drawing.Size(377, 65)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlSchoolOptions, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlSchoolOptions.TabIndex = 52
        '
        'TortenixDateRange1
        '
        Me.TortenixDateRange1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixDateRange1.CalendarDateRangeDescription = "Select schedules during a specified Period"
        Me.TortenixDateRange1.DateRangeDescription = "Select schedules during a specified Date Range"
        Me.TortenixDateRange1.Location = New System.Drawing.Point(12, 19)
        Me.TortenixDateRange1.Name = "TortenixDateRange1"
        Me.TortenixDateRange1.ProvisionPeriodType = "T"
        Me.TortenixDateRange1.Size = New System.Drawing.Size(397, 175)
        Me.TortenixDateRange1.SpecificDateDescription = "Select schedules on a Specific Date"
        Me.TortenixDateRange1.TabIndex = 51
        Me.TortenixDateRange1.Title = "Print School Schedules"
        UltraToolTipInfo6.ToolTipText = "Select date range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixDateRange1, UltraToolTipInfo6)
        Me.TortenixDateRange1.WeekStartDescription = "Select schedules during a specific week"
        Me.TortenixDateRange1.WeekStartVisible = True
        '
        'frmPrintSchoolSchedules
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(778, 522)
        Me.Name = "frmPrintSchoolSchedules"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print School Schedules"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSchoolOptions.ResumeLayout(False)
        Me.pnlSchoolOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TortenixDateRange1 As Tortenix.Dashboard.TortenixDateRange
    Friend WithEvents pnlSchoolOptions As System.Windows.Forms.Panel
End Class
