<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintGroupMember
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
        Me.chkGroup = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkIncludeLeavers = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludeLeavers)
        '
        'chkGroup
        '
        Me.chkGroup.Location = New System.Drawing.Point(48, 20)
        Me.chkGroup.Name = "chkGroup"
        Me.chkGroup.Size = New System.Drawing.Size(120, 20)
        Me.chkGroup.TabIndex = 0
        Me.chkGroup.Text = "Select a group"
        '
        'cbxGroup
        '
        Me.cbxGroup.Location = New System.Drawing.Point(176, 18)
        Me.cbxGroup.Name = "cbxGroup"
        Me.cbxGroup.Size = New System.Drawing.Size(260, 21)
        Me.cbxGroup.TabIndex = 1
        Me.cbxGroup.Visible = False
        '
        'chkIncludeLeavers
        '
        Me.chkIncludeLeavers.Location = New System.Drawing.Point(48, 52)
        Me.chkIncludeLeavers.Name = "chkIncludeLeavers"
        Me.chkIncludeLeavers.Size = New System.Drawing.Size(300, 20)
        Me.chkIncludeLeavers.TabIndex = 2
        Me.chkIncludeLeavers.Text = "Include members who have left"
        '
        'frmPrintGroupMember
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(487, 356)
        Me.Name = "frmPrintGroupMember"
        Me.Text = "Print Group Member List"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkGroup As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkIncludeLeavers As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
