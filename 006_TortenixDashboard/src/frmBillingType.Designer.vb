<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBillingType
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblBillingTypeDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBillingTypeDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblPeriodType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboPeriodType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblNoOfSessions As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numNoOfSessions As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblNoOfMonths As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numNoOfMonths As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblNotifySessionNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numNotifySessionNo As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblInvoiceSessionNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numInvoiceSessionNo As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblProvisionType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxProvisionType As Infragistics.Win.UltraWinGrid.UltraCombo

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the billing type.", Infragistics.Win.ToolTipImage.[Default], "Billing Types", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the period type.", Infragistics.Win.ToolTipImage.[Default], "Billing Types", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the no of sessions.", Infragistics.Win.ToolTipImage.[Default], "Billing Types", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the no of months.", Infragistics.Win.ToolTipImage.[Default], "Billing Types", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the notify at session.", Infragistics.Win.ToolTipImage.[Default], "Billing Types", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the invoice at session.", Infragistics.Win.ToolTipImage.[Default], "Billing Types", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the provision type.", Infragistics.Win.ToolTipImage.[Default], "Billing Types", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblBillingTypeDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtBillingTypeDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblPeriodType = New Infragistics.Win.Misc.UltraLabel
        Me.cboPeriodType = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblNoOfSessions = New Infragistics.Win.Misc.UltraLabel
        Me.numNoOfSessions = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblNoOfMonths = New Infragistics.Win.Misc.UltraLabel
        Me.numNoOfMonths = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblNotifySessionNo = New Infragistics.Win.Misc.UltraLabel
        Me.numNotifySessionNo = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblInvoiceSessionNo = New Infragistics.Win.Misc.UltraLabel
        Me.numInvoiceSessionNo = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblProvisionType = New Infragistics.Win.Misc.UltraLabel
        Me.cbxProvisionType = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillingTypeDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPeriodType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNoOfSessions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNoOfMonths, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNotifySessionNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numInvoiceSessionNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBillingTypeDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtBillingTypeDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblPeriodType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cboPeriodType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNoOfSessions)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numNoOfSessions)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNoOfMonths)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numNoOfMonths)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNotifySessionNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numNotifySessionNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceSessionNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numInvoiceSessionNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProvisionType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxProvisionType)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 244)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Billing Type"
        '
        'lblBillingTypeDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblBillingTypeDsc.Appearance = Appearance1
        Me.lblBillingTypeDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblBillingTypeDsc.Name = "lblBillingTypeDsc"
        Me.lblBillingTypeDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblBillingTypeDsc.TabIndex = 10
        Me.lblBillingTypeDsc.Text = "Billing Type:"
        '
        'txtBillingTypeDsc
        '
        Me.txtBillingTypeDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtBillingTypeDsc.MaxLength = 50
        Me.txtBillingTypeDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtBillingTypeDsc.Name = "txtBillingTypeDsc"
        Me.txtBillingTypeDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the billing type."
        UltraToolTipInfo1.ToolTipTitle = "Billing Types"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBillingTypeDsc, UltraToolTipInfo1)
        '
        'lblPeriodType
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblPeriodType.Appearance = Appearance2
        Me.lblPeriodType.Location = New System.Drawing.Point(9, 62)
        Me.lblPeriodType.Name = "lblPeriodType"
        Me.lblPeriodType.Size = New System.Drawing.Size(140, 23)
        Me.lblPeriodType.TabIndex = 12
        Me.lblPeriodType.Text = "Period Type:"
        '
        'cboPeriodType
        '
        Me.cboPeriodType.Location = New System.Drawing.Point(155, 62)
        Me.cboPeriodType.Size = New System.Drawing.Size(211, 21)
        Me.cboPeriodType.Name = "cboPeriodType"
        Me.cboPeriodType.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Select the period type."
        UltraToolTipInfo2.ToolTipTitle = "Billing Types"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cboPeriodType, UltraToolTipInfo2)
        '
        'lblNoOfSessions
        '
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblNoOfSessions.Appearance = Appearance3
        Me.lblNoOfSessions.Location = New System.Drawing.Point(9, 89)
        Me.lblNoOfSessions.Name = "lblNoOfSessions"
        Me.lblNoOfSessions.Size = New System.Drawing.Size(140, 23)
        Me.lblNoOfSessions.TabIndex = 14
        Me.lblNoOfSessions.Text = "No Of Sessions:"
        '
        'numNoOfSessions
        '
        Me.numNoOfSessions.Location = New System.Drawing.Point(155, 89)
        Me.numNoOfSessions.MinValue = -2147483648
        Me.numNoOfSessions.MaxValue = 2147483647
        Me.numNoOfSessions.Size = New System.Drawing.Size(120, 21)
        Me.numNoOfSessions.Name = "numNoOfSessions"
        Me.numNoOfSessions.TabIndex = 15
        UltraToolTipInfo3.ToolTipText = "Type the no of sessions."
        UltraToolTipInfo3.ToolTipTitle = "Billing Types"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numNoOfSessions, UltraToolTipInfo3)
        '
        'lblNoOfMonths
        '
        Appearance4.TextHAlignAsString = "Right"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblNoOfMonths.Appearance = Appearance4
        Me.lblNoOfMonths.Location = New System.Drawing.Point(9, 116)
        Me.lblNoOfMonths.Name = "lblNoOfMonths"
        Me.lblNoOfMonths.Size = New System.Drawing.Size(140, 23)
        Me.lblNoOfMonths.TabIndex = 16
        Me.lblNoOfMonths.Text = "No Of Months:"
        '
        'numNoOfMonths
        '
        Me.numNoOfMonths.Location = New System.Drawing.Point(155, 116)
        Me.numNoOfMonths.MinValue = -2147483648
        Me.numNoOfMonths.MaxValue = 2147483647
        Me.numNoOfMonths.Size = New System.Drawing.Size(120, 21)
        Me.numNoOfMonths.Name = "numNoOfMonths"
        Me.numNoOfMonths.TabIndex = 17
        UltraToolTipInfo4.ToolTipText = "Type the no of months."
        UltraToolTipInfo4.ToolTipTitle = "Billing Types"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numNoOfMonths, UltraToolTipInfo4)
        '
        'lblNotifySessionNo
        '
        Appearance5.TextHAlignAsString = "Right"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblNotifySessionNo.Appearance = Appearance5
        Me.lblNotifySessionNo.Location = New System.Drawing.Point(9, 143)
        Me.lblNotifySessionNo.Name = "lblNotifySessionNo"
        Me.lblNotifySessionNo.Size = New System.Drawing.Size(140, 23)
        Me.lblNotifySessionNo.TabIndex = 18
        Me.lblNotifySessionNo.Text = "Notify At Session:"
        '
        'numNotifySessionNo
        '
        Me.numNotifySessionNo.Location = New System.Drawing.Point(155, 143)
        Me.numNotifySessionNo.MinValue = -2147483648
        Me.numNotifySessionNo.MaxValue = 2147483647
        Me.numNotifySessionNo.Size = New System.Drawing.Size(120, 21)
        Me.numNotifySessionNo.Name = "numNotifySessionNo"
        Me.numNotifySessionNo.TabIndex = 19
        UltraToolTipInfo5.ToolTipText = "Type the notify at session."
        UltraToolTipInfo5.ToolTipTitle = "Billing Types"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numNotifySessionNo, UltraToolTipInfo5)
        '
        'lblInvoiceSessionNo
        '
        Appearance6.TextHAlignAsString = "Right"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblInvoiceSessionNo.Appearance = Appearance6
        Me.lblInvoiceSessionNo.Location = New System.Drawing.Point(9, 170)
        Me.lblInvoiceSessionNo.Name = "lblInvoiceSessionNo"
        Me.lblInvoiceSessionNo.Size = New System.Drawing.Size(140, 23)
        Me.lblInvoiceSessionNo.TabIndex = 20
        Me.lblInvoiceSessionNo.Text = "Invoice At Session:"
        '
        'numInvoiceSessionNo
        '
        Me.numInvoiceSessionNo.Location = New System.Drawing.Point(155, 170)
        Me.numInvoiceSessionNo.MinValue = -2147483648
        Me.numInvoiceSessionNo.MaxValue = 2147483647
        Me.numInvoiceSessionNo.Size = New System.Drawing.Size(120, 21)
        Me.numInvoiceSessionNo.Name = "numInvoiceSessionNo"
        Me.numInvoiceSessionNo.TabIndex = 21
        UltraToolTipInfo6.ToolTipText = "Type the invoice at session."
        UltraToolTipInfo6.ToolTipTitle = "Billing Types"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numInvoiceSessionNo, UltraToolTipInfo6)
        '
        'lblProvisionType
        '
        Appearance7.TextHAlignAsString = "Right"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblProvisionType.Appearance = Appearance7
        Me.lblProvisionType.Location = New System.Drawing.Point(9, 197)
        Me.lblProvisionType.Name = "lblProvisionType"
        Me.lblProvisionType.Size = New System.Drawing.Size(140, 23)
        Me.lblProvisionType.TabIndex = 22
        Me.lblProvisionType.Text = "Provision Type:"
        '
        'cbxProvisionType
        '
        Me.cbxProvisionType.Location = New System.Drawing.Point(155, 197)
        Me.cbxProvisionType.LimitToList = True
        Me.cbxProvisionType.Size = New System.Drawing.Size(211, 21)
        Me.cbxProvisionType.Name = "cbxProvisionType"
        Me.cbxProvisionType.TabIndex = 23
        UltraToolTipInfo7.ToolTipText = "Select the provision type."
        UltraToolTipInfo7.ToolTipTitle = "Billing Types"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxProvisionType, UltraToolTipInfo7)
        '
        'frmBillingType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 434)
        Me.Name = "frmBillingType"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Billing Types"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBillingTypeDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPeriodType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNoOfSessions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNoOfMonths, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNotifySessionNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numInvoiceSessionNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
