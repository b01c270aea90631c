<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixName
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    Friend WithEvents txtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnName As Infragistics.Win.Misc.UltraButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TortenixName))
        Me.txtName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnName = New Infragistics.Win.Misc.UltraButton()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnExternalLookup = New Infragistics.Win.Misc.UltraButton()
        Me.dtpDOB = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblDOB = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDOB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(0, 0)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(223, 21)
        Me.txtName.TabIndex = 6
        '
        'btnName
        '
        Me.btnName.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnName.Location = New System.Drawing.Point(224, 0)
        Me.btnName.Name = "btnName"
        Me.btnName.Size = New System.Drawing.Size(24, 21)
        Me.btnName.TabIndex = 1
        Me.btnName.Text = "...."
        Me.ToolTip.SetToolTip(Me.btnName, "Format Name")
        '
        'btnExternalLookup
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnExternalLookup.Appearance = Appearance1
        Me.btnExternalLookup.BackColorInternal = System.Drawing.SystemColors.Control
        Me.btnExternalLookup.Location = New System.Drawing.Point(387, 0)
        Me.btnExternalLookup.Name = "btnExternalLookup"
        Me.btnExternalLookup.Size = New System.Drawing.Size(24, 21)
        Me.btnExternalLookup.TabIndex = 2
        Me.btnExternalLookup.Text = "...."
        Me.ToolTip.SetToolTip(Me.btnExternalLookup, "External Pupil Search")
        '
        'dtpDOB
        '
        Me.dtpDOB.Location = New System.Drawing.Point(295, 1)
        Me.dtpDOB.Name = "dtpDOB"
        Me.dtpDOB.Size = New System.Drawing.Size(86, 21)
        Me.dtpDOB.TabIndex = 3
        '
        'lblDOB
        '
        Me.lblDOB.Location = New System.Drawing.Point(255, 5)
        Me.lblDOB.Name = "lblDOB"
        Me.lblDOB.Size = New System.Drawing.Size(34, 16)
        Me.lblDOB.TabIndex = 4
        Me.lblDOB.Text = "DOB"
        '
        'TortenixName
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lblDOB)
        Me.Controls.Add(Me.dtpDOB)
        Me.Controls.Add(Me.btnExternalLookup)
        Me.Controls.Add(Me.btnName)
        Me.Controls.Add(Me.txtName)
        Me.Name = "TortenixName"
        Me.Size = New System.Drawing.Size(416, 22)
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDOB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents btnExternalLookup As Infragistics.Win.Misc.UltraButton
    Friend WithEvents dtpDOB As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblDOB As Infragistics.Win.Misc.UltraLabel

End Class
