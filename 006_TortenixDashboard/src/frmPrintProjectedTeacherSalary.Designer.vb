<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintProjectedTeacherSalary
    Inherits Tortenix.Dashboard.frmPrintBase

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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Group By different criteria", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter To Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter From Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Include Contracted Staff", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Include Claim Staff", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Include Claim & Contracted Staff", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Teacher from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Teacher", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Include Detail", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.gbxReportBy = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optReportBy = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblTo = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.rdoNonClaimStaff = New System.Windows.Forms.RadioButton()
        Me.rdoClaimStaffOnly = New System.Windows.Forms.RadioButton()
        Me.gbxTeacherType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkClaimAndCOntracted = New System.Windows.Forms.RadioButton()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkIncludeDetail = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxReportBy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxReportBy.SuspendLayout()
        CType(Me.optReportBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxTeacherType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTeacherType.SuspendLayout()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludeDetail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblTo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxTeacherType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxReportBy)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(893, 305)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'gbxReportBy
        '
        Me.gbxReportBy.Controls.Add(Me.optReportBy)
        Me.gbxReportBy.Location = New System.Drawing.Point(456, 18)
        Me.gbxReportBy.Name = "gbxReportBy"
        Me.gbxReportBy.Size = New System.Drawing.Size(122, 95)
        Me.gbxReportBy.TabIndex = 59
        Me.gbxReportBy.Text = "Group By"
        '
        'optReportBy
        '
        Me.optReportBy.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        ValueListItem1.DataValue = "A"
        ValueListItem1.DisplayText = "Area"
        ValueListItem2.DataValue = "G"
        ValueListItem2.DisplayText = "Activity Group"
        Me.optReportBy.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optReportBy.ItemSpacingHorizontal = 8
        Me.optReportBy.ItemSpacingVertical = 8
        Me.optReportBy.Location = New System.Drawing.Point(12, 21)
        Me.optReportBy.Name = "optReportBy"
        Me.optReportBy.Size = New System.Drawing.Size(91, 67)
        Me.optReportBy.TabIndex = 0
        UltraToolTipInfo1.ToolTipText = "Tick to Group By different criteria"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optReportBy, UltraToolTipInfo1)
        '
        'lblFromDate
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.lblFromDate.Appearance = Appearance5
        Me.lblFromDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromDate.Location = New System.Drawing.Point(98, 173)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(64, 24)
        Me.lblFromDate.TabIndex = 62
        Me.lblFromDate.Text = "From Date:"
        '
        'dtpToDate
        '
        Me.dtpToDate.Location = New System.Drawing.Point(304, 169)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(95, 21)
        Me.dtpToDate.TabIndex = 65
        UltraToolTipInfo8.ToolTipText = "Enter To Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpToDate, UltraToolTipInfo8)
        '
        'lblTo
        '
        Me.lblTo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTo.Location = New System.Drawing.Point(274, 173)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(24, 24)
        Me.lblTo.TabIndex = 63
        Me.lblTo.Text = "To:"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Location = New System.Drawing.Point(168, 169)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(96, 21)
        Me.dtpFromDate.TabIndex = 64
        UltraToolTipInfo9.ToolTipText = "Enter From Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpFromDate, UltraToolTipInfo9)
        '
        'rdoNonClaimStaff
        '
        Me.rdoNonClaimStaff.BackColor = System.Drawing.Color.Transparent
        Me.rdoNonClaimStaff.Location = New System.Drawing.Point(16, 41)
        Me.rdoNonClaimStaff.Name = "rdoNonClaimStaff"
        Me.rdoNonClaimStaff.Size = New System.Drawing.Size(168, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoNonClaimStaff, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoNonClaimStaff.TabIndex = 1
        Me.rdoNonClaimStaff.Text = "Contracted Staff"
        UltraToolTipInfo4.ToolTipText = "Tick to Include Contracted Staff"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoNonClaimStaff, UltraToolTipInfo4)
        Me.rdoNonClaimStaff.UseVisualStyleBackColor = False
        '
        'rdoClaimStaffOnly
        '
        Me.rdoClaimStaffOnly.BackColor = System.Drawing.Color.Transparent
        Me.rdoClaimStaffOnly.Checked = True
        Me.rdoClaimStaffOnly.Location = New System.Drawing.Point(16, 19)
        Me.rdoClaimStaffOnly.Name = "rdoClaimStaffOnly"
        Me.rdoClaimStaffOnly.Size = New System.Drawing.Size(141, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoClaimStaffOnly, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoClaimStaffOnly.TabIndex = 0
        Me.rdoClaimStaffOnly.TabStop = True
        Me.rdoClaimStaffOnly.Text = "Claim Staff"
        UltraToolTipInfo5.ToolTipText = "Tick to Include Claim Staff"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoClaimStaffOnly, UltraToolTipInfo5)
        Me.rdoClaimStaffOnly.UseVisualStyleBackColor = False
        '
        'gbxTeacherType
        '
        Me.gbxTeacherType.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbxTeacherType.Controls.Add(Me.chkClaimAndCOntracted)
        Me.gbxTeacherType.Controls.Add(Me.rdoNonClaimStaff)
        Me.gbxTeacherType.Controls.Add(Me.rdoClaimStaffOnly)
        Me.gbxTeacherType.Location = New System.Drawing.Point(168, 18)
        Me.gbxTeacherType.Name = "gbxTeacherType"
        Me.gbxTeacherType.Size = New System.Drawing.Size(231, 95)
        Me.gbxTeacherType.TabIndex = 66
        Me.gbxTeacherType.Text = "Include"
        '
        'chkClaimAndCOntracted
        '
        Me.chkClaimAndCOntracted.BackColor = System.Drawing.Color.Transparent
        Me.chkClaimAndCOntracted.Location = New System.Drawing.Point(16, 64)
        Me.chkClaimAndCOntracted.Name = "chkClaimAndCOntracted"
        Me.chkClaimAndCOntracted.Size = New System.Drawing.Size(168, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.chkClaimAndCOntracted, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.chkClaimAndCOntracted.TabIndex = 2
        Me.chkClaimAndCOntracted.Text = "Claim and Contracted Staff"
        UltraToolTipInfo3.ToolTipText = "Include Claim & Contracted Staff"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkClaimAndCOntracted, UltraToolTipInfo3)
        Me.chkClaimAndCOntracted.UseVisualStyleBackColor = False
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(168, 119)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(231, 22)
        Me.cbxTeacher.TabIndex = 67
        UltraToolTipInfo11.ToolTipText = "Select the relevant Teacher from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo11)
        Me.cbxTeacher.Visible = False
        '
        'chkTeacher
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.chkTeacher.Appearance = Appearance4
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Location = New System.Drawing.Point(98, 118)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTeacher.Size = New System.Drawing.Size(64, 17)
        Me.chkTeacher.TabIndex = 61
        Me.chkTeacher.Text = "Teacher"
        UltraToolTipInfo2.ToolTipText = "Tick for a specific Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo2)
        '
        'chkIncludeDetail
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.chkIncludeDetail.Appearance = Appearance1
        Me.chkIncludeDetail.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeDetail.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeDetail.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIncludeDetail.Location = New System.Drawing.Point(66, 203)
        Me.chkIncludeDetail.Name = "chkIncludeDetail"
        Me.chkIncludeDetail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncludeDetail.Size = New System.Drawing.Size(96, 17)
        Me.chkIncludeDetail.TabIndex = 68
        Me.chkIncludeDetail.Text = "Include Detail"
        UltraToolTipInfo14.ToolTipText = "Tick to Include Detail"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeDetail, UltraToolTipInfo14)
        '
        'frmPrintProjectedTeacherSalary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(893, 494)
        Me.Name = "frmPrintProjectedTeacherSalary"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Projected Teacher Salary"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxReportBy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxReportBy.ResumeLayout(False)
        CType(Me.optReportBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxTeacherType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTeacherType.ResumeLayout(False)
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxReportBy As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optReportBy As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpToDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents gbxTeacherType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rdoNonClaimStaff As System.Windows.Forms.RadioButton
    Friend WithEvents rdoClaimStaffOnly As System.Windows.Forms.RadioButton
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludeDetail As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkClaimAndCOntracted As System.Windows.Forms.RadioButton
End Class
