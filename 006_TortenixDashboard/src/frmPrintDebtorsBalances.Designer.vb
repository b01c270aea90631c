<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintDebtorsBalances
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
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Billing Type", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select which type of account the Debtor Balance is printed for", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Help or Stopped Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.pnlBillingType = New System.Windows.Forms.Panel()
        Me.optReportType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.dtpDateFrom = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBillingType.SuspendLayout()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDateFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpDateFrom)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.optReportType)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(659, 259)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblBillingType
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.lblBillingType.Appearance = Appearance3
        Me.lblBillingType.Location = New System.Drawing.Point(9, 6)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(100, 23)
        Me.lblBillingType.TabIndex = 4
        Me.lblBillingType.Text = "Billing Type:"
        UltraToolTipInfo1.ToolTipTextFormatted = "Select a Provision Type<br/>for this group.<br/>"
        UltraToolTipInfo1.ToolTipTitle = "Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblBillingType, UltraToolTipInfo1)
        '
        'cbxBillingType
        '
        Me.cbxBillingType.Location = New System.Drawing.Point(115, 3)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(189, 22)
        Me.cbxBillingType.TabIndex = 3
        UltraToolTipInfo2.ToolTipTextFormatted = "Select a Provision Type<br/>for this group.<br/>"
        UltraToolTipInfo2.ToolTipTitle = "Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo2)
        '
        'pnlBillingType
        '
        Me.pnlBillingType.Controls.Add(Me.cbxBillingType)
        Me.pnlBillingType.Controls.Add(Me.lblBillingType)
        Me.pnlBillingType.Location = New System.Drawing.Point(213, 52)
        Me.pnlBillingType.Name = "pnlBillingType"
        Me.pnlBillingType.Size = New System.Drawing.Size(361, 30)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlBillingType, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlBillingType.TabIndex = 5
        UltraToolTipInfo3.ToolTipText = "Select Billing Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.pnlBillingType, UltraToolTipInfo3)
        '
        'optReportType
        '
        Me.optReportType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optReportType.CheckedIndex = 0
        ValueListItem1.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem1.DataValue = "P"
        ValueListItem1.DisplayText = "Current Balances"
        ValueListItem2.DataValue = "Z"
        ValueListItem2.DisplayText = "Held or Stopped with Zero Balances or in Credit"
        ValueListItem3.DataValue = "H"
        ValueListItem3.DisplayText = "Held Debtors"
        ValueListItem4.DataValue = "C"
        ValueListItem4.DisplayText = "Closed Debtors"
        ValueListItem5.DataValue = "X"
        ValueListItem5.DisplayText = "Held or Stopped Transactions Since"
        Me.optReportType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5})
        Me.optReportType.ItemSpacingVertical = 20
        Me.optReportType.Location = New System.Drawing.Point(32, 48)
        Me.optReportType.Name = "optReportType"
        Me.optReportType.Size = New System.Drawing.Size(290, 196)
        Me.optReportType.TabIndex = 6
        Me.optReportType.Text = "Current Balances"
        UltraToolTipInfo4.ToolTipText = "Select which type of account the Debtor Balance is printed for"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optReportType, UltraToolTipInfo4)
        '
        'dtpDateFrom
        '
        Me.dtpDateFrom.Location = New System.Drawing.Point(244, 205)
        Me.dtpDateFrom.Name = "dtpDateFrom"
        Me.dtpDateFrom.Size = New System.Drawing.Size(105, 21)
        Me.dtpDateFrom.TabIndex = 7
        UltraToolTipInfo5.ToolTipText = "Enter Help or Stopped Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDateFrom, UltraToolTipInfo5)
        Me.dtpDateFrom.Visible = False
        '
        'frmPrintDebtorsBalances
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(659, 446)
        Me.Name = "frmPrintDebtorsBalances"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Debtors Balances"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBillingType.ResumeLayout(False)
        Me.pnlBillingType.PerformLayout()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDateFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblBillingType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents optReportType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents pnlBillingType As Panel
    Friend WithEvents dtpDateFrom As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
