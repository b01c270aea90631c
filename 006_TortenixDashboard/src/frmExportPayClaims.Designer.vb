<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportPayClaims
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
        Me.lblProcessedDate = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxProcessedDate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblOutputFile = New Infragistics.Win.Misc.UltraLabel()
        Me.txtOutputFile = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnBrowse = New Infragistics.Win.Misc.UltraButton()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProcessedDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxProcessedDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblOutputFile)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtOutputFile)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnBrowse)
        '
        'lblProcessedDate
        '
        Me.lblProcessedDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblProcessedDate.Location = New System.Drawing.Point(28, 24)
        Me.lblProcessedDate.Name = "lblProcessedDate"
        Me.lblProcessedDate.Size = New System.Drawing.Size(170, 23)
        Me.lblProcessedDate.TabIndex = 0
        Me.lblProcessedDate.Text = "Pay claims processed on"
        '
        'cbxProcessedDate
        '
        Me.cbxProcessedDate.Location = New System.Drawing.Point(206, 20)
        Me.cbxProcessedDate.Name = "cbxProcessedDate"
        Me.cbxProcessedDate.Size = New System.Drawing.Size(210, 21)
        Me.cbxProcessedDate.TabIndex = 1
        '
        'lblOutputFile
        '
        Me.lblOutputFile.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblOutputFile.Location = New System.Drawing.Point(28, 60)
        Me.lblOutputFile.Name = "lblOutputFile"
        Me.lblOutputFile.Size = New System.Drawing.Size(170, 23)
        Me.lblOutputFile.TabIndex = 2
        Me.lblOutputFile.Text = "Output file"
        '
        'txtOutputFile
        '
        Me.txtOutputFile.Location = New System.Drawing.Point(206, 56)
        Me.txtOutputFile.Name = "txtOutputFile"
        Me.txtOutputFile.Size = New System.Drawing.Size(210, 21)
        Me.txtOutputFile.TabIndex = 3
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(422, 55)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowse.TabIndex = 4
        Me.btnBrowse.Text = "..."
        '
        'frmExportPayClaims
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(527, 403)
        Me.Name = "frmExportPayClaims"
        Me.Text = "Export Pay Claims"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblProcessedDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxProcessedDate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblOutputFile As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtOutputFile As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnBrowse As Infragistics.Win.Misc.UltraButton
End Class
