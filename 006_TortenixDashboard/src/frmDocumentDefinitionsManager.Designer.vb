<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocumentDefinitionsManager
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
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnImport = New Infragistics.Win.Misc.UltraButton()
        Me.btnExport = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton()
        Me.lblVariation = New Infragistics.Win.Misc.UltraLabel()
        Me.txtVariation = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.dgDocuments = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnImport)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnExport)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnDelete)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblVariation)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtVariation)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgDocuments)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Definitions (*.rptx;*.defx;*.ltrx;*.lblx)|*.rptx;*.defx;*.ltrx;*.lblx"
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(12, 8)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(120, 23)
        Me.btnImport.TabIndex = 0
        Me.btnImport.Text = "Import Definition"
        '
        'btnExport
        '
        Me.btnExport.Location = New System.Drawing.Point(140, 8)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(120, 23)
        Me.btnExport.TabIndex = 1
        Me.btnExport.Text = "Export Definition"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(268, 8)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(120, 23)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "Delete Definition"
        '
        'lblVariation
        '
        Me.lblVariation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblVariation.Location = New System.Drawing.Point(400, 12)
        Me.lblVariation.Name = "lblVariation"
        Me.lblVariation.Size = New System.Drawing.Size(60, 23)
        Me.lblVariation.TabIndex = 3
        Me.lblVariation.Text = "Variation"
        '
        'txtVariation
        '
        Me.txtVariation.Location = New System.Drawing.Point(464, 8)
        Me.txtVariation.Name = "txtVariation"
        Me.txtVariation.Size = New System.Drawing.Size(150, 21)
        Me.txtVariation.TabIndex = 4
        '
        'dgDocuments
        '
        Me.dgDocuments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDocuments.Location = New System.Drawing.Point(12, 40)
        Me.dgDocuments.Name = "dgDocuments"
        Me.dgDocuments.Size = New System.Drawing.Size(730, 250)
        Me.dgDocuments.TabIndex = 5
        '
        'frmDocumentDefinitionsManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 480)
        Me.Name = "frmDocumentDefinitionsManager"
        Me.Text = "Document Definitions Manager"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnImport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnExport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblVariation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtVariation As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents dgDocuments As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
