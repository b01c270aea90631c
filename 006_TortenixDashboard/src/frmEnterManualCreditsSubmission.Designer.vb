<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnterManualCreditsSubmission
    Inherits Tortenix.Dashboard.frmConfirmBase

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
        Me.lblAccountNo = New Infragistics.Win.Misc.UltraLabel()
        Me.txtAccountNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnFindPayer = New Infragistics.Win.Misc.UltraButton()
        Me.lblPayerName = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCreditDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpCreditDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblBillingPeriod = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxBillingPeriod = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblInvoiceSet = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxInvoiceSet = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblCreditReason = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxCreditReason = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblCreditHeading = New Infragistics.Win.Misc.UltraLabel()
        Me.txtCreditHeading = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblRequestReason = New Infragistics.Win.Misc.UltraLabel()
        Me.txtRequestReason = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnAddLine = New Infragistics.Win.Misc.UltraButton()
        Me.btnEditLine = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemoveLine = New Infragistics.Win.Misc.UltraButton()
        Me.lblTotal = New Infragistics.Win.Misc.UltraLabel()
        Me.dgCreditLines = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAccountNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtAccountNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnFindPayer)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblPayerName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCreditDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpCreditDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBillingPeriod)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxBillingPeriod)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCreditReason)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxCreditReason)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCreditHeading)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtCreditHeading)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblRequestReason)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtRequestReason)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnAddLine)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnEditLine)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnRemoveLine)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblTotal)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgCreditLines)
        '
        'lblAccountNo
        '
        Me.lblAccountNo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAccountNo.Location = New System.Drawing.Point(12, 16)
        Me.lblAccountNo.Name = "lblAccountNo"
        Me.lblAccountNo.Size = New System.Drawing.Size(110, 23)
        Me.lblAccountNo.TabIndex = 0
        Me.lblAccountNo.Text = "Account no."
        '
        'txtAccountNo
        '
        Me.txtAccountNo.Location = New System.Drawing.Point(128, 12)
        Me.txtAccountNo.Name = "txtAccountNo"
        Me.txtAccountNo.Size = New System.Drawing.Size(120, 21)
        Me.txtAccountNo.TabIndex = 1
        '
        'btnFindPayer
        '
        Me.btnFindPayer.Location = New System.Drawing.Point(254, 11)
        Me.btnFindPayer.Name = "btnFindPayer"
        Me.btnFindPayer.Size = New System.Drawing.Size(30, 23)
        Me.btnFindPayer.TabIndex = 2
        Me.btnFindPayer.Text = "..."
        '
        'lblPayerName
        '
        Me.lblPayerName.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPayerName.Location = New System.Drawing.Point(292, 16)
        Me.lblPayerName.Name = "lblPayerName"
        Me.lblPayerName.Size = New System.Drawing.Size(320, 23)
        Me.lblPayerName.TabIndex = 3
        Me.lblPayerName.Text = ""
        '
        'lblCreditDate
        '
        Me.lblCreditDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCreditDate.Location = New System.Drawing.Point(12, 44)
        Me.lblCreditDate.Name = "lblCreditDate"
        Me.lblCreditDate.Size = New System.Drawing.Size(110, 23)
        Me.lblCreditDate.TabIndex = 4
        Me.lblCreditDate.Text = "Credit date"
        '
        'dtpCreditDate
        '
        Me.dtpCreditDate.Location = New System.Drawing.Point(128, 40)
        Me.dtpCreditDate.Name = "dtpCreditDate"
        Me.dtpCreditDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpCreditDate.TabIndex = 5
        '
        'lblBillingPeriod
        '
        Me.lblBillingPeriod.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblBillingPeriod.Location = New System.Drawing.Point(12, 72)
        Me.lblBillingPeriod.Name = "lblBillingPeriod"
        Me.lblBillingPeriod.Size = New System.Drawing.Size(110, 23)
        Me.lblBillingPeriod.TabIndex = 6
        Me.lblBillingPeriod.Text = "Billing period"
        '
        'cbxBillingPeriod
        '
        Me.cbxBillingPeriod.Location = New System.Drawing.Point(128, 68)
        Me.cbxBillingPeriod.Name = "cbxBillingPeriod"
        Me.cbxBillingPeriod.Size = New System.Drawing.Size(260, 21)
        Me.cbxBillingPeriod.TabIndex = 7
        '
        'lblInvoiceSet
        '
        Me.lblInvoiceSet.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoiceSet.Location = New System.Drawing.Point(12, 100)
        Me.lblInvoiceSet.Name = "lblInvoiceSet"
        Me.lblInvoiceSet.Size = New System.Drawing.Size(110, 23)
        Me.lblInvoiceSet.TabIndex = 8
        Me.lblInvoiceSet.Text = "Invoice set"
        '
        'cbxInvoiceSet
        '
        Me.cbxInvoiceSet.Location = New System.Drawing.Point(128, 96)
        Me.cbxInvoiceSet.Name = "cbxInvoiceSet"
        Me.cbxInvoiceSet.Size = New System.Drawing.Size(260, 21)
        Me.cbxInvoiceSet.TabIndex = 9
        '
        'lblCreditReason
        '
        Me.lblCreditReason.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCreditReason.Location = New System.Drawing.Point(12, 128)
        Me.lblCreditReason.Name = "lblCreditReason"
        Me.lblCreditReason.Size = New System.Drawing.Size(110, 23)
        Me.lblCreditReason.TabIndex = 10
        Me.lblCreditReason.Text = "Credit reason"
        '
        'cbxCreditReason
        '
        Me.cbxCreditReason.Location = New System.Drawing.Point(128, 124)
        Me.cbxCreditReason.Name = "cbxCreditReason"
        Me.cbxCreditReason.Size = New System.Drawing.Size(260, 21)
        Me.cbxCreditReason.TabIndex = 11
        '
        'lblCreditHeading
        '
        Me.lblCreditHeading.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCreditHeading.Location = New System.Drawing.Point(12, 156)
        Me.lblCreditHeading.Name = "lblCreditHeading"
        Me.lblCreditHeading.Size = New System.Drawing.Size(110, 23)
        Me.lblCreditHeading.TabIndex = 12
        Me.lblCreditHeading.Text = "Credit heading"
        '
        'txtCreditHeading
        '
        Me.txtCreditHeading.Location = New System.Drawing.Point(128, 152)
        Me.txtCreditHeading.Name = "txtCreditHeading"
        Me.txtCreditHeading.Size = New System.Drawing.Size(480, 21)
        Me.txtCreditHeading.TabIndex = 13
        '
        'lblRequestReason
        '
        Me.lblRequestReason.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblRequestReason.Location = New System.Drawing.Point(12, 184)
        Me.lblRequestReason.Name = "lblRequestReason"
        Me.lblRequestReason.Size = New System.Drawing.Size(110, 23)
        Me.lblRequestReason.TabIndex = 14
        Me.lblRequestReason.Text = "Reason for request"
        '
        'txtRequestReason
        '
        Me.txtRequestReason.Location = New System.Drawing.Point(128, 180)
        Me.txtRequestReason.Name = "txtRequestReason"
        Me.txtRequestReason.Size = New System.Drawing.Size(480, 21)
        Me.txtRequestReason.TabIndex = 15
        '
        'btnAddLine
        '
        Me.btnAddLine.Location = New System.Drawing.Point(12, 212)
        Me.btnAddLine.Name = "btnAddLine"
        Me.btnAddLine.Size = New System.Drawing.Size(100, 23)
        Me.btnAddLine.TabIndex = 16
        Me.btnAddLine.Text = "Add Line"
        '
        'btnEditLine
        '
        Me.btnEditLine.Location = New System.Drawing.Point(118, 212)
        Me.btnEditLine.Name = "btnEditLine"
        Me.btnEditLine.Size = New System.Drawing.Size(100, 23)
        Me.btnEditLine.TabIndex = 17
        Me.btnEditLine.Text = "Edit Line"
        '
        'btnRemoveLine
        '
        Me.btnRemoveLine.Location = New System.Drawing.Point(224, 212)
        Me.btnRemoveLine.Name = "btnRemoveLine"
        Me.btnRemoveLine.Size = New System.Drawing.Size(100, 23)
        Me.btnRemoveLine.TabIndex = 18
        Me.btnRemoveLine.Text = "Remove Line"
        '
        'lblTotal
        '
        Me.lblTotal.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTotal.Location = New System.Drawing.Point(400, 216)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(210, 23)
        Me.lblTotal.TabIndex = 19
        Me.lblTotal.Text = ""
        '
        'dgCreditLines
        '
        Me.dgCreditLines.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgCreditLines.Location = New System.Drawing.Point(12, 244)
        Me.dgCreditLines.Name = "dgCreditLines"
        Me.dgCreditLines.Size = New System.Drawing.Size(610, 160)
        Me.dgCreditLines.TabIndex = 20
        '
        'frmEnterManualCreditsSubmission
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 520)
        Me.Name = "frmEnterManualCreditsSubmission"
        Me.Text = "Enter Manual Credit Submission"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblAccountNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAccountNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnFindPayer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblPayerName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCreditDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpCreditDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblBillingPeriod As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxBillingPeriod As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblInvoiceSet As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxInvoiceSet As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblCreditReason As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxCreditReason As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblCreditHeading As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCreditHeading As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblRequestReason As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtRequestReason As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnAddLine As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnEditLine As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemoveLine As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTotal As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dgCreditLines As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
