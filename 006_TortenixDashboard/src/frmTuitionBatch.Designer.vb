<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTuitionBatch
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
        Me.btnOpenFile = New Infragistics.Win.Misc.UltraButton()
        Me.lblFileName = New Infragistics.Win.Misc.UltraLabel()
        Me.chkInsertWhereNotFound = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dgTuitionBatch = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgTuitionBatch)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkInsertWhereNotFound)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFileName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnOpenFile)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(760, 400)
        '
        'btnOpenFile
        '
        Me.btnOpenFile.Location = New System.Drawing.Point(20, 15)
        Me.btnOpenFile.Size = New System.Drawing.Size(120, 23)
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.TabIndex = 0
        Me.btnOpenFile.Text = "Open File..."
        '
        'lblFileName
        '
        Me.lblFileName.Location = New System.Drawing.Point(150, 15)
        Me.lblFileName.Size = New System.Drawing.Size(560, 23)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.TabIndex = 1
        Me.lblFileName.Text = ""
        '
        'chkInsertWhereNotFound
        '
        Me.chkInsertWhereNotFound.Location = New System.Drawing.Point(20, 44)
        Me.chkInsertWhereNotFound.Size = New System.Drawing.Size(400, 21)
        Me.chkInsertWhereNotFound.Name = "chkInsertWhereNotFound"
        Me.chkInsertWhereNotFound.TabIndex = 2
        Me.chkInsertWhereNotFound.Text = "Import pupils that are not found"
        '
        'dgTuitionBatch
        '
        Me.dgTuitionBatch.Location = New System.Drawing.Point(20, 72)
        Me.dgTuitionBatch.Size = New System.Drawing.Size(720, 310)
        Me.dgTuitionBatch.Name = "dgTuitionBatch"
        Me.dgTuitionBatch.TabIndex = 3
        Me.dgTuitionBatch.Text = "Tuition batch"
        '
        'frmTuitionBatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(760, 480)
        Me.Name = "frmTuitionBatch"
        Me.Text = "Tuition Batch"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOpenFile As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblFileName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkInsertWhereNotFound As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dgTuitionBatch As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
