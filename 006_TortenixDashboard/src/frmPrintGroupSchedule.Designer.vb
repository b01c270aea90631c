<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPrintGroupSchedule
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cbxGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkGroup As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxArea As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkArea As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxSector As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkSector As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents TortenixDateRange1 As Tortenix.Dashboard.TortenixDateRange
    Friend WithEvents pnlGroupOptions As Panel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Group", Infragistics.Win.ToolTipImage.Default, "Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Group from menu", Infragistics.Win.ToolTipImage.Default, "Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Teacher from menu", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Teacher", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Area from menu", Infragistics.Win.ToolTipImage.Default, "Area", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Area", Infragistics.Win.ToolTipImage.Default, "Area", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Sector from the menu", Infragistics.Win.ToolTipImage.Default, "Sector", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Sector", Infragistics.Win.ToolTipImage.Default, "Sector", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the date range for the report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkGroup = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxArea = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkArea = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxSector = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkSector = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TortenixDateRange1 = New Tortenix.Dashboard.TortenixDateRange()
        Me.pnlGroupOptions = New Panel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSector, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSector, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGroupOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlGroupOptions)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixDateRange1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkGroup)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(788, 392)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkGroup
        '
        Me.chkGroup.BackColor = System.Drawing.Color.Transparent
        Me.chkGroup.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkGroup.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkGroup.Location = New System.Drawing.Point(121, 198)
        Me.chkGroup.Name = "chkGroup"
        Me.chkGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGroup.Size = New System.Drawing.Size(63, 25)
        Me.chkGroup.TabIndex = 45
        Me.chkGroup.Text = "Group"
        UltraToolTipInfo4.ToolTipText = "Tick for a specific Group"
        UltraToolTipInfo4.ToolTipTitle = "Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkGroup, UltraToolTipInfo4)
        '
        'cbxGroup
        '
        Me.cbxGroup.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxGroup.LimitToList = True
        Me.cbxGroup.Location = New System.Drawing.Point(190, 201)
        Me.cbxGroup.MaxDropDownItems = 10
        Me.cbxGroup.Name = "cbxGroup"
        Me.cbxGroup.Size = New System.Drawing.Size(241, 22)
        Me.cbxGroup.TabIndex = 46
        UltraToolTipInfo10.ToolTipText = "Select relevant Group from menu"
        UltraToolTipInfo10.ToolTipTitle = "Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxGroup, UltraToolTipInfo10)
        Me.cbxGroup.Visible = False
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(190, 229)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(241, 22)
        Me.cbxTeacher.TabIndex = 54
        UltraToolTipInfo14.ToolTipText = "Select relevant Teacher from menu"
        UltraToolTipInfo14.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo14)
        Me.cbxTeacher.Visible = False
        '
        'chkTeacher
        '
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.Location = New System.Drawing.Point(121, 226)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.Size = New System.Drawing.Size(63, 25)
        Me.chkTeacher.TabIndex = 53
        Me.chkTeacher.Text = "Teacher"
        UltraToolTipInfo18.ToolTipText = "Tick for a specific Teacher"
        UltraToolTipInfo18.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo18)
        '
        'cbxArea
        '
        Me.cbxArea.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxArea.LimitToList = True
        Me.cbxArea.Location = New System.Drawing.Point(69, 5)
        Me.cbxArea.MaxDropDownItems = 10
        Me.cbxArea.Name = "cbxArea"
        Me.cbxArea.Size = New System.Drawing.Size(241, 22)
        Me.cbxArea.TabIndex = 52
        UltraToolTipInfo2.ToolTipText = "Select relevant Area from menu"
        UltraToolTipInfo2.ToolTipTitle = "Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxArea, UltraToolTipInfo2)
        Me.cbxArea.Visible = False
        '
        'chkArea
        '
        Me.chkArea.BackColor = System.Drawing.Color.Transparent
        Me.chkArea.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkArea.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkArea.Location = New System.Drawing.Point(0, 3)
        Me.chkArea.Name = "chkArea"
        Me.chkArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkArea.Size = New System.Drawing.Size(63, 24)
        Me.chkArea.TabIndex = 51
        Me.chkArea.Text = "Area"
        UltraToolTipInfo6.ToolTipText = "Tick for a specific Area"
        UltraToolTipInfo6.ToolTipTitle = "Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkArea, UltraToolTipInfo6)
        '
        'cbxSector
        '
        Me.cbxSector.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxSector.LimitToList = True
        Me.cbxSector.Location = New System.Drawing.Point(69, 33)
        Me.cbxSector.MaxDropDownItems = 10
        Me.cbxSector.Name = "cbxSector"
        Me.cbxSector.Size = New System.Drawing.Size(241, 22)
        Me.cbxSector.TabIndex = 50
        UltraToolTipInfo7.ToolTipText = "Select the relevant Sector from the menu"
        UltraToolTipInfo7.ToolTipTitle = "Sector"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSector, UltraToolTipInfo7)
        Me.cbxSector.Visible = False
        '
        'chkSector
        '
        Me.chkSector.BackColor = System.Drawing.Color.Transparent
        Me.chkSector.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSector.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkSector.Location = New System.Drawing.Point(0, 31)
        Me.chkSector.Name = "chkSector"
        Me.chkSector.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSector.Size = New System.Drawing.Size(63, 24)
        Me.chkSector.TabIndex = 49
        Me.chkSector.Text = "Sector"
        UltraToolTipInfo11.ToolTipText = "Tick for a specific Sector"
        UltraToolTipInfo11.ToolTipTitle = "Sector"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSector, UltraToolTipInfo11)
        '
        'TortenixDateRange1
        '
        Me.TortenixDateRange1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixDateRange1.CalendarDateRangeDescription = "Select group schedules during a specified Period"
        Me.TortenixDateRange1.DateRangeDescription = "Select group schedules during a specified Date Range"
        Me.TortenixDateRange1.Location = New System.Drawing.Point(31, 20)
        Me.TortenixDateRange1.Name = "TortenixDateRange1"
        Me.TortenixDateRange1.ProvisionPeriodType = "T"
        Me.TortenixDateRange1.Size = New System.Drawing.Size(397, 175)
        Me.TortenixDateRange1.SpecificDateDescription = "Select group schedules on a Specific Date"
        Me.TortenixDateRange1.TabIndex = 55
        Me.TortenixDateRange1.Title = "Print Group Schedule"
        UltraToolTipInfo1.ToolTipText = "Select the date range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixDateRange1, UltraToolTipInfo1)
        Me.TortenixDateRange1.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.TortenixDateRange1.WeekStartVisible = False
        '
        'pnlGroupOptions
        '
        Me.pnlGroupOptions.Controls.Add(Me.chkArea)
        Me.pnlGroupOptions.Controls.Add(Me.chkSector)
        Me.pnlGroupOptions.Controls.Add(Me.cbxSector)
        Me.pnlGroupOptions.Controls.Add(Me.cbxArea)
        Me.pnlGroupOptions.Location = New System.Drawing.Point(121, 257)
        Me.pnlGroupOptions.Name = "pnlGroupOptions"
        Me.pnlGroupOptions.Size = New System.Drawing.Size(354, 80)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlGroupOptions, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlGroupOptions.TabIndex = 56
        '
        'frmPrintGroupSchedule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(788, 576)
        Me.Name = "frmPrintGroupSchedule"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Group Schedules"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSector, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSector, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGroupOptions.ResumeLayout(False)
        Me.pnlGroupOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
