<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintInvoices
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


    Friend WithEvents txtFrom As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblFrom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkPrintZeroValueInvoices As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents gbxReprintInvoicesNumberRange As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rdoReprintInvoices As System.Windows.Forms.RadioButton
    Friend WithEvents rdoNewInvoices As System.Windows.Forms.RadioButton
    Friend WithEvents gbxInclude As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optAccountType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblBillingType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents optDD As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents rdoTest As System.Windows.Forms.RadioButton

<System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Starting Invoice Number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Ending Invoice Number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Reprint Invocies", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Only Print New Invoices", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Billing Type", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Print a Blank Test Invoice", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkPrintZeroValueInvoices = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.gbxReprintInvoicesNumberRange = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtFrom = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblFrom = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTo = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoReprintInvoices = New System.Windows.Forms.RadioButton()
        Me.rdoNewInvoices = New System.Windows.Forms.RadioButton()
        Me.gbxInclude = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optDD = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optAccountType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoTest = New System.Windows.Forms.RadioButton()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintZeroValueInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxReprintInvoicesNumberRange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxReprintInvoicesNumberRange.SuspendLayout()
        CType(Me.txtFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxInclude.SuspendLayout()
        CType(Me.optDD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoTest)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxInclude)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxReprintInvoicesNumberRange)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoReprintInvoices)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoNewInvoices)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(565, 250)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkPrintZeroValueInvoices
        '
        Me.chkPrintZeroValueInvoices.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintZeroValueInvoices.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkPrintZeroValueInvoices.Location = New System.Drawing.Point(15, 146)
        Me.chkPrintZeroValueInvoices.Name = "chkPrintZeroValueInvoices"
        Me.chkPrintZeroValueInvoices.Size = New System.Drawing.Size(138, 24)
        Me.chkPrintZeroValueInvoices.TabIndex = 4
        Me.chkPrintZeroValueInvoices.Text = "Zero Value Invoices"
        '
        'gbxReprintInvoicesNumberRange
        '
        Me.gbxReprintInvoicesNumberRange.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbxReprintInvoicesNumberRange.Controls.Add(Me.txtFrom)
        Me.gbxReprintInvoicesNumberRange.Controls.Add(Me.txtTo)
        Me.gbxReprintInvoicesNumberRange.Controls.Add(Me.lblFrom)
        Me.gbxReprintInvoicesNumberRange.Controls.Add(Me.lblTo)
        Me.gbxReprintInvoicesNumberRange.Location = New System.Drawing.Point(36, 178)
        Me.gbxReprintInvoicesNumberRange.Name = "gbxReprintInvoicesNumberRange"
        Me.gbxReprintInvoicesNumberRange.Size = New System.Drawing.Size(304, 56)
        Me.gbxReprintInvoicesNumberRange.TabIndex = 36
        Me.gbxReprintInvoicesNumberRange.Text = "Reprint Invoices - Number Range"
        Me.gbxReprintInvoicesNumberRange.Visible = False
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(48, 24)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(72, 21)
        Me.txtFrom.TabIndex = 8
        Me.txtFrom.Text = "1"
        UltraToolTipInfo1.ToolTipText = "Enter Starting Invoice Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFrom, UltraToolTipInfo1)
        '
        'txtTo
        '
        Me.txtTo.Location = New System.Drawing.Point(176, 24)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(72, 21)
        Me.txtTo.TabIndex = 9
        Me.txtTo.Text = "999999"
        UltraToolTipInfo2.ToolTipText = "Enter Ending Invoice Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTo, UltraToolTipInfo2)
        '
        'lblFrom
        '
        Me.lblFrom.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFrom.Location = New System.Drawing.Point(8, 24)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(40, 23)
        Me.lblFrom.TabIndex = 1
        Me.lblFrom.Text = "From:"
        '
        'lblTo
        '
        Me.lblTo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTo.Location = New System.Drawing.Point(144, 24)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(24, 23)
        Me.lblTo.TabIndex = 0
        Me.lblTo.Text = "To:"
        '
        'rdoReprintInvoices
        '
        Me.rdoReprintInvoices.BackColor = System.Drawing.Color.Transparent
        Me.rdoReprintInvoices.Location = New System.Drawing.Point(100, 58)
        Me.rdoReprintInvoices.Name = "rdoReprintInvoices"
        Me.rdoReprintInvoices.Size = New System.Drawing.Size(104, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoReprintInvoices, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoReprintInvoices.TabIndex = 2
        Me.rdoReprintInvoices.Text = "Reprint Invoices"
        UltraToolTipInfo3.ToolTipText = "Reprint Invocies"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoReprintInvoices, UltraToolTipInfo3)
        Me.rdoReprintInvoices.UseVisualStyleBackColor = False
        '
        'rdoNewInvoices
        '
        Me.rdoNewInvoices.BackColor = System.Drawing.Color.Transparent
        Me.rdoNewInvoices.Checked = True
        Me.rdoNewInvoices.Location = New System.Drawing.Point(100, 30)
        Me.rdoNewInvoices.Name = "rdoNewInvoices"
        Me.rdoNewInvoices.Size = New System.Drawing.Size(104, 25)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoNewInvoices, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoNewInvoices.TabIndex = 1
        Me.rdoNewInvoices.TabStop = True
        Me.rdoNewInvoices.Text = "New Invoices"
        UltraToolTipInfo4.ToolTipText = "Only Print New Invoices"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoNewInvoices, UltraToolTipInfo4)
        Me.rdoNewInvoices.UseVisualStyleBackColor = False
        '
        'gbxInclude
        '
        Me.gbxInclude.Controls.Add(Me.optDD)
        Me.gbxInclude.Controls.Add(Me.optAccountType)
        Me.gbxInclude.Controls.Add(Me.chkPrintZeroValueInvoices)
        Me.gbxInclude.Location = New System.Drawing.Point(346, 11)
        Me.gbxInclude.Name = "gbxInclude"
        Me.gbxInclude.Size = New System.Drawing.Size(178, 223)
        Me.gbxInclude.TabIndex = 111
        Me.gbxInclude.Text = "Include"
        '
        'optDD
        '
        Me.optDD.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optDD.CheckedIndex = 0
        ValueListItem1.DataValue = "N"
        ValueListItem1.DisplayText = "Not paid by Direct Debit"
        ValueListItem2.DataValue = "D"
        ValueListItem2.DisplayText = "Paid by Direct Debit"
        Me.optDD.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optDD.ItemSpacingHorizontal = 8
        Me.optDD.ItemSpacingVertical = 8
        Me.optDD.Location = New System.Drawing.Point(15, 85)
        Me.optDD.Name = "optDD"
        Me.optDD.Size = New System.Drawing.Size(157, 46)
        Me.optDD.TabIndex = 109
        Me.optDD.Text = "Not paid by Direct Debit"
        '
        'optAccountType
        '
        Me.optAccountType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optAccountType.CheckedIndex = 0
        ValueListItem3.DataValue = "P"
        ValueListItem3.DisplayText = "Pupil Payers"
        ValueListItem4.DataValue = "S"
        ValueListItem4.DisplayText = "Schools"
        Me.optAccountType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.optAccountType.ItemSpacingHorizontal = 8
        Me.optAccountType.ItemSpacingVertical = 8
        Me.optAccountType.Location = New System.Drawing.Point(15, 19)
        Me.optAccountType.Name = "optAccountType"
        Me.optAccountType.Size = New System.Drawing.Size(94, 46)
        Me.optAccountType.TabIndex = 107
        Me.optAccountType.Text = "Pupil Payers"
        '
        'cbxBillingType
        '
        Me.cbxBillingType.Location = New System.Drawing.Point(100, 135)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(222, 22)
        Me.cbxBillingType.TabIndex = 112
        UltraToolTipInfo5.ToolTipText = "Select relevant Billing Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo5)
        '
        'lblBillingType
        '
        Me.lblBillingType.Location = New System.Drawing.Point(28, 138)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(74, 23)
        Me.lblBillingType.TabIndex = 113
        Me.lblBillingType.Text = "Billing Type:"
        '
        'rdoTest
        '
        Me.rdoTest.AutoSize = True
        Me.rdoTest.BackColor = System.Drawing.Color.Transparent
        Me.rdoTest.Location = New System.Drawing.Point(100, 88)
        Me.rdoTest.Name = "rdoTest"
        Me.rdoTest.Size = New System.Drawing.Size(119, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoTest, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoTest.TabIndex = 114
        Me.rdoTest.TabStop = True
        Me.rdoTest.Text = "Test Invoice Layout"
        UltraToolTipInfo6.ToolTipText = "Print a Blank Test Invoice"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoTest, UltraToolTipInfo6)
        Me.rdoTest.UseVisualStyleBackColor = False
        '
        'frmPrintInvoices
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(565, 439)
        Me.Name = "frmPrintInvoices"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Invoices"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintZeroValueInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxReprintInvoicesNumberRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxReprintInvoicesNumberRange.ResumeLayout(False)
        Me.gbxReprintInvoicesNumberRange.PerformLayout()
        CType(Me.txtFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxInclude.ResumeLayout(False)
        CType(Me.optDD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
