<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintIncomeAnalysis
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
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("show totals for each School or Payer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Show totals by Ledger Code", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Show totals by Department", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Show totals for each type of Activity", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Show totals by Area", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Include separate sections for each related charge category or funding", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the source of the income to include", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Include a line on the report for each customer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the date range for the report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box to create a report with sections for each Billing Period", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the source of the income to include", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.gbxReportBy = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rdoCustomer = New System.Windows.Forms.RadioButton()
        Me.rdoLedgerCode = New System.Windows.Forms.RadioButton()
        Me.rdoDepartment = New System.Windows.Forms.RadioButton()
        Me.rdoAccountType = New System.Windows.Forms.RadioButton()
        Me.rdoArea = New System.Windows.Forms.RadioButton()
        Me.gbxInclude = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkIncludeFunding = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.optInclude = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.chkIncludeCustomer = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TortenixBillingType1 = New TortenixBillingType()
        Me.chkByBillingPeriod = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.optDateType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbxFilterBy = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxReportBy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxReportBy.SuspendLayout()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxInclude.SuspendLayout()
        CType(Me.chkIncludeFunding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkByBillingPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDateType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxFilterBy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxFilterBy.SuspendLayout()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxFilterBy)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkByBillingPeriod)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixBillingType1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxInclude)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxReportBy)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(728, 240)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'gbxReportBy
        '
        Me.gbxReportBy.Controls.Add(Me.rdoCustomer)
        Me.gbxReportBy.Controls.Add(Me.rdoLedgerCode)
        Me.gbxReportBy.Controls.Add(Me.rdoDepartment)
        Me.gbxReportBy.Controls.Add(Me.rdoAccountType)
        Me.gbxReportBy.Controls.Add(Me.rdoArea)
        Me.gbxReportBy.Location = New System.Drawing.Point(537, 36)
        Me.gbxReportBy.Name = "gbxReportBy"
        Me.gbxReportBy.Size = New System.Drawing.Size(122, 164)
        Me.gbxReportBy.TabIndex = 56
        Me.gbxReportBy.Text = "Income By"
        '
        'rdoCustomer
        '
        Me.rdoCustomer.AutoSize = True
        Me.rdoCustomer.Location = New System.Drawing.Point(6, 73)
        Me.rdoCustomer.Name = "rdoCustomer"
        Me.rdoCustomer.Size = New System.Drawing.Size(100, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCustomer, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCustomer.TabIndex = 65
        Me.rdoCustomer.Text = "School or Payer"
        UltraToolTipInfo2.ToolTipText = "show totals for each School or Payer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCustomer, UltraToolTipInfo2)
        Me.rdoCustomer.UseVisualStyleBackColor = True
        '
        'rdoLedgerCode
        '
        Me.rdoLedgerCode.AutoSize = True
        Me.rdoLedgerCode.Checked = True
        Me.rdoLedgerCode.Location = New System.Drawing.Point(6, 25)
        Me.rdoLedgerCode.Name = "rdoLedgerCode"
        Me.rdoLedgerCode.Size = New System.Drawing.Size(86, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoLedgerCode, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoLedgerCode.TabIndex = 61
        Me.rdoLedgerCode.TabStop = True
        Me.rdoLedgerCode.Text = "Ledger Code"
        UltraToolTipInfo3.ToolTipText = "Show totals by Ledger Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoLedgerCode, UltraToolTipInfo3)
        Me.rdoLedgerCode.UseVisualStyleBackColor = True
        '
        'rdoDepartment
        '
        Me.rdoDepartment.AutoSize = True
        Me.rdoDepartment.Location = New System.Drawing.Point(6, 97)
        Me.rdoDepartment.Name = "rdoDepartment"
        Me.rdoDepartment.Size = New System.Drawing.Size(80, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDepartment, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDepartment.TabIndex = 64
        Me.rdoDepartment.Text = "Department"
        UltraToolTipInfo4.ToolTipText = "Show totals by Department"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoDepartment, UltraToolTipInfo4)
        Me.rdoDepartment.UseVisualStyleBackColor = True
        '
        'rdoAccountType
        '
        Me.rdoAccountType.AutoSize = True
        Me.rdoAccountType.Location = New System.Drawing.Point(6, 49)
        Me.rdoAccountType.Name = "rdoAccountType"
        Me.rdoAccountType.Size = New System.Drawing.Size(91, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoAccountType, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoAccountType.TabIndex = 62
        Me.rdoAccountType.Text = "Activity Group"
        UltraToolTipInfo5.ToolTipText = "Show totals for each type of Activity"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoAccountType, UltraToolTipInfo5)
        Me.rdoAccountType.UseVisualStyleBackColor = True
        '
        'rdoArea
        '
        Me.rdoArea.AutoSize = True
        Me.rdoArea.Location = New System.Drawing.Point(6, 121)
        Me.rdoArea.Name = "rdoArea"
        Me.rdoArea.Size = New System.Drawing.Size(47, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoArea, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoArea.TabIndex = 63
        Me.rdoArea.Text = "Area"
        UltraToolTipInfo6.ToolTipText = "Show totals by Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoArea, UltraToolTipInfo6)
        Me.rdoArea.UseVisualStyleBackColor = True
        '
        'gbxInclude
        '
        Me.gbxInclude.Controls.Add(Me.chkIncludeFunding)
        Me.gbxInclude.Controls.Add(Me.optInclude)
        Me.gbxInclude.Controls.Add(Me.chkIncludeCustomer)
        Me.gbxInclude.Location = New System.Drawing.Point(364, 36)
        Me.gbxInclude.Name = "gbxInclude"
        Me.gbxInclude.Size = New System.Drawing.Size(167, 164)
        Me.gbxInclude.TabIndex = 57
        Me.gbxInclude.Text = "Include"
        '
        'chkIncludeFunding
        '
        Me.chkIncludeFunding.Location = New System.Drawing.Point(6, 134)
        Me.chkIncludeFunding.Name = "chkIncludeFunding"
        Me.chkIncludeFunding.Size = New System.Drawing.Size(155, 20)
        Me.chkIncludeFunding.TabIndex = 60
        Me.chkIncludeFunding.Text = "Include Charge Category"
        UltraToolTipInfo7.ToolTipText = "Include separate sections for each related charge category or funding"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeFunding, UltraToolTipInfo7)
        '
        'optInclude
        '
        Me.optInclude.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optInclude.CheckedIndex = 0
        ValueListItem1.DataValue = "P"
        ValueListItem1.DisplayText = "Payer Income"
        ValueListItem2.DataValue = "S"
        ValueListItem2.DisplayText = "School Income"
        ValueListItem3.DataValue = "B"
        ValueListItem3.DisplayText = "School & Payer Income"
        Me.optInclude.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optInclude.ItemSpacingHorizontal = 8
        Me.optInclude.ItemSpacingVertical = 8
        Me.optInclude.Location = New System.Drawing.Point(6, 23)
        Me.optInclude.Name = "optInclude"
        Me.optInclude.Size = New System.Drawing.Size(140, 79)
        Me.optInclude.TabIndex = 1
        Me.optInclude.Text = "Payer Income"
        UltraToolTipInfo10.ToolTipText = "Select the source of the income to include"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optInclude, UltraToolTipInfo10)
        '
        'chkIncludeCustomer
        '
        Me.chkIncludeCustomer.Location = New System.Drawing.Point(6, 108)
        Me.chkIncludeCustomer.Name = "chkIncludeCustomer"
        Me.chkIncludeCustomer.Size = New System.Drawing.Size(120, 20)
        Me.chkIncludeCustomer.TabIndex = 59
        Me.chkIncludeCustomer.Text = "Include Customer"
        UltraToolTipInfo8.ToolTipText = "Include a line on the report for each customer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeCustomer, UltraToolTipInfo8)
        '
        'TortenixBillingType1
        '
        Me.TortenixBillingType1.ActivityPlan = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.AdhocActivityPlanRequired = False
        Me.TortenixBillingType1.AdhocDateRangeRequired = False
        Me.TortenixBillingType1.AdhocYear = CType(0, Short)
        Me.TortenixBillingType1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixBillingType1.BillingPeriod = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.BillingPeriodType = "T"
        Me.TortenixBillingType1.BillingType = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.Location = New System.Drawing.Point(28, 90)
        Me.TortenixBillingType1.Name = "TortenixBillingType1"
        Me.TortenixBillingType1.PeriodYear = CType(0, Short)
        Me.TortenixBillingType1.Size = New System.Drawing.Size(313, 87)
        Me.TortenixBillingType1.TabIndex = 58
        UltraToolTipInfo1.ToolTipText = "Select the date range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixBillingType1, UltraToolTipInfo1)
        '
        'chkByBillingPeriod
        '
        Me.chkByBillingPeriod.Location = New System.Drawing.Point(92, 185)
        Me.chkByBillingPeriod.Name = "chkByBillingPeriod"
        Me.chkByBillingPeriod.Size = New System.Drawing.Size(191, 20)
        Me.chkByBillingPeriod.TabIndex = 60
        Me.chkByBillingPeriod.Text = "Order by Billing Period"
        UltraToolTipInfo9.ToolTipText = "Tick this box to create a report with sections for each Billing Period"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkByBillingPeriod, UltraToolTipInfo9)
        Me.chkByBillingPeriod.Visible = False
        '
        'optDateType
        '
        Me.optDateType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optDateType.CheckedIndex = 0
        ValueListItem4.DataValue = "B"c
        ValueListItem4.DisplayText = "Billing Period"
        ValueListItem5.DataValue = "D"c
        ValueListItem5.DisplayText = "Date Range"
        Me.optDateType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5})
        Me.optDateType.ItemSpacingHorizontal = 8
        Me.optDateType.ItemSpacingVertical = 8
        Me.optDateType.Location = New System.Drawing.Point(6, 18)
        Me.optDateType.Name = "optDateType"
        Me.optDateType.Size = New System.Drawing.Size(109, 43)
        Me.optDateType.TabIndex = 61
        Me.optDateType.Text = "Billing Period"
        UltraToolTipInfo17.ToolTipText = "Select the source of the income to include"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optDateType, UltraToolTipInfo17)
        '
        'gbxFilterBy
        '
        Me.gbxFilterBy.Controls.Add(Me.optDateType)
        Me.gbxFilterBy.Location = New System.Drawing.Point(28, 15)
        Me.gbxFilterBy.Name = "gbxFilterBy"
        Me.gbxFilterBy.Size = New System.Drawing.Size(121, 66)
        Me.gbxFilterBy.TabIndex = 62
        Me.gbxFilterBy.Text = "Filter By"
        '
        'lblFromDate
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblFromDate.Appearance = Appearance2
        Me.lblFromDate.Location = New System.Drawing.Point(165, 31)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(40, 17)
        Me.lblFromDate.TabIndex = 63
        Me.lblFromDate.Text = "From:"
        '
        'lblToDate
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.lblToDate.Appearance = Appearance3
        Me.lblToDate.Location = New System.Drawing.Point(165, 58)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(40, 17)
        Me.lblToDate.TabIndex = 65
        Me.lblToDate.Text = "To:"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Location = New System.Drawing.Point(211, 27)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(87, 21)
        Me.dtpFromDate.TabIndex = 67
        '
        'dtpToDate
        '
        Me.dtpToDate.Location = New System.Drawing.Point(211, 54)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(87, 21)
        Me.dtpToDate.TabIndex = 68
        '
        'frmPrintIncomeAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(728, 429)
        Me.Name = "frmPrintIncomeAnalysis"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Income Analysis"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxReportBy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxReportBy.ResumeLayout(False)
        Me.gbxReportBy.PerformLayout()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxInclude.ResumeLayout(False)
        CType(Me.chkIncludeFunding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optInclude, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkByBillingPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDateType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxFilterBy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxFilterBy.ResumeLayout(False)
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxReportBy As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbxInclude As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optInclude As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents TortenixBillingType1 As Tortenix.Dashboard.TortenixBillingType
    Friend WithEvents chkIncludeCustomer As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkByBillingPeriod As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents rdoCustomer As System.Windows.Forms.RadioButton
    Friend WithEvents rdoLedgerCode As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDepartment As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAccountType As System.Windows.Forms.RadioButton
    Friend WithEvents rdoArea As System.Windows.Forms.RadioButton
    Friend WithEvents chkIncludeFunding As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents optDateType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents gbxFilterBy As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents dtpToDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblToDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
End Class
