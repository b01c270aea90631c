<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportDebtorNos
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
        Me.lblInfo = New Infragistics.Win.Misc.UltraLabel()
        Me.lblImportFile = New Infragistics.Win.Misc.UltraLabel()
        Me.txtImportFile = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnBrowse = New Infragistics.Win.Misc.UltraButton()
        Me.chkHeaderRow = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInfo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblImportFile)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtImportFile)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnBrowse)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkHeaderRow)
        '
        'lblInfo
        '
        Me.lblInfo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInfo.Location = New System.Drawing.Point(28, 16)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(460, 42)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "Sets the account number of each payer from a CSV file of current account number and new account number."
        '
        'lblImportFile
        '
        Me.lblImportFile.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblImportFile.Location = New System.Drawing.Point(28, 72)
        Me.lblImportFile.Name = "lblImportFile"
        Me.lblImportFile.Size = New System.Drawing.Size(100, 23)
        Me.lblImportFile.TabIndex = 1
        Me.lblImportFile.Text = "Import file"
        '
        'txtImportFile
        '
        Me.txtImportFile.Location = New System.Drawing.Point(136, 68)
        Me.txtImportFile.Name = "txtImportFile"
        Me.txtImportFile.Size = New System.Drawing.Size(280, 21)
        Me.txtImportFile.TabIndex = 2
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(422, 67)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowse.TabIndex = 3
        Me.btnBrowse.Text = "..."
        '
        'chkHeaderRow
        '
        Me.chkHeaderRow.Location = New System.Drawing.Point(28, 104)
        Me.chkHeaderRow.Name = "chkHeaderRow"
        Me.chkHeaderRow.Size = New System.Drawing.Size(300, 20)
        Me.chkHeaderRow.TabIndex = 4
        Me.chkHeaderRow.Text = "The first row holds column headings"
        Me.chkHeaderRow.Checked = True
        '
        'frmImportDebtorNos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(527, 403)
        Me.Name = "frmImportDebtorNos"
        Me.Text = "Import Payer Account Numbers"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblInfo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblImportFile As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtImportFile As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnBrowse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkHeaderRow As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
