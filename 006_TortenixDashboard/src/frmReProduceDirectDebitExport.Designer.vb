<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReProduceDirectDebitExport
    Inherits frmProcessBase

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
        Me.lblJournal = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxJournal = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dgDD = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgDD)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxJournal)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblJournal)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(700, 340)
        '
        'lblJournal
        '
        Me.lblJournal.Location = New System.Drawing.Point(20, 20)
        Me.lblJournal.Size = New System.Drawing.Size(115, 21)
        Me.lblJournal.Name = "lblJournal"
        Me.lblJournal.TabIndex = 0
        Me.lblJournal.Text = "Direct Debit Journal"
        '
        'cbxJournal
        '
        Me.cbxJournal.Location = New System.Drawing.Point(140, 20)
        Me.cbxJournal.Size = New System.Drawing.Size(250, 21)
        Me.cbxJournal.Name = "cbxJournal"
        Me.cbxJournal.TabIndex = 1
        '
        'dgDD
        '
        Me.dgDD.Location = New System.Drawing.Point(20, 55)
        Me.dgDD.Size = New System.Drawing.Size(650, 270)
        Me.dgDD.Name = "dgDD"
        Me.dgDD.TabIndex = 2
        Me.dgDD.Text = "Direct debits exported"
        '
        'frmReProduceDirectDebitExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(700, 420)
        Me.Name = "frmReProduceDirectDebitExport"
        Me.Text = "Reproduce Direct Debit Export"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblJournal As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxJournal As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dgDD As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
