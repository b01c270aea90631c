<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintTeacherAbsence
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for relevant Teacher", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Relevant Date Range for Report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select specific teacher from drop down menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include Teacher Summary", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include Faculty", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include Teachers Detail ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TortenixDateRange1 = New TortenixDateRange()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkIncludeTeachers = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkIncludeFaculty = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTeacherDetail = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeTeachers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeFaculty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacherDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacherDetail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludeFaculty)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludeTeachers)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixDateRange1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(887, 328)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.TabIndex = 0
        '
        'chkTeacher
        '
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkTeacher.Location = New System.Drawing.Point(471, 147)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTeacher.Size = New System.Drawing.Size(64, 24)
        Me.chkTeacher.TabIndex = 15
        Me.chkTeacher.Text = "Teacher"
        UltraToolTipInfo1.ToolTipText = "Tick for relevant Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo1)
        Me.chkTeacher.Visible = False
        '
        'TortenixDateRange1
        '
        Me.TortenixDateRange1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixDateRange1.CalendarDateRangeDescription = "Select absence during a specified Period"
        Me.TortenixDateRange1.DateRangeDescription = "Select absence during a specified Date Range"
        Me.TortenixDateRange1.Location = New System.Drawing.Point(39, 24)
        Me.TortenixDateRange1.Name = "TortenixDateRange1"
        Me.TortenixDateRange1.ProvisionPeriodType = "T"
        Me.TortenixDateRange1.Size = New System.Drawing.Size(397, 175)
        Me.TortenixDateRange1.SpecificDateDescription = "Select absence on a Specific Date"
        Me.TortenixDateRange1.TabIndex = 0
        Me.TortenixDateRange1.Title = "Print Teacher Absence"
        UltraToolTipInfo2.ToolTipText = "Select Relevant Date Range for Report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixDateRange1, UltraToolTipInfo2)
        Me.TortenixDateRange1.WeekStartDescription = "Select absence during a specific week"
        Me.TortenixDateRange1.WeekStartVisible = True
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(551, 147)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(219, 22)
        Me.cbxTeacher.TabIndex = 0
        Me.cbxTeacher.TabStop = False
        UltraToolTipInfo3.ToolTipText = "Select specific teacher from drop down menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo3)
        Me.cbxTeacher.Visible = False
        '
        'chkIncludeTeachers
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.chkIncludeTeachers.Appearance = Appearance2
        Me.chkIncludeTeachers.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeTeachers.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeTeachers.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIncludeTeachers.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkIncludeTeachers.Location = New System.Drawing.Point(442, 57)
        Me.chkIncludeTeachers.Name = "chkIncludeTeachers"
        Me.chkIncludeTeachers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncludeTeachers.Size = New System.Drawing.Size(175, 24)
        Me.chkIncludeTeachers.TabIndex = 10
        Me.chkIncludeTeachers.Text = "Include Teachers Summaries"
        UltraToolTipInfo4.ToolTipText = "Tick to include Teacher Summary"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeTeachers, UltraToolTipInfo4)
        '
        'chkIncludeFaculty
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.chkIncludeFaculty.Appearance = Appearance3
        Me.chkIncludeFaculty.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeFaculty.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeFaculty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIncludeFaculty.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkIncludeFaculty.Location = New System.Drawing.Point(442, 24)
        Me.chkIncludeFaculty.Name = "chkIncludeFaculty"
        Me.chkIncludeFaculty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncludeFaculty.Size = New System.Drawing.Size(175, 24)
        Me.chkIncludeFaculty.TabIndex = 5
        Me.chkIncludeFaculty.Text = "Include Faculty"
        UltraToolTipInfo5.ToolTipText = "Tick to include Faculty"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeFaculty, UltraToolTipInfo5)
        '
        'chkTeacherDetail
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.chkTeacherDetail.Appearance = Appearance1
        Me.chkTeacherDetail.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacherDetail.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacherDetail.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacherDetail.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkTeacherDetail.Location = New System.Drawing.Point(442, 87)
        Me.chkTeacherDetail.Name = "chkTeacherDetail"
        Me.chkTeacherDetail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTeacherDetail.Size = New System.Drawing.Size(175, 24)
        Me.chkTeacherDetail.TabIndex = 80
        Me.chkTeacherDetail.Text = "Include Teachers Detailed"
        UltraToolTipInfo6.ToolTipText = "Tick to include Teachers Detail "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacherDetail, UltraToolTipInfo6)
        '
        'frmPrintTeacherAbsence
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(887, 517)
        Me.Name = "frmPrintTeacherAbsence"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Teacher Absence"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeTeachers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeFaculty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacherDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents TortenixDateRange1 As TortenixDateRange
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkIncludeTeachers As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludeFaculty As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTeacherDetail As Infragistics.Win.UltraWinEditors.UltraCheckEditor

End Class
