<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintRemissionAnalysis
    Inherits frmPrintBase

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
        Me.chkRemission = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxRemission)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkRemission)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(491, 127)
        '
        'chkRemission
        '
        Me.chkRemission.Location = New System.Drawing.Point(20, 20)
        Me.chkRemission.Size = New System.Drawing.Size(115, 21)
        Me.chkRemission.Name = "chkRemission"
        Me.chkRemission.TabIndex = 0
        Me.chkRemission.Text = "Remission"
        '
        'cbxRemission
        '
        Me.cbxRemission.Location = New System.Drawing.Point(140, 20)
        Me.cbxRemission.Size = New System.Drawing.Size(260, 21)
        Me.cbxRemission.Name = "cbxRemission"
        Me.cbxRemission.TabIndex = 1
        Me.cbxRemission.Visible = False
        '
        'lblFromDate
        '
        Me.lblFromDate.Location = New System.Drawing.Point(20, 47)
        Me.lblFromDate.Size = New System.Drawing.Size(115, 21)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.TabIndex = 2
        Me.lblFromDate.Text = "From Date"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Location = New System.Drawing.Point(140, 47)
        Me.dtpFromDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.TabIndex = 3
        '
        'lblToDate
        '
        Me.lblToDate.Location = New System.Drawing.Point(20, 74)
        Me.lblToDate.Size = New System.Drawing.Size(115, 21)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.TabIndex = 4
        Me.lblToDate.Text = "To Date"
        '
        'dtpToDate
        '
        Me.dtpToDate.Location = New System.Drawing.Point(140, 74)
        Me.dtpToDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.TabIndex = 5
        '
        'frmPrintRemissionAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(491, 311)
        Me.Name = "frmPrintRemissionAnalysis"
        Me.Text = "Remission Analysis"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkRemission As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxRemission As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblToDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpToDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
