<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDebtorPaymentInterface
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
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.lblImportFolder = New Infragistics.Win.Misc.UltraLabel()
        Me.txtImportFolder = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnBrowse = New Infragistics.Win.Misc.UltraButton()
        Me.btnImport = New Infragistics.Win.Misc.UltraButton()
        Me.chkIncludeProcessed = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dgPaymentInterface = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblImportFolder)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtImportFolder)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnBrowse)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnImport)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludeProcessed)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgPaymentInterface)
        '
        'lblImportFolder
        '
        Me.lblImportFolder.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblImportFolder.Location = New System.Drawing.Point(12, 12)
        Me.lblImportFolder.Name = "lblImportFolder"
        Me.lblImportFolder.Size = New System.Drawing.Size(90, 23)
        Me.lblImportFolder.TabIndex = 0
        Me.lblImportFolder.Text = "Import folder"
        '
        'txtImportFolder
        '
        Me.txtImportFolder.Location = New System.Drawing.Point(108, 8)
        Me.txtImportFolder.Name = "txtImportFolder"
        Me.txtImportFolder.Size = New System.Drawing.Size(440, 21)
        Me.txtImportFolder.TabIndex = 1
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(554, 7)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "..."
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(594, 7)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(120, 23)
        Me.btnImport.TabIndex = 3
        Me.btnImport.Text = "Import Files"
        '
        'chkIncludeProcessed
        '
        Me.chkIncludeProcessed.Location = New System.Drawing.Point(12, 38)
        Me.chkIncludeProcessed.Name = "chkIncludeProcessed"
        Me.chkIncludeProcessed.Size = New System.Drawing.Size(300, 20)
        Me.chkIncludeProcessed.TabIndex = 4
        Me.chkIncludeProcessed.Text = "Show processed batches"
        '
        'dgPaymentInterface
        '
        Me.dgPaymentInterface.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgPaymentInterface.Location = New System.Drawing.Point(12, 64)
        Me.dgPaymentInterface.Name = "dgPaymentInterface"
        Me.dgPaymentInterface.Size = New System.Drawing.Size(730, 220)
        Me.dgPaymentInterface.TabIndex = 5
        '
        'frmDebtorPaymentInterface
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 480)
        Me.Name = "frmDebtorPaymentInterface"
        Me.Text = "Import Payer Payments"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblImportFolder As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtImportFolder As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnBrowse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnImport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkIncludeProcessed As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dgPaymentInterface As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
