<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintCredits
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
        Me.chkReprintCredits = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblFrom = New Infragistics.Win.Misc.UltraLabel()
        Me.txtFrom = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTo = New Infragistics.Win.Misc.UltraLabel()
        Me.txtTo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkPrintZeroValueCredits = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkReprintCredits)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFrom)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtFrom)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblTo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtTo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkPrintZeroValueCredits)
        '
        'chkReprintCredits
        '
        Me.chkReprintCredits.Location = New System.Drawing.Point(48, 20)
        Me.chkReprintCredits.Name = "chkReprintCredits"
        Me.chkReprintCredits.Size = New System.Drawing.Size(300, 20)
        Me.chkReprintCredits.TabIndex = 0
        Me.chkReprintCredits.Text = "Reprint credit notes in a number range"
        '
        'lblFrom
        '
        Me.lblFrom.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFrom.Location = New System.Drawing.Point(48, 52)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(40, 23)
        Me.lblFrom.TabIndex = 1
        Me.lblFrom.Text = "From"
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(96, 48)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(90, 21)
        Me.txtFrom.TabIndex = 2
        '
        'lblTo
        '
        Me.lblTo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTo.Location = New System.Drawing.Point(204, 52)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(24, 23)
        Me.lblTo.TabIndex = 3
        Me.lblTo.Text = "To"
        '
        'txtTo
        '
        Me.txtTo.Location = New System.Drawing.Point(236, 48)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(90, 21)
        Me.txtTo.TabIndex = 4
        '
        'chkPrintZeroValueCredits
        '
        Me.chkPrintZeroValueCredits.Location = New System.Drawing.Point(48, 84)
        Me.chkPrintZeroValueCredits.Name = "chkPrintZeroValueCredits"
        Me.chkPrintZeroValueCredits.Size = New System.Drawing.Size(300, 20)
        Me.chkPrintZeroValueCredits.TabIndex = 5
        Me.chkPrintZeroValueCredits.Text = "Print zero value credit notes"
        '
        'frmPrintCredits
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(487, 356)
        Me.Name = "frmPrintCredits"
        Me.Text = "Print Credit Notes"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkReprintCredits As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblFrom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtFrom As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkPrintZeroValueCredits As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
