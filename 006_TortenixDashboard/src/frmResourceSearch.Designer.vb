<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResourceSearch
    Inherits Tortenix.CoreV4.frmBase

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
        Me.rdoRefID = New System.Windows.Forms.RadioButton()
        Me.rdoSerialNo = New System.Windows.Forms.RadioButton()
        Me.txtSearch = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnSearch = New Infragistics.Win.Misc.UltraButton()
        Me.dgResources = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'rdoRefID
        '
        Me.rdoRefID.Location = New System.Drawing.Point(12, 12)
        Me.rdoRefID.Size = New System.Drawing.Size(90, 21)
        Me.rdoRefID.Name = "rdoRefID"
        Me.rdoRefID.TabIndex = 0
        Me.rdoRefID.Text = "Ref ID"
        Me.rdoRefID.Checked = True
        '
        'rdoSerialNo
        '
        Me.rdoSerialNo.Location = New System.Drawing.Point(110, 12)
        Me.rdoSerialNo.Size = New System.Drawing.Size(100, 21)
        Me.rdoSerialNo.Name = "rdoSerialNo"
        Me.rdoSerialNo.TabIndex = 1
        Me.rdoSerialNo.Text = "Serial No"
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(220, 12)
        Me.txtSearch.Size = New System.Drawing.Size(280, 21)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.TabIndex = 2
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(510, 11)
        Me.btnSearch.Size = New System.Drawing.Size(110, 23)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.TabIndex = 3
        Me.btnSearch.Text = "Search"
        '
        'dgResources
        '
        Me.dgResources.Location = New System.Drawing.Point(12, 42)
        Me.dgResources.Size = New System.Drawing.Size(608, 370)
        Me.dgResources.Name = "dgResources"
        Me.dgResources.TabIndex = 4
        Me.dgResources.Text = "Available resources"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(450, 425)
        Me.btnOK.Size = New System.Drawing.Size(80, 23)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(540, 425)
        Me.btnCancel.Size = New System.Drawing.Size(80, 23)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'frmResourceSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(640, 460)
        Me.Controls.Add(Me.rdoRefID)
        Me.Controls.Add(Me.rdoSerialNo)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.dgResources)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.AcceptButton = Me.btnSearch
        Me.CancelButton = Me.btnCancel
        Me.Name = "frmResourceSearch"
        Me.Text = "Resource Search"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rdoRefID As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSerialNo As System.Windows.Forms.RadioButton
    Friend WithEvents txtSearch As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents dgResources As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
End Class
