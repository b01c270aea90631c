<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintSchoolBilling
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
    Friend WithEvents chkIncludePrevInv As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitializeComponent()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include previously invoiced items", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show a detailed version of the report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the date range for the report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to only show Tuition Billing on the report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to only include Resource Billing on report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include both Tuition and Resource Billing", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include Both Billing Methods on the report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include Invoiced items on report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include Internal Bills on the report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkIncludePrevInv = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkShowDetail = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TortenixBillingType1 = New Tortenix.Dashboard.TortenixBillingType()
        Me.rdoIncludeSourceTuition = New System.Windows.Forms.RadioButton()
        Me.rdoIncludeSourceInstrument = New System.Windows.Forms.RadioButton()
        Me.rdoIncludeSourceAll = New System.Windows.Forms.RadioButton()
        Me.rdoBillingMethodBoth = New System.Windows.Forms.RadioButton()
        Me.rdoBillingMethodInvoiced = New System.Windows.Forms.RadioButton()
        Me.rdoBillingMethodInternal = New System.Windows.Forms.RadioButton()
        Me.gbxInclude = New Infragistics.Win.Misc.UltraGroupBox()
        Me.gbxBillingSource = New Infragistics.Win.Misc.UltraGroupBox()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePrevInv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxInclude.SuspendLayout()
        CType(Me.gbxBillingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxBillingSource.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxBillingSource)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkShowDetail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixBillingType1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxInclude)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludePrevInv)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 182)
        Me.frmBase_Fill_Panel.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(943, 389)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkIncludePrevInv
        '
        Me.chkIncludePrevInv.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePrevInv.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludePrevInv.Checked = True
        Me.chkIncludePrevInv.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludePrevInv.Location = New System.Drawing.Point(459, 53)
        Me.chkIncludePrevInv.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkIncludePrevInv.Name = "chkIncludePrevInv"
        Me.chkIncludePrevInv.Size = New System.Drawing.Size(293, 25)
        Me.chkIncludePrevInv.TabIndex = 62
        Me.chkIncludePrevInv.Text = "Include Previously Processed Items"
        UltraToolTipInfo9.ToolTipText = "Tick to include previously invoiced items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludePrevInv, UltraToolTipInfo9)
        '
        'chkShowDetail
        '
        Me.chkShowDetail.Location = New System.Drawing.Point(459, 21)
        Me.chkShowDetail.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkShowDetail.Name = "chkShowDetail"
        Me.chkShowDetail.Size = New System.Drawing.Size(117, 25)
        Me.chkShowDetail.TabIndex = 58
        Me.chkShowDetail.Text = "Show Detail"
        UltraToolTipInfo1.ToolTipText = "Tick to show a detailed version of the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkShowDetail, UltraToolTipInfo1)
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
        Me.TortenixBillingType1.Location = New System.Drawing.Point(12, 21)
        Me.TortenixBillingType1.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.TortenixBillingType1.Name = "TortenixBillingType1"
        Me.TortenixBillingType1.PeriodYear = 0
        Me.TortenixBillingType1.Size = New System.Drawing.Size(417, 110)
        Me.TortenixBillingType1.TabIndex = 63
        UltraToolTipInfo2.ToolTipText = "Enter the date range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixBillingType1, UltraToolTipInfo2)
        '
        'rdoIncludeSourceTuition
        '
        Me.rdoIncludeSourceTuition.AutoSize = True
        Me.rdoIncludeSourceTuition.Location = New System.Drawing.Point(8, 52)
        Me.rdoIncludeSourceTuition.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rdoIncludeSourceTuition.Name = "rdoIncludeSourceTuition"
        Me.rdoIncludeSourceTuition.Size = New System.Drawing.Size(113, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoIncludeSourceTuition, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoIncludeSourceTuition.TabIndex = 0
        Me.rdoIncludeSourceTuition.Text = "Tuition Billing"
        UltraToolTipInfo4.ToolTipText = "Tick to only show Tuition Billing on the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoIncludeSourceTuition, UltraToolTipInfo4)
        Me.rdoIncludeSourceTuition.UseVisualStyleBackColor = True
        '
        'rdoIncludeSourceInstrument
        '
        Me.rdoIncludeSourceInstrument.AutoSize = True
        Me.rdoIncludeSourceInstrument.Location = New System.Drawing.Point(8, 82)
        Me.rdoIncludeSourceInstrument.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rdoIncludeSourceInstrument.Name = "rdoIncludeSourceInstrument"
        Me.rdoIncludeSourceInstrument.Size = New System.Drawing.Size(131, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoIncludeSourceInstrument, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoIncludeSourceInstrument.TabIndex = 1
        Me.rdoIncludeSourceInstrument.Text = "Resource Billing"
        UltraToolTipInfo10.ToolTipText = "Tick to only include Resource Billing on report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoIncludeSourceInstrument, UltraToolTipInfo10)
        Me.rdoIncludeSourceInstrument.UseVisualStyleBackColor = True
        '
        'rdoIncludeSourceAll
        '
        Me.rdoIncludeSourceAll.AutoSize = True
        Me.rdoIncludeSourceAll.Checked = True
        Me.rdoIncludeSourceAll.Location = New System.Drawing.Point(8, 23)
        Me.rdoIncludeSourceAll.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rdoIncludeSourceAll.Name = "rdoIncludeSourceAll"
        Me.rdoIncludeSourceAll.Size = New System.Drawing.Size(58, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoIncludeSourceAll, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoIncludeSourceAll.TabIndex = 2
        Me.rdoIncludeSourceAll.TabStop = True
        Me.rdoIncludeSourceAll.Text = "Both"
        UltraToolTipInfo13.ToolTipText = "Tick to include both Tuition and Resource Billing"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoIncludeSourceAll, UltraToolTipInfo13)
        Me.rdoIncludeSourceAll.UseVisualStyleBackColor = True
        '
        'rdoBillingMethodBoth
        '
        Me.rdoBillingMethodBoth.AutoSize = True
        Me.rdoBillingMethodBoth.Checked = True
        Me.rdoBillingMethodBoth.Location = New System.Drawing.Point(8, 23)
        Me.rdoBillingMethodBoth.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rdoBillingMethodBoth.Name = "rdoBillingMethodBoth"
        Me.rdoBillingMethodBoth.Size = New System.Drawing.Size(58, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoBillingMethodBoth, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoBillingMethodBoth.TabIndex = 0
        Me.rdoBillingMethodBoth.TabStop = True
        Me.rdoBillingMethodBoth.Text = "Both"
        UltraToolTipInfo3.ToolTipText = "Tick to include Both Billing Methods on the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoBillingMethodBoth, UltraToolTipInfo3)
        Me.rdoBillingMethodBoth.UseVisualStyleBackColor = True
        '
        'rdoBillingMethodInvoiced
        '
        Me.rdoBillingMethodInvoiced.AutoSize = True
        Me.rdoBillingMethodInvoiced.Location = New System.Drawing.Point(8, 53)
        Me.rdoBillingMethodInvoiced.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rdoBillingMethodInvoiced.Name = "rdoBillingMethodInvoiced"
        Me.rdoBillingMethodInvoiced.Size = New System.Drawing.Size(81, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoBillingMethodInvoiced, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoBillingMethodInvoiced.TabIndex = 1
        Me.rdoBillingMethodInvoiced.Text = "Invoiced"
        UltraToolTipInfo5.ToolTipText = "Tick to include Invoiced items on report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoBillingMethodInvoiced, UltraToolTipInfo5)
        Me.rdoBillingMethodInvoiced.UseVisualStyleBackColor = True
        '
        'rdoBillingMethodInternal
        '
        Me.rdoBillingMethodInternal.AutoSize = True
        Me.rdoBillingMethodInternal.Location = New System.Drawing.Point(8, 82)
        Me.rdoBillingMethodInternal.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rdoBillingMethodInternal.Name = "rdoBillingMethodInternal"
        Me.rdoBillingMethodInternal.Size = New System.Drawing.Size(76, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoBillingMethodInternal, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoBillingMethodInternal.TabIndex = 2
        Me.rdoBillingMethodInternal.Text = "Internal"
        UltraToolTipInfo6.ToolTipText = "Tick to include Internal Bills on the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoBillingMethodInternal, UltraToolTipInfo6)
        Me.rdoBillingMethodInternal.UseVisualStyleBackColor = True
        '
        'gbxInclude
        '
        Me.gbxInclude.Controls.Add(Me.rdoBillingMethodInternal)
        Me.gbxInclude.Controls.Add(Me.rdoBillingMethodBoth)
        Me.gbxInclude.Controls.Add(Me.rdoBillingMethodInvoiced)
        Me.gbxInclude.Location = New System.Drawing.Point(664, 217)
        Me.gbxInclude.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gbxInclude.Name = "gbxInclude"
        Me.gbxInclude.Size = New System.Drawing.Size(181, 126)
        Me.gbxInclude.TabIndex = 61
        Me.gbxInclude.Text = "Billing Method"
        '
        'gbxBillingSource
        '
        Me.gbxBillingSource.Controls.Add(Me.rdoIncludeSourceAll)
        Me.gbxBillingSource.Controls.Add(Me.rdoIncludeSourceTuition)
        Me.gbxBillingSource.Controls.Add(Me.rdoIncludeSourceInstrument)
        Me.gbxBillingSource.Location = New System.Drawing.Point(168, 217)
        Me.gbxBillingSource.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gbxBillingSource.Name = "gbxBillingSource"
        Me.gbxBillingSource.Size = New System.Drawing.Size(488, 126)
        Me.gbxBillingSource.TabIndex = 64
        Me.gbxBillingSource.Text = "Include Billing Source"
        '
        'frmPrintSchoolBilling
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.ClientSize = New System.Drawing.Size(943, 602)
        Me.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Name = "frmPrintSchoolBilling"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print School Billing"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePrevInv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxInclude.ResumeLayout(False)
        Me.gbxInclude.PerformLayout()
        CType(Me.gbxBillingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxBillingSource.ResumeLayout(False)
        Me.gbxBillingSource.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TortenixBillingType1 As Tortenix.Dashboard.TortenixBillingType
    Friend WithEvents chkShowDetail As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents rdoIncludeSourceAll As RadioButton
    Friend WithEvents rdoIncludeSourceInstrument As RadioButton
    Friend WithEvents rdoIncludeSourceTuition As RadioButton
    Friend WithEvents rdoBillingMethodInternal As RadioButton
    Friend WithEvents rdoBillingMethodInvoiced As RadioButton
    Friend WithEvents rdoBillingMethodBoth As RadioButton
    Friend WithEvents gbxBillingSource As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbxInclude As Infragistics.Win.Misc.UltraGroupBox
End Class
