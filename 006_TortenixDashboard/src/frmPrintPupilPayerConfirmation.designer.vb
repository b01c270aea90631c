<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPupilPayerConfirmation
    Inherits frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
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
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the date range for the report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Filter by Consent Date 4", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Filter by Consent Date 1", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Filter by Consent Date 3", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Filter by Consent Date 2", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblDebtorName = New System.Windows.Forms.Label()
        Me.lbWarnings = New System.Windows.Forms.ListBox()
        Me.optInclude = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optReportType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.grpInclude = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TortenixBillingType1 = New Tortenix.Dashboard.TortenixBillingType()
        Me.gbxFilter = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkFilterByConsentDate4 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkFilterByConsentDate1 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkFilterByConsentDate3 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkFilterByConsentDate2 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkIncludePupilNotes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInclude.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.gbxFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxFilter.SuspendLayout()
        CType(Me.chkFilterByConsentDate4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFilterByConsentDate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFilterByConsentDate3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFilterByConsentDate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePupilNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludePupilNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxFilter)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraGroupBox2)
        Me.frmBase_Fill_Panel.Controls.Add(Me.grpInclude)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lbWarnings)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDebtorName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixBillingType1)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(698, 389)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblDebtorName
        '
        Me.lblDebtorName.Location = New System.Drawing.Point(147, 7)
        Me.lblDebtorName.Name = "lblDebtorName"
        Me.lblDebtorName.Size = New System.Drawing.Size(271, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.lblDebtorName, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lblDebtorName.TabIndex = 1
        Me.lblDebtorName.Text = "Debtor Name"
        Me.lblDebtorName.Visible = False
        '
        'lbWarnings
        '
        Me.lbWarnings.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbWarnings.HorizontalScrollbar = True
        Me.lbWarnings.Location = New System.Drawing.Point(0, 268)
        Me.lbWarnings.Name = "lbWarnings"
        Me.lbWarnings.Size = New System.Drawing.Size(698, 121)
        Me.InboxControlStyler1.SetStyleSettings(Me.lbWarnings, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lbWarnings.TabIndex = 39
        Me.lbWarnings.Visible = False
        '
        'optInclude
        '
        Me.optInclude.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.optInclude.CheckedIndex = 0
        ValueListItem1.DataValue = "A"
        ValueListItem1.DisplayText = "All "
        ValueListItem2.DataValue = "C"
        ValueListItem2.DisplayText = "Centres Only"
        ValueListItem3.DataValue = "G"
        ValueListItem3.DisplayText = "Groups Only"
        ValueListItem4.DataValue = "X"
        ValueListItem4.DisplayText = "Centres and Schools"
        ValueListItem5.DataValue = "I"
        ValueListItem5.DisplayText = "Instruments Only"
        Me.optInclude.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5})
        Me.optInclude.ItemSpacingVertical = 5
        Me.optInclude.Location = New System.Drawing.Point(6, 17)
        Me.optInclude.Name = "optInclude"
        Me.optInclude.Size = New System.Drawing.Size(141, 119)
        Me.optInclude.TabIndex = 40
        Me.optInclude.Text = "All "
        '
        'optReportType
        '
        Me.optReportType.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.optReportType.CheckedIndex = 0
        ValueListItem6.DataValue = "1"
        ValueListItem6.DisplayText = "Contract"
        ValueListItem7.DataValue = "T"
        ValueListItem7.DisplayText = "Timetable"
        Me.optReportType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem7})
        Me.optReportType.ItemSpacingVertical = 5
        Me.optReportType.Location = New System.Drawing.Point(6, 21)
        Me.optReportType.Name = "optReportType"
        Me.optReportType.Size = New System.Drawing.Size(83, 50)
        Me.optReportType.TabIndex = 41
        Me.optReportType.Text = "Contract"
        '
        'grpInclude
        '
        Me.grpInclude.Controls.Add(Me.optInclude)
        Me.grpInclude.Location = New System.Drawing.Point(508, 21)
        Me.grpInclude.Name = "grpInclude"
        Me.grpInclude.Size = New System.Drawing.Size(155, 139)
        Me.grpInclude.TabIndex = 42
        Me.grpInclude.Text = "Include"
        Me.grpInclude.Visible = False
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.optReportType)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(348, 21)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(157, 74)
        Me.UltraGroupBox2.TabIndex = 43
        Me.UltraGroupBox2.Text = "Report Type"
        '
        'TortenixBillingType1
        '
        Me.TortenixBillingType1.ActivityPlan = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.AdhocActivityPlanRequired = False
        Me.TortenixBillingType1.AdhocDateRangeRequired = False
        Me.TortenixBillingType1.AdhocYear = 0
        Me.TortenixBillingType1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixBillingType1.BillingPeriod = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.BillingPeriodType = "T"
        Me.TortenixBillingType1.BillingType = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.Location = New System.Drawing.Point(25, 30)
        Me.TortenixBillingType1.Name = "TortenixBillingType1"
        Me.TortenixBillingType1.PeriodYear = 0
        Me.TortenixBillingType1.Size = New System.Drawing.Size(403, 80)
        Me.TortenixBillingType1.TabIndex = 0
        UltraToolTipInfo1.ToolTipText = "Enter the date range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixBillingType1, UltraToolTipInfo1)
        '
        'gbxFilter
        '
        Me.gbxFilter.Controls.Add(Me.chkFilterByConsentDate4)
        Me.gbxFilter.Controls.Add(Me.chkFilterByConsentDate1)
        Me.gbxFilter.Controls.Add(Me.chkFilterByConsentDate3)
        Me.gbxFilter.Controls.Add(Me.chkFilterByConsentDate2)
        Me.gbxFilter.Location = New System.Drawing.Point(348, 98)
        Me.gbxFilter.Name = "gbxFilter"
        Me.gbxFilter.Size = New System.Drawing.Size(158, 116)
        Me.gbxFilter.TabIndex = 44
        Me.gbxFilter.Text = "Filters"
        '
        'chkFilterByConsentDate4
        '
        Me.chkFilterByConsentDate4.Location = New System.Drawing.Point(6, 87)
        Me.chkFilterByConsentDate4.Name = "chkFilterByConsentDate4"
        Me.chkFilterByConsentDate4.Size = New System.Drawing.Size(148, 20)
        Me.chkFilterByConsentDate4.TabIndex = 48
        Me.chkFilterByConsentDate4.Text = "Filter By Consent Date 4"
        UltraToolTipInfo2.ToolTipText = "Tick to Filter by Consent Date 4"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkFilterByConsentDate4, UltraToolTipInfo2)
        '
        'chkFilterByConsentDate1
        '
        Me.chkFilterByConsentDate1.Location = New System.Drawing.Point(6, 18)
        Me.chkFilterByConsentDate1.Name = "chkFilterByConsentDate1"
        Me.chkFilterByConsentDate1.Size = New System.Drawing.Size(148, 20)
        Me.chkFilterByConsentDate1.TabIndex = 45
        Me.chkFilterByConsentDate1.Text = "Filter By Consent Date 1"
        UltraToolTipInfo3.ToolTipText = "Tick to Filter by Consent Date 1"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkFilterByConsentDate1, UltraToolTipInfo3)
        '
        'chkFilterByConsentDate3
        '
        Me.chkFilterByConsentDate3.Location = New System.Drawing.Point(6, 64)
        Me.chkFilterByConsentDate3.Name = "chkFilterByConsentDate3"
        Me.chkFilterByConsentDate3.Size = New System.Drawing.Size(148, 20)
        Me.chkFilterByConsentDate3.TabIndex = 47
        Me.chkFilterByConsentDate3.Text = "Filter By Consent Date 3"
        UltraToolTipInfo4.ToolTipText = "Tick to Filter by Consent Date 3"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkFilterByConsentDate3, UltraToolTipInfo4)
        '
        'chkFilterByConsentDate2
        '
        Me.chkFilterByConsentDate2.Location = New System.Drawing.Point(6, 41)
        Me.chkFilterByConsentDate2.Name = "chkFilterByConsentDate2"
        Me.chkFilterByConsentDate2.Size = New System.Drawing.Size(148, 20)
        Me.chkFilterByConsentDate2.TabIndex = 46
        Me.chkFilterByConsentDate2.Text = "Filter By Consent Date 2"
        UltraToolTipInfo5.ToolTipText = "Tick to Filter by Consent Date 2"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkFilterByConsentDate2, UltraToolTipInfo5)
        '
        'chkIncludePupilNotes
        '
        Appearance1.TextHAlignAsString = "Left"
        Me.chkIncludePupilNotes.Appearance = Appearance1
        Me.chkIncludePupilNotes.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePupilNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludePupilNotes.Location = New System.Drawing.Point(150, 151)
        Me.chkIncludePupilNotes.Name = "chkIncludePupilNotes"
        Me.chkIncludePupilNotes.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludePupilNotes.TabIndex = 94
        Me.chkIncludePupilNotes.Text = "Include Pupil Notes"
        '
        'frmPrintPupilPayerConfirmation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(698, 578)
        Me.Name = "frmPrintPupilPayerConfirmation"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Pupil Payer Confirmation"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optInclude, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpInclude, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInclude.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        CType(Me.gbxFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxFilter.ResumeLayout(False)
        CType(Me.chkFilterByConsentDate4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFilterByConsentDate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFilterByConsentDate3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFilterByConsentDate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePupilNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TortenixBillingType1 As TortenixBillingType
    Friend WithEvents lblDebtorName As Label
    Friend WithEvents lbWarnings As ListBox
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optReportType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents grpInclude As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optInclude As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents gbxFilter As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkFilterByConsentDate4 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkFilterByConsentDate1 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkFilterByConsentDate3 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkFilterByConsentDate2 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludePupilNotes As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
