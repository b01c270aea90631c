<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintTimeSheets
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
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpToDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents rdoClaimStaffOnly As System.Windows.Forms.RadioButton
    Friend WithEvents rdoNonClaimStaff As System.Windows.Forms.RadioButton
    Friend WithEvents gbxTeacherType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dtpReturnDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Teacher", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select From Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select To Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for Contracted Staff", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for Claim Staff", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select teacher from drop down menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Return Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select order of report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select order of report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.gbxTeacherType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rdoNonClaimStaff = New System.Windows.Forms.RadioButton()
        Me.rdoClaimStaffOnly = New System.Windows.Forms.RadioButton()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTo = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dtpReturnDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoList = New System.Windows.Forms.RadioButton()
        Me.rdoCalendar = New System.Windows.Forms.RadioButton()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxTeacherType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTeacherType.SuspendLayout()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReturnDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoCalendar)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoList)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxTeacherType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpReturnDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblTo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFromDate)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(695, 276)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.TabIndex = 0
        '
        'chkTeacher
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.chkTeacher.Appearance = Appearance1
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Location = New System.Drawing.Point(62, 99)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTeacher.Size = New System.Drawing.Size(64, 17)
        Me.chkTeacher.TabIndex = 15
        Me.chkTeacher.Text = "Teacher"
        UltraToolTipInfo1.ToolTipText = "Tick for specific Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo1)
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Location = New System.Drawing.Point(132, 150)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(96, 21)
        Me.dtpFromDate.TabIndex = 20
        UltraToolTipInfo2.ToolTipText = "Select From Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpFromDate, UltraToolTipInfo2)
        '
        'dtpToDate
        '
        Me.dtpToDate.Location = New System.Drawing.Point(268, 150)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(95, 21)
        Me.dtpToDate.TabIndex = 25
        UltraToolTipInfo4.ToolTipText = "Select To Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpToDate, UltraToolTipInfo4)
        '
        'gbxTeacherType
        '
        Me.gbxTeacherType.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbxTeacherType.Controls.Add(Me.rdoNonClaimStaff)
        Me.gbxTeacherType.Controls.Add(Me.rdoClaimStaffOnly)
        Me.gbxTeacherType.Location = New System.Drawing.Point(401, 99)
        Me.gbxTeacherType.Name = "gbxTeacherType"
        Me.gbxTeacherType.Size = New System.Drawing.Size(231, 64)
        Me.gbxTeacherType.TabIndex = 0
        '
        'rdoNonClaimStaff
        '
        Me.rdoNonClaimStaff.BackColor = System.Drawing.Color.Transparent
        Me.rdoNonClaimStaff.Location = New System.Drawing.Point(16, 32)
        Me.rdoNonClaimStaff.Name = "rdoNonClaimStaff"
        Me.rdoNonClaimStaff.Size = New System.Drawing.Size(168, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoNonClaimStaff, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoNonClaimStaff.TabIndex = 5
        Me.rdoNonClaimStaff.TabStop = True
        Me.rdoNonClaimStaff.Text = "Contracted Staff"
        UltraToolTipInfo5.ToolTipText = "Tick for Contracted Staff"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoNonClaimStaff, UltraToolTipInfo5)
        Me.rdoNonClaimStaff.UseVisualStyleBackColor = False
        '
        'rdoClaimStaffOnly
        '
        Me.rdoClaimStaffOnly.BackColor = System.Drawing.Color.Transparent
        Me.rdoClaimStaffOnly.Checked = True
        Me.rdoClaimStaffOnly.Location = New System.Drawing.Point(16, 8)
        Me.rdoClaimStaffOnly.Name = "rdoClaimStaffOnly"
        Me.rdoClaimStaffOnly.Size = New System.Drawing.Size(141, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoClaimStaffOnly, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoClaimStaffOnly.TabIndex = 0
        Me.rdoClaimStaffOnly.TabStop = True
        Me.rdoClaimStaffOnly.Text = "Claim Staff"
        UltraToolTipInfo6.ToolTipText = "Tick for Claim Staff"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoClaimStaffOnly, UltraToolTipInfo6)
        Me.rdoClaimStaffOnly.UseVisualStyleBackColor = False
        '
        'lblFromDate
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.lblFromDate.Appearance = Appearance4
        Me.lblFromDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromDate.Location = New System.Drawing.Point(62, 154)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(64, 24)
        Me.lblFromDate.TabIndex = 0
        Me.lblFromDate.Text = "From Date:"
        '
        'lblTo
        '
        Me.lblTo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTo.Location = New System.Drawing.Point(238, 154)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(24, 24)
        Me.lblTo.TabIndex = 0
        Me.lblTo.Text = "To:"
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(132, 100)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(231, 22)
        Me.cbxTeacher.TabIndex = 0
        Me.cbxTeacher.TabStop = False
        UltraToolTipInfo3.ToolTipText = "Select teacher from drop down menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo3)
        Me.cbxTeacher.Visible = False
        '
        'dtpReturnDate
        '
        Me.dtpReturnDate.Location = New System.Drawing.Point(132, 180)
        Me.dtpReturnDate.Name = "dtpReturnDate"
        Me.dtpReturnDate.Size = New System.Drawing.Size(96, 21)
        Me.dtpReturnDate.TabIndex = 30
        UltraToolTipInfo7.ToolTipText = "Select Return Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpReturnDate, UltraToolTipInfo7)
        '
        'Label1
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.Label1.Appearance = Appearance2
        Me.Label1.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(30, 184)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Return Date:"
        '
        'UltraLabel1
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance3
        Me.UltraLabel1.Location = New System.Drawing.Point(89, 29)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(37, 23)
        Me.UltraLabel1.TabIndex = 31
        Me.UltraLabel1.Text = "Style:"
        '
        'rdoList
        '
        Me.rdoList.AutoSize = True
        Me.rdoList.Checked = True
        Me.rdoList.Location = New System.Drawing.Point(138, 29)
        Me.rdoList.Name = "rdoList"
        Me.rdoList.Size = New System.Drawing.Size(102, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoList, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoList.TabIndex = 32
        Me.rdoList.TabStop = True
        Me.rdoList.Text = "Chronlogical List"
        UltraToolTipInfo8.ToolTipText = "Select order of report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoList, UltraToolTipInfo8)
        Me.rdoList.UseVisualStyleBackColor = True
        '
        'rdoCalendar
        '
        Me.rdoCalendar.AutoSize = True
        Me.rdoCalendar.Location = New System.Drawing.Point(138, 52)
        Me.rdoCalendar.Name = "rdoCalendar"
        Me.rdoCalendar.Size = New System.Drawing.Size(67, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCalendar, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCalendar.TabIndex = 33
        Me.rdoCalendar.Text = "Calendar"
        UltraToolTipInfo9.ToolTipText = "Select order of report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCalendar, UltraToolTipInfo9)
        Me.rdoCalendar.UseVisualStyleBackColor = True
        '
        'frmPrintTimeSheets
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(695, 465)
        Me.Name = "frmPrintTimeSheets"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Timesheets/Claims"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxTeacherType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTeacherType.ResumeLayout(False)
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReturnDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rdoCalendar As System.Windows.Forms.RadioButton
    Friend WithEvents rdoList As System.Windows.Forms.RadioButton
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel

End Class
