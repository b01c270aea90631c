<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintSchoolSLA
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents chkSchool As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dtpAgreementDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents Label3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAcademicYear As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxAcademicYear As Infragistics.Win.UltraWinGrid.UltraCombo

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific School", Infragistics.Win.ToolTipImage.Default, "School", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant School from menu", Infragistics.Win.ToolTipImage.Default, "School", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Agreement Date", Infragistics.Win.ToolTipImage.Default, "Agreement Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Agreement Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Academic Year", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Billing Year", Infragistics.Win.ToolTipImage.Default, "Academic Year", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Billing Type", Infragistics.Win.ToolTipImage.Default, "Calendar", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Calendar", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Reply Date", Infragistics.Win.ToolTipImage.Default, "Agreement Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Agreement Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Reply Date", Infragistics.Win.ToolTipImage.Default, "Agreement Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Agreement Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Agreement Date", Infragistics.Win.ToolTipImage.Default, "Agreement Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Agreement Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick the relevant information to include in report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkSchool = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dtpAgreementDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.Label3 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblAcademicYear = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxAcademicYear = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpReplyDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoDateRange = New System.Windows.Forms.RadioButton()
        Me.rdoBillingYear = New System.Windows.Forms.RadioButton()
        Me.dtpToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.optReportType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpAgreementDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAcademicYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReplyDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.optReportType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoDateRange)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoBillingYear)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpReplyDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxAcademicYear)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpAgreementDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAcademicYear)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label3)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(609, 307)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkSchool
        '
        Me.chkSchool.BackColor = System.Drawing.Color.Transparent
        Me.chkSchool.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSchool.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSchool.Location = New System.Drawing.Point(96, 206)
        Me.chkSchool.Name = "chkSchool"
        Me.chkSchool.Size = New System.Drawing.Size(57, 24)
        Me.chkSchool.TabIndex = 29
        Me.chkSchool.Text = "School"
        UltraToolTipInfo1.ToolTipText = "Tick for specific School"
        UltraToolTipInfo1.ToolTipTextFormatted = "To print an advice note<br/>for one school only, tick<br/>the box and select a <br/>school from the list.<br/>"
        UltraToolTipInfo1.ToolTipTitle = "School"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchool, UltraToolTipInfo1)
        '
        'cbxSchool
        '
        Me.cbxSchool.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxSchool.LimitToList = True
        Me.cbxSchool.Location = New System.Drawing.Point(164, 206)
        Me.cbxSchool.MaxDropDownItems = 10
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(240, 22)
        Me.cbxSchool.TabIndex = 33
        UltraToolTipInfo2.ToolTipText = "Select relevant School from menu"
        UltraToolTipInfo2.ToolTipTextFormatted = "To print an advice note<br/>for one school only, tick<br/>the box and select a <br/>school from the list.<br/>"
        UltraToolTipInfo2.ToolTipTitle = "School"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchool, UltraToolTipInfo2)
        Me.cbxSchool.Visible = False
        '
        'dtpAgreementDate
        '
        Me.dtpAgreementDate.Location = New System.Drawing.Point(164, 141)
        Me.dtpAgreementDate.Name = "dtpAgreementDate"
        Me.dtpAgreementDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpAgreementDate.TabIndex = 38
        UltraToolTipInfo3.ToolTipText = "Enter Agreement Date"
        UltraToolTipInfo3.ToolTipTextFormatted = "Select an Agreement<br/>Date that will appear on<br/>Service Advice Notes.<br/>"
        UltraToolTipInfo3.ToolTipTitle = "Agreement Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpAgreementDate, UltraToolTipInfo3)
        '
        'Label3
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.Label3.Appearance = Appearance1
        Me.Label3.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(49, 145)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Agreement Date:"
        UltraToolTipInfo8.ToolTipTextFormatted = "Select an Agreement<br/>Date that will appear on<br/>Service Advice Notes.<br/>"
        UltraToolTipInfo8.ToolTipTitle = "Agreement Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label3, UltraToolTipInfo8)
        '
        'lblAcademicYear
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblAcademicYear.Appearance = Appearance2
        Me.lblAcademicYear.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAcademicYear.Location = New System.Drawing.Point(57, 81)
        Me.lblAcademicYear.Name = "lblAcademicYear"
        Me.lblAcademicYear.Size = New System.Drawing.Size(96, 16)
        Me.lblAcademicYear.TabIndex = 41
        Me.lblAcademicYear.Text = " Year:"
        UltraToolTipInfo9.ToolTipTextFormatted = "Select an academic year<br/>for which to print Service <br/>Advice notes."
        UltraToolTipInfo9.ToolTipTitle = "Academic Year"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblAcademicYear, UltraToolTipInfo9)
        '
        'cbxAcademicYear
        '
        Me.cbxAcademicYear.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxAcademicYear.LimitToList = True
        Me.cbxAcademicYear.Location = New System.Drawing.Point(164, 81)
        Me.cbxAcademicYear.MaxDropDownItems = 10
        Me.cbxAcademicYear.Name = "cbxAcademicYear"
        Me.cbxAcademicYear.Size = New System.Drawing.Size(77, 22)
        Me.cbxAcademicYear.TabIndex = 40
        UltraToolTipInfo10.ToolTipText = "Select Billing Year"
        UltraToolTipInfo10.ToolTipTextFormatted = "Select an academic year<br/>for which to print Service <br/>Advice notes."
        UltraToolTipInfo10.ToolTipTitle = "Academic Year"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxAcademicYear, UltraToolTipInfo10)
        '
        'cbxBillingType
        '
        Me.cbxBillingType.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxBillingType.LimitToList = True
        Me.cbxBillingType.Location = New System.Drawing.Point(164, 48)
        Me.cbxBillingType.MaxDropDownItems = 10
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(240, 22)
        Me.cbxBillingType.TabIndex = 42
        UltraToolTipInfo37.ToolTipText = "Select Billing Type"
        UltraToolTipInfo37.ToolTipTextFormatted = "Select a calendar for <br/>which to print Service <br/>Advice notes."
        UltraToolTipInfo37.ToolTipTitle = "Calendar"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo37)
        '
        'lblBillingType
        '
        Appearance20.TextHAlignAsString = "Right"
        Me.lblBillingType.Appearance = Appearance20
        Me.lblBillingType.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblBillingType.Location = New System.Drawing.Point(57, 48)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(96, 16)
        Me.lblBillingType.TabIndex = 43
        Me.lblBillingType.Text = "Billing Type:"
        UltraToolTipInfo43.ToolTipTextFormatted = "Select a calendar for <br/>which to print Service <br/>Advice notes."
        UltraToolTipInfo43.ToolTipTitle = "Calendar"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblBillingType, UltraToolTipInfo43)
        '
        'dtpReplyDate
        '
        Me.dtpReplyDate.Location = New System.Drawing.Point(164, 175)
        Me.dtpReplyDate.Name = "dtpReplyDate"
        Me.dtpReplyDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpReplyDate.TabIndex = 44
        UltraToolTipInfo4.ToolTipText = "Enter Reply Date"
        UltraToolTipInfo4.ToolTipTextFormatted = "Select an Agreement<br/>Date that will appear on<br/>Service Advice Notes.<br/>"
        UltraToolTipInfo4.ToolTipTitle = "Agreement Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpReplyDate, UltraToolTipInfo4)
        '
        'UltraLabel1
        '
        Appearance22.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance22
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Location = New System.Drawing.Point(49, 179)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(104, 16)
        Me.UltraLabel1.TabIndex = 45
        Me.UltraLabel1.Text = "Reply Date:"
        UltraToolTipInfo5.ToolTipTextFormatted = "Select an Agreement<br/>Date that will appear on<br/>Service Advice Notes.<br/>"
        UltraToolTipInfo5.ToolTipTitle = "Agreement Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo5)
        '
        'rdoDateRange
        '
        Me.rdoDateRange.AutoSize = True
        Me.rdoDateRange.Location = New System.Drawing.Point(225, 16)
        Me.rdoDateRange.Name = "rdoDateRange"
        Me.rdoDateRange.Size = New System.Drawing.Size(121, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDateRange, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDateRange.TabIndex = 49
        Me.rdoDateRange.Text = "Run for Date Range"
        Me.rdoDateRange.UseVisualStyleBackColor = True
        '
        'rdoBillingYear
        '
        Me.rdoBillingYear.AutoSize = True
        Me.rdoBillingYear.Checked = True
        Me.rdoBillingYear.Location = New System.Drawing.Point(88, 16)
        Me.rdoBillingYear.Name = "rdoBillingYear"
        Me.rdoBillingYear.Size = New System.Drawing.Size(115, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoBillingYear, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoBillingYear.TabIndex = 48
        Me.rdoBillingYear.TabStop = True
        Me.rdoBillingYear.Text = "Run for Billing Year"
        Me.rdoBillingYear.UseVisualStyleBackColor = True
        '
        'dtpToDate
        '
        Me.dtpToDate.Location = New System.Drawing.Point(164, 83)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpToDate.TabIndex = 52
        UltraToolTipInfo11.ToolTipText = "Enter Reply Date"
        UltraToolTipInfo11.ToolTipTextFormatted = "Select an Agreement<br/>Date that will appear on<br/>Service Advice Notes.<br/>"
        UltraToolTipInfo11.ToolTipTitle = "Agreement Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpToDate, UltraToolTipInfo11)
        '
        'lblToDate
        '
        Appearance23.TextHAlignAsString = "Right"
        Me.lblToDate.Appearance = Appearance23
        Me.lblToDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblToDate.Location = New System.Drawing.Point(49, 87)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(104, 16)
        Me.lblToDate.TabIndex = 53
        Me.lblToDate.Text = "To Date:"
        UltraToolTipInfo12.ToolTipTextFormatted = "Select an Agreement<br/>Date that will appear on<br/>Service Advice Notes.<br/>"
        UltraToolTipInfo12.ToolTipTitle = "Agreement Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblToDate, UltraToolTipInfo12)
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Location = New System.Drawing.Point(164, 49)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpFromDate.TabIndex = 50
        UltraToolTipInfo13.ToolTipText = "Enter Agreement Date"
        UltraToolTipInfo13.ToolTipTextFormatted = "Select an Agreement<br/>Date that will appear on<br/>Service Advice Notes.<br/>"
        UltraToolTipInfo13.ToolTipTitle = "Agreement Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpFromDate, UltraToolTipInfo13)
        '
        'lblFromDate
        '
        Appearance24.TextHAlignAsString = "Right"
        Me.lblFromDate.Appearance = Appearance24
        Me.lblFromDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromDate.Location = New System.Drawing.Point(49, 53)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(104, 16)
        Me.lblFromDate.TabIndex = 51
        Me.lblFromDate.Text = "From Date:"
        UltraToolTipInfo14.ToolTipTextFormatted = "Select an Agreement<br/>Date that will appear on<br/>Service Advice Notes.<br/>"
        UltraToolTipInfo14.ToolTipTitle = "Agreement Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblFromDate, UltraToolTipInfo14)
        '
        'optReportType
        '
        Me.optReportType.BackColor = System.Drawing.Color.Transparent
        Me.optReportType.BackColorInternal = System.Drawing.Color.Transparent
        Me.optReportType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optReportType.CheckedIndex = 0
        ValueListItem1.DataValue = "Y"c
        ValueListItem1.DisplayText = "Detail by Year"
        ValueListItem2.DataValue = "P"c
        ValueListItem2.DisplayText = "Detail by Provision"
        Me.optReportType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optReportType.ItemSpacingVertical = 6
        Me.optReportType.Location = New System.Drawing.Point(429, 145)
        Me.optReportType.Name = "optReportType"
        Me.optReportType.Size = New System.Drawing.Size(144, 118)
        Me.optReportType.TabIndex = 58
        Me.optReportType.Text = "Detail by Year"
        UltraToolTipInfo15.ToolTipText = "Tick the relevant information to include in report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optReportType, UltraToolTipInfo15)
        '
        'frmPrintSchoolSLA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(609, 496)
        Me.Name = "frmPrintSchoolSLA"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print School SLA"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpAgreementDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAcademicYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReplyDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblBillingType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpReplyDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rdoDateRange As System.Windows.Forms.RadioButton
    Friend WithEvents rdoBillingYear As System.Windows.Forms.RadioButton
    Friend WithEvents dtpToDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblToDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optReportType As Infragistics.Win.UltraWinEditors.UltraOptionSet

End Class
