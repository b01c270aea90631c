<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintDirectDebitDebtors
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

    Friend WithEvents TortenixBillingType1 As Tortenix.Dashboard.TortenixBillingType
    Friend WithEvents rdoInValidDebtors As System.Windows.Forms.RadioButton
    Friend WithEvents rdoValidDebtors As System.Windows.Forms.RadioButton
    Friend WithEvents rdoLetters As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select billing dates", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintDirectDebitDebtors))
        Me.TortenixBillingType1 = New Tortenix.Dashboard.TortenixBillingType()
        Me.rdoValidDebtors = New System.Windows.Forms.RadioButton()
        Me.rdoInValidDebtors = New System.Windows.Forms.RadioButton()
        Me.rdoLetters = New System.Windows.Forms.RadioButton()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoLetters)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoInValidDebtors)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoValidDebtors)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixBillingType1)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(654, 221)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'TortenixBillingType1
        '
        Me.TortenixBillingType1.ActivityPlan = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.AdhocActivityPlanRequired = False
        Me.TortenixBillingType1.AdhocDateRangeRequired = False
        Me.TortenixBillingType1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixBillingType1.BillingPeriod = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.BillingPeriodType = "T"
        Me.TortenixBillingType1.BillingType = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.Location = New System.Drawing.Point(38, 23)
        Me.TortenixBillingType1.Name = "TortenixBillingType1"
        Me.TortenixBillingType1.PeriodYear = 0
        Me.TortenixBillingType1.Size = New System.Drawing.Size(313, 89)
        Me.TortenixBillingType1.TabIndex = 63
        UltraToolTipInfo1.ToolTipText = "Select billing dates"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixBillingType1, UltraToolTipInfo1)
        '
        'rdoValidDebtors
        '
        Me.rdoValidDebtors.AutoSize = True
        Me.rdoValidDebtors.Checked = True
        Me.rdoValidDebtors.Location = New System.Drawing.Point(159, 119)
        Me.rdoValidDebtors.Name = "rdoValidDebtors"
        Me.rdoValidDebtors.Size = New System.Drawing.Size(362, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoValidDebtors, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoValidDebtors.TabIndex = 64
        Me.rdoValidDebtors.TabStop = True
        Me.rdoValidDebtors.Text = "List Direct Debit Payers with Current Tuition, Hire or Group memberships"
        UltraToolTipInfo2.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo3.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoValidDebtors, UltraToolTipInfo2)
        Me.rdoValidDebtors.UseVisualStyleBackColor = True
        '
        'rdoInValidDebtors
        '
        Me.rdoInValidDebtors.AutoSize = True
        Me.rdoInValidDebtors.Location = New System.Drawing.Point(159, 185)
        Me.rdoInValidDebtors.Name = "rdoInValidDebtors"
        Me.rdoInValidDebtors.Size = New System.Drawing.Size(402, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoInValidDebtors, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoInValidDebtors.TabIndex = 65
        Me.rdoInValidDebtors.Text = "List  Direct Debit Payers with with no Current Tuition, Hire or Group memberships"
        UltraToolTipInfo3.ToolTipTextFormatted = "Produce a list of debtors currently marked as paying by Direct debit<br/>" & 
            "but do not have any current associated Tuition, Hire or Group&edsp;<br/>" & 
            "membership details.<br/>"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoInValidDebtors, UltraToolTipInfo3)
        Me.rdoInValidDebtors.UseVisualStyleBackColor = True
        '
        'rdoLetters
        '
        Me.rdoLetters.AutoSize = True
        Me.rdoLetters.Location = New System.Drawing.Point(159, 152)
        Me.rdoLetters.Name = "rdoLetters"
        Me.rdoLetters.Size = New System.Drawing.Size(386, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoLetters, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoLetters.TabIndex = 66
        Me.rdoLetters.Text = "Write to  Direct Debit Payers with Current Tuition, Hire or Group memberships"
        UltraToolTipInfo4.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo1.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoLetters, UltraToolTipInfo4)
        Me.rdoLetters.UseVisualStyleBackColor = True
        '
        'frmPrintDirectDebitDebtors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(654, 405)
        Me.Name = "frmPrintDirectDebitDebtors"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Direct Debit Payers"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
