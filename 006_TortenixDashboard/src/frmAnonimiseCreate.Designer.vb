<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnonimiseCreate
    Inherits Tortenix.Dashboard.frmProcessBase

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
        Me.bwProcess = New System.ComponentModel.BackgroundWorker()
        Me.lblInfo = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCutOffDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpCutOffDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkIgnoreDebtorBalances = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInfo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCutOffDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpCutOffDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIgnoreDebtorBalances)
        '
        'bwProcess
        '
        Me.bwProcess.WorkerReportsProgress = True
        '
        'lblInfo
        '
        Me.lblInfo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInfo.Location = New System.Drawing.Point(28, 16)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(460, 42)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "This process selects the contacts with no activity since the cut off date, ready for the Anonimise process."
        '
        'lblCutOffDate
        '
        Me.lblCutOffDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCutOffDate.Location = New System.Drawing.Point(28, 72)
        Me.lblCutOffDate.Name = "lblCutOffDate"
        Me.lblCutOffDate.Size = New System.Drawing.Size(110, 23)
        Me.lblCutOffDate.TabIndex = 1
        Me.lblCutOffDate.Text = "Cut Off Date"
        '
        'dtpCutOffDate
        '
        Me.dtpCutOffDate.Location = New System.Drawing.Point(146, 68)
        Me.dtpCutOffDate.Name = "dtpCutOffDate"
        Me.dtpCutOffDate.Size = New System.Drawing.Size(100, 21)
        Me.dtpCutOffDate.TabIndex = 2
        '
        'chkIgnoreDebtorBalances
        '
        Me.chkIgnoreDebtorBalances.Location = New System.Drawing.Point(28, 104)
        Me.chkIgnoreDebtorBalances.Name = "chkIgnoreDebtorBalances"
        Me.chkIgnoreDebtorBalances.Size = New System.Drawing.Size(360, 20)
        Me.chkIgnoreDebtorBalances.TabIndex = 3
        Me.chkIgnoreDebtorBalances.Text = "Include payers that still have a balance"
        '
        'frmAnonimiseCreate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(527, 403)
        Me.Name = "frmAnonimiseCreate"
        Me.Text = "Select Contacts to Anonimise"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bwProcess As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblInfo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCutOffDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpCutOffDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents chkIgnoreDebtorBalances As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
