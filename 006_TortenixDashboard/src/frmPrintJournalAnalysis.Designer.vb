<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintJournalAnalysis
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents dtpToDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblToDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rdoByLedgerCode As System.Windows.Forms.RadioButton
    Friend WithEvents rdoByCreditReason As System.Windows.Forms.RadioButton

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter To Date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter From Date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick Items to include on the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.dtpToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoByLedgerCode = New System.Windows.Forms.RadioButton()
        Me.rdoByCreditReason = New System.Windows.Forms.RadioButton()
        Me.gbxInclude = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optAccountType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxInclude.SuspendLayout()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxInclude)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoByCreditReason)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoByLedgerCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpToDate)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(570, 286)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'dtpToDate
        '
        Me.dtpToDate.Location = New System.Drawing.Point(206, 64)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(88, 21)
        Me.dtpToDate.TabIndex = 40
        UltraToolTipInfo1.ToolTipText = "Enter To Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpToDate, UltraToolTipInfo1)
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Location = New System.Drawing.Point(81, 64)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(88, 21)
        Me.dtpFromDate.TabIndex = 39
        UltraToolTipInfo2.ToolTipText = "Enter From Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpFromDate, UltraToolTipInfo2)
        '
        'lblToDate
        '
        Me.lblToDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblToDate.Location = New System.Drawing.Point(176, 68)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(24, 23)
        Me.lblToDate.TabIndex = 38
        Me.lblToDate.Text = "To"
        '
        'lblFromDate
        '
        Me.lblFromDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromDate.Location = New System.Drawing.Point(10, 68)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(65, 23)
        Me.lblFromDate.TabIndex = 37
        Me.lblFromDate.Text = "From Date"
        '
        'rdoByLedgerCode
        '
        Me.rdoByLedgerCode.BackColor = System.Drawing.Color.Transparent
        Me.rdoByLedgerCode.Location = New System.Drawing.Point(44, 138)
        Me.rdoByLedgerCode.Name = "rdoByLedgerCode"
        Me.rdoByLedgerCode.Size = New System.Drawing.Size(210, 25)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByLedgerCode, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoByLedgerCode.TabIndex = 44
        Me.rdoByLedgerCode.Text = "Analyse By Ledger Code"
        Me.rdoByLedgerCode.UseVisualStyleBackColor = False
        '
        'rdoByCreditReason
        '
        Me.rdoByCreditReason.BackColor = System.Drawing.Color.Transparent
        Me.rdoByCreditReason.Checked = True
        Me.rdoByCreditReason.Location = New System.Drawing.Point(44, 118)
        Me.rdoByCreditReason.Name = "rdoByCreditReason"
        Me.rdoByCreditReason.Size = New System.Drawing.Size(210, 23)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByCreditReason, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoByCreditReason.TabIndex = 43
        Me.rdoByCreditReason.TabStop = True
        Me.rdoByCreditReason.Text = "Analyse By Credit Reason"
        Me.rdoByCreditReason.UseVisualStyleBackColor = False
        '
        'gbxInclude
        '
        Me.gbxInclude.Controls.Add(Me.optAccountType)
        Me.gbxInclude.Location = New System.Drawing.Point(339, 25)
        Me.gbxInclude.Name = "gbxInclude"
        Me.gbxInclude.Size = New System.Drawing.Size(191, 116)
        Me.gbxInclude.TabIndex = 109
        Me.gbxInclude.Text = "Include"
        '
        'optAccountType
        '
        Me.optAccountType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optAccountType.CheckedIndex = 0
        ValueListItem1.DataValue = CType(0, Byte)
        ValueListItem1.DisplayText = "All"
        ValueListItem2.DataValue = CType(3, Byte)
        ValueListItem2.DisplayText = "Individuals"
        ValueListItem3.DataValue = CType(4, Byte)
        ValueListItem3.DisplayText = "Organisations"
        ValueListItem4.DataValue = CType(1, Byte)
        ValueListItem4.DisplayText = "Schools"
        Me.optAccountType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.optAccountType.ItemSpacingHorizontal = 8
        Me.optAccountType.ItemSpacingVertical = 8
        Me.optAccountType.Location = New System.Drawing.Point(16, 18)
        Me.optAccountType.Name = "optAccountType"
        Me.optAccountType.Size = New System.Drawing.Size(105, 92)
        Me.optAccountType.TabIndex = 107
        Me.optAccountType.Text = "All"
        UltraToolTipInfo3.ToolTipText = "Tick Items to include on the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optAccountType, UltraToolTipInfo3)
        '
        'frmPrintJournalAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(570, 475)
        Me.Name = "frmPrintJournalAnalysis"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Journal Analysis"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxInclude.ResumeLayout(False)
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gbxInclude As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optAccountType As Infragistics.Win.UltraWinEditors.UltraOptionSet
End Class
