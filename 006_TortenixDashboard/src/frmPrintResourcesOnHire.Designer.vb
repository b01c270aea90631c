<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintResourcesOnHire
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
        Me.chkResourceGroup = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxResourceGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkResourceType = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxResourceType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkSchool = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblOnHireDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpOnHireDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpOnHireDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblOnHireDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxResourceType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkResourceType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxResourceGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkResourceGroup)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(491, 150)
        '
        'chkResourceGroup
        '
        Me.chkResourceGroup.Location = New System.Drawing.Point(20, 20)
        Me.chkResourceGroup.Size = New System.Drawing.Size(115, 21)
        Me.chkResourceGroup.Name = "chkResourceGroup"
        Me.chkResourceGroup.TabIndex = 0
        Me.chkResourceGroup.Text = "Resource Group"
        '
        'cbxResourceGroup
        '
        Me.cbxResourceGroup.Location = New System.Drawing.Point(140, 20)
        Me.cbxResourceGroup.Size = New System.Drawing.Size(260, 21)
        Me.cbxResourceGroup.Name = "cbxResourceGroup"
        Me.cbxResourceGroup.TabIndex = 1
        Me.cbxResourceGroup.Visible = False
        '
        'chkResourceType
        '
        Me.chkResourceType.Location = New System.Drawing.Point(20, 47)
        Me.chkResourceType.Size = New System.Drawing.Size(115, 21)
        Me.chkResourceType.Name = "chkResourceType"
        Me.chkResourceType.TabIndex = 2
        Me.chkResourceType.Text = "Resource Type"
        '
        'cbxResourceType
        '
        Me.cbxResourceType.Location = New System.Drawing.Point(140, 47)
        Me.cbxResourceType.Size = New System.Drawing.Size(260, 21)
        Me.cbxResourceType.Name = "cbxResourceType"
        Me.cbxResourceType.TabIndex = 3
        Me.cbxResourceType.Visible = False
        '
        'chkSchool
        '
        Me.chkSchool.Location = New System.Drawing.Point(20, 74)
        Me.chkSchool.Size = New System.Drawing.Size(115, 21)
        Me.chkSchool.Name = "chkSchool"
        Me.chkSchool.TabIndex = 4
        Me.chkSchool.Text = "School"
        '
        'cbxSchool
        '
        Me.cbxSchool.Location = New System.Drawing.Point(140, 74)
        Me.cbxSchool.Size = New System.Drawing.Size(260, 21)
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.TabIndex = 5
        Me.cbxSchool.Visible = False
        '
        'lblOnHireDate
        '
        Me.lblOnHireDate.Location = New System.Drawing.Point(20, 101)
        Me.lblOnHireDate.Size = New System.Drawing.Size(115, 21)
        Me.lblOnHireDate.Name = "lblOnHireDate"
        Me.lblOnHireDate.TabIndex = 6
        Me.lblOnHireDate.Text = "On Hire At"
        '
        'dtpOnHireDate
        '
        Me.dtpOnHireDate.Location = New System.Drawing.Point(140, 101)
        Me.dtpOnHireDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpOnHireDate.Name = "dtpOnHireDate"
        Me.dtpOnHireDate.TabIndex = 7
        '
        'frmPrintResourcesOnHire
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(491, 331)
        Me.Name = "frmPrintResourcesOnHire"
        Me.Text = "Resources On Hire"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkResourceGroup As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxResourceGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkResourceType As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxResourceType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkSchool As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblOnHireDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpOnHireDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
