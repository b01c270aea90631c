<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalculateSchoolBilling
    Inherits frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lbWarnings As System.Windows.Forms.ListBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Include Subscription Paid Items", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select date range for billing", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include previously invoiced items on the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select what to include in report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.lbWarnings = New System.Windows.Forms.ListBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.chkDisplay = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TortenixBillingType1 = New TortenixBillingType()
        Me.chkIncludePrevInv = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.gbxInclude = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkInstrumentHire = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTuition = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.chkDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePrevInv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxInclude.SuspendLayout()
        CType(Me.chkInstrumentHire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTuition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Margin = New System.Windows.Forms.Padding(4)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(712, 316)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lbWarnings
        '
        Me.lbWarnings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbWarnings.HorizontalScrollbar = True
        Me.lbWarnings.Location = New System.Drawing.Point(0, 0)
        Me.lbWarnings.Name = "lbWarnings"
        Me.lbWarnings.Size = New System.Drawing.Size(712, 25)
        Me.InboxControlStyler1.SetStyleSettings(Me.lbWarnings, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lbWarnings.TabIndex = 53
        Me.lbWarnings.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkDisplay)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TortenixBillingType1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkIncludePrevInv)
        Me.SplitContainer1.Panel1.Controls.Add(Me.gbxInclude)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbWarnings)
        Me.SplitContainer1.Size = New System.Drawing.Size(712, 316)
        Me.SplitContainer1.SplitterDistance = 287
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.TabIndex = 55
        '
        'chkDisplay
        '
        Me.chkDisplay.BackColor = System.Drawing.Color.Transparent
        Me.chkDisplay.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkDisplay.Location = New System.Drawing.Point(386, 141)
        Me.chkDisplay.Name = "chkDisplay"
        Me.chkDisplay.Size = New System.Drawing.Size(125, 16)
        Me.chkDisplay.TabIndex = 60
        Me.chkDisplay.Text = "Display Report"
        UltraToolTipInfo1.ToolTipTextFormatted = "Tick to dispaly report"
        UltraToolTipInfo1.ToolTipTitle = "Include Subscription Paid Items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDisplay, UltraToolTipInfo1)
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
        Me.TortenixBillingType1.Location = New System.Drawing.Point(8, 11)
        Me.TortenixBillingType1.Margin = New System.Windows.Forms.Padding(4)
        Me.TortenixBillingType1.Name = "TortenixBillingType1"
        Me.TortenixBillingType1.PeriodYear = CType(0, Short)
        Me.TortenixBillingType1.Size = New System.Drawing.Size(313, 86)
        Me.TortenixBillingType1.TabIndex = 59
        UltraToolTipInfo2.ToolTipText = "Select date range for billing"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixBillingType1, UltraToolTipInfo2)
        '
        'chkIncludePrevInv
        '
        Me.chkIncludePrevInv.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePrevInv.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludePrevInv.Checked = True
        Me.chkIncludePrevInv.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludePrevInv.Location = New System.Drawing.Point(129, 141)
        Me.chkIncludePrevInv.Name = "chkIncludePrevInv"
        Me.chkIncludePrevInv.Size = New System.Drawing.Size(241, 20)
        Me.chkIncludePrevInv.TabIndex = 58
        Me.chkIncludePrevInv.Text = "Include Previously Invoiced Items in report"
        UltraToolTipInfo3.ToolTipText = "Tick to include previously invoiced items on the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludePrevInv, UltraToolTipInfo3)
        '
        'gbxInclude
        '
        Me.gbxInclude.Controls.Add(Me.chkInstrumentHire)
        Me.gbxInclude.Controls.Add(Me.chkTuition)
        Me.gbxInclude.Location = New System.Drawing.Point(380, 4)
        Me.gbxInclude.Name = "gbxInclude"
        Me.gbxInclude.Size = New System.Drawing.Size(333, 80)
        Me.gbxInclude.TabIndex = 56
        Me.gbxInclude.Text = "Include"
        UltraToolTipInfo4.ToolTipText = "Select what to include in report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxInclude, UltraToolTipInfo4)
        '
        'chkInstrumentHire
        '
        Me.chkInstrumentHire.Checked = True
        Me.chkInstrumentHire.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInstrumentHire.Location = New System.Drawing.Point(6, 45)
        Me.chkInstrumentHire.Name = "chkInstrumentHire"
        Me.chkInstrumentHire.Size = New System.Drawing.Size(150, 20)
        Me.chkInstrumentHire.TabIndex = 1
        Me.chkInstrumentHire.Text = "Resource Hire Billing"
        '
        'chkTuition
        '
        Me.chkTuition.Checked = True
        Me.chkTuition.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTuition.Location = New System.Drawing.Point(6, 19)
        Me.chkTuition.Name = "chkTuition"
        Me.chkTuition.Size = New System.Drawing.Size(106, 20)
        Me.chkTuition.TabIndex = 0
        Me.chkTuition.Text = "Tuition Billing"
        '
        'frmCalculateSchoolBilling
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(712, 505)
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "frmCalculateSchoolBilling"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Calculate and Print School Billing"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.chkDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePrevInv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxInclude.ResumeLayout(False)
        CType(Me.chkInstrumentHire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTuition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents gbxInclude As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkInstrumentHire As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTuition As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludePrevInv As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents TortenixBillingType1 As TortenixBillingType
    Friend WithEvents chkDisplay As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
