<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixAddress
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnAddress As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.txtAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnAddress = New Infragistics.Win.Misc.UltraButton()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnPostcodeLookup = New Infragistics.Win.Misc.UltraButton()
        CType(Me.txtAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(0, 0)
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(223, 96)
        Me.txtAddress.TabIndex = 0
        '
        'btnAddress
        '
        Me.btnAddress.Location = New System.Drawing.Point(224, 0)
        Me.btnAddress.Name = "btnAddress"
        Me.btnAddress.Size = New System.Drawing.Size(24, 24)
        Me.btnAddress.TabIndex = 2
        Me.btnAddress.Text = "...."
        Me.ToolTip.SetToolTip(Me.btnAddress, "Format Address ")
        '
        'btnPostcodeLookup
        '
        Appearance7.Image = My.Resources.Resources.postcodelookup16
        Me.btnPostcodeLookup.Appearance = Appearance7
        Me.btnPostcodeLookup.Location = New System.Drawing.Point(224, 26)
        Me.btnPostcodeLookup.Name = "btnPostcodeLookup"
        Me.btnPostcodeLookup.Size = New System.Drawing.Size(24, 24)
        Me.btnPostcodeLookup.TabIndex = 3
        Me.ToolTip.SetToolTip(Me.btnPostcodeLookup, "Format Address ")
        '
        'TortenixAddress
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.btnPostcodeLookup)
        Me.Controls.Add(Me.btnAddress)
        Me.Controls.Add(Me.txtAddress)
        Me.Name = "TortenixAddress"
        Me.Size = New System.Drawing.Size(248, 96)
        CType(Me.txtAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnPostcodeLookup As Infragistics.Win.Misc.UltraButton
End Class
