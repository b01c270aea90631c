<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProcessInternalSchoolBill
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
        Me.TortenixBillingType1 = New Tortenix.Dashboard.TortenixBillingType()
        Me.chkTuition = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkInstrumentHire = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblBillingTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.txtBillingTitle = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblProcessDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpProcessDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpProcessDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProcessDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtBillingTitle)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBillingTitle)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkInstrumentHire)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTuition)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixBillingType1)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(560, 280)
        '
        'TortenixBillingType1
        '
        Me.TortenixBillingType1.Location = New System.Drawing.Point(3, 6)
        Me.TortenixBillingType1.Size = New System.Drawing.Size(440, 110)
        Me.TortenixBillingType1.Name = "TortenixBillingType1"
        Me.TortenixBillingType1.TabIndex = 0
        '
        'chkTuition
        '
        Me.chkTuition.Location = New System.Drawing.Point(140, 122)
        Me.chkTuition.Size = New System.Drawing.Size(150, 21)
        Me.chkTuition.Name = "chkTuition"
        Me.chkTuition.TabIndex = 1
        Me.chkTuition.Text = "Include Tuition"
        Me.chkTuition.Checked = True
        '
        'chkInstrumentHire
        '
        Me.chkInstrumentHire.Location = New System.Drawing.Point(300, 122)
        Me.chkInstrumentHire.Size = New System.Drawing.Size(200, 21)
        Me.chkInstrumentHire.Name = "chkInstrumentHire"
        Me.chkInstrumentHire.TabIndex = 2
        Me.chkInstrumentHire.Text = "Include Instrument Hire"
        Me.chkInstrumentHire.Checked = True
        '
        'lblBillingTitle
        '
        Me.lblBillingTitle.Location = New System.Drawing.Point(20, 150)
        Me.lblBillingTitle.Size = New System.Drawing.Size(115, 21)
        Me.lblBillingTitle.Name = "lblBillingTitle"
        Me.lblBillingTitle.TabIndex = 3
        Me.lblBillingTitle.Text = "Billing Title"
        '
        'txtBillingTitle
        '
        Me.txtBillingTitle.Location = New System.Drawing.Point(140, 150)
        Me.txtBillingTitle.Size = New System.Drawing.Size(300, 21)
        Me.txtBillingTitle.Name = "txtBillingTitle"
        Me.txtBillingTitle.TabIndex = 4
        '
        'lblProcessDate
        '
        Me.lblProcessDate.Location = New System.Drawing.Point(20, 177)
        Me.lblProcessDate.Size = New System.Drawing.Size(115, 21)
        Me.lblProcessDate.Name = "lblProcessDate"
        Me.lblProcessDate.TabIndex = 5
        Me.lblProcessDate.Text = "Process Date"
        '
        'dtpProcessDate
        '
        Me.dtpProcessDate.Location = New System.Drawing.Point(140, 177)
        Me.dtpProcessDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpProcessDate.Name = "dtpProcessDate"
        Me.dtpProcessDate.TabIndex = 6
        '
        'frmProcessInternalSchoolBill
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(560, 360)
        Me.Name = "frmProcessInternalSchoolBill"
        Me.Text = "Process Internal School Billing"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TortenixBillingType1 As Tortenix.Dashboard.TortenixBillingType
    Friend WithEvents chkTuition As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkInstrumentHire As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblBillingTitle As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBillingTitle As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblProcessDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpProcessDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
