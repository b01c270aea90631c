<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintDebtorStatement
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
        Me.lblDebtorName = New Infragistics.Win.Misc.UltraLabel()
        Me.lblStatementDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpStatementDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkOutstandingOnly = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDebtorName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblStatementDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpStatementDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkOutstandingOnly)
        '
        'lblDebtorName
        '
        Me.lblDebtorName.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDebtorName.Location = New System.Drawing.Point(48, 20)
        Me.lblDebtorName.Name = "lblDebtorName"
        Me.lblDebtorName.Size = New System.Drawing.Size(400, 23)
        Me.lblDebtorName.TabIndex = 0
        Me.lblDebtorName.Text = ""
        Me.lblDebtorName.Visible = False
        '
        'lblStatementDate
        '
        Me.lblStatementDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblStatementDate.Location = New System.Drawing.Point(48, 56)
        Me.lblStatementDate.Name = "lblStatementDate"
        Me.lblStatementDate.Size = New System.Drawing.Size(100, 23)
        Me.lblStatementDate.TabIndex = 1
        Me.lblStatementDate.Text = "Statement Date"
        '
        'dtpStatementDate
        '
        Me.dtpStatementDate.Location = New System.Drawing.Point(156, 52)
        Me.dtpStatementDate.Name = "dtpStatementDate"
        Me.dtpStatementDate.Size = New System.Drawing.Size(100, 21)
        Me.dtpStatementDate.TabIndex = 2
        '
        'chkOutstandingOnly
        '
        Me.chkOutstandingOnly.Location = New System.Drawing.Point(48, 88)
        Me.chkOutstandingOnly.Name = "chkOutstandingOnly"
        Me.chkOutstandingOnly.Size = New System.Drawing.Size(300, 20)
        Me.chkOutstandingOnly.TabIndex = 3
        Me.chkOutstandingOnly.Text = "Only payers with an outstanding balance"
        '
        'frmPrintDebtorStatement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(487, 356)
        Me.Name = "frmPrintDebtorStatement"
        Me.Text = "Print Debtor Statements"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDebtorName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblStatementDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpStatementDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents chkOutstandingOnly As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
