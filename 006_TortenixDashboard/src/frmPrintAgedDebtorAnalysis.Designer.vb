<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintAgedDebtorAnalysis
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
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select who you wish to include in this report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include Direct Debit Payers", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Me.optAccountType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbxInclude = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkIncludeDDCustomers = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxInclude.SuspendLayout()
        CType(Me.chkIncludeDDCustomers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludeDDCustomers)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxInclude)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(634, 231)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'optAccountType
        '
        Me.optAccountType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optAccountType.CheckedIndex = 0
        ValueListItem8.DataValue = "A"
        ValueListItem8.DisplayText = "All"
        ValueListItem1.DataValue = "P"
        ValueListItem1.DisplayText = "Individuals"
        ValueListItem7.DataValue = "O"
        ValueListItem7.DisplayText = "Organisations"
        ValueListItem9.DataValue = "S"
        ValueListItem9.DisplayText = "Schools"
        Me.optAccountType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem8, ValueListItem1, ValueListItem7, ValueListItem9})
        Me.optAccountType.ItemSpacingHorizontal = 8
        Me.optAccountType.ItemSpacingVertical = 8
        Me.optAccountType.Location = New System.Drawing.Point(16, 18)
        Me.optAccountType.Name = "optAccountType"
        Me.optAccountType.Size = New System.Drawing.Size(105, 92)
        Me.optAccountType.TabIndex = 107
        Me.optAccountType.Text = "All"
        UltraToolTipInfo1.ToolTipText = "Select who you wish to include in this report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optAccountType, UltraToolTipInfo1)
        '
        'gbxInclude
        '
        Me.gbxInclude.Controls.Add(Me.optAccountType)
        Me.gbxInclude.Location = New System.Drawing.Point(60, 20)
        Me.gbxInclude.Name = "gbxInclude"
        Me.gbxInclude.Size = New System.Drawing.Size(191, 116)
        Me.gbxInclude.TabIndex = 108
        Me.gbxInclude.Text = "Include"
        '
        'chkIncludeDDCustomers
        '
        Me.chkIncludeDDCustomers.Location = New System.Drawing.Point(282, 48)
        Me.chkIncludeDDCustomers.Name = "chkIncludeDDCustomers"
        Me.chkIncludeDDCustomers.Size = New System.Drawing.Size(217, 20)
        Me.chkIncludeDDCustomers.TabIndex = 109
        Me.chkIncludeDDCustomers.Text = "Include DD Customers"
        UltraToolTipInfo5.ToolTipText = "Tick to include Direct Debit Payers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeDDCustomers, UltraToolTipInfo5)
        '
        'cbxBillingType
        '
        Me.cbxBillingType.Location = New System.Drawing.Point(350, 85)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(189, 22)
        Me.cbxBillingType.TabIndex = 110
        UltraToolTipInfo6.ToolTipTextFormatted = "Select a Provision Type<br/>for this group.<br/>"
        UltraToolTipInfo6.ToolTipTitle = "Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo6)
        '
        'lblBillingType
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblBillingType.Appearance = Appearance1
        Me.lblBillingType.Location = New System.Drawing.Point(257, 88)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(84, 23)
        Me.lblBillingType.TabIndex = 111
        Me.lblBillingType.Text = "Billing Type:"
        UltraToolTipInfo7.ToolTipTextFormatted = "Select a Provision Type<br/>for this group.<br/>"
        UltraToolTipInfo7.ToolTipTitle = "Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblBillingType, UltraToolTipInfo7)
        '
        'frmPrintAgedDebtorAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(634, 420)
        Me.Name = "frmPrintAgedDebtorAnalysis"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Aged Debtor Analysis"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxInclude.ResumeLayout(False)
        CType(Me.chkIncludeDDCustomers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxInclude As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optAccountType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents chkIncludeDDCustomers As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblBillingType As Infragistics.Win.Misc.UltraLabel

End Class
