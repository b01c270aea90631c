<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixCoachRoute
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxCoachRoute = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkCoachRoute = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxCoachRouteStop = New Infragistics.Win.UltraWinGrid.UltraCombo()
        CType(Me.cbxCoachRoute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCoachRoute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCoachRouteStop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxCoachRoute
        '
        Me.cbxCoachRoute.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxCoachRoute.CheckedListSettings.CheckStateMember = ""
        Me.cbxCoachRoute.LimitToList = True
        Me.cbxCoachRoute.Location = New System.Drawing.Point(98, 0)
        Me.cbxCoachRoute.Name = "cbxCoachRoute"
        Me.cbxCoachRoute.Size = New System.Drawing.Size(181, 22)
        Me.cbxCoachRoute.TabIndex = 140
        '
        'chkCoachRoute
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.chkCoachRoute.Appearance = Appearance1
        Me.chkCoachRoute.BackColor = System.Drawing.Color.Transparent
        Me.chkCoachRoute.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCoachRoute.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCoachRoute.Location = New System.Drawing.Point(3, 3)
        Me.chkCoachRoute.Name = "chkCoachRoute"
        Me.chkCoachRoute.Size = New System.Drawing.Size(89, 19)
        Me.chkCoachRoute.TabIndex = 139
        Me.chkCoachRoute.Text = "Coach Route"
        '
        'cbxCoachRouteStop
        '
        Me.cbxCoachRouteStop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxCoachRouteStop.CheckedListSettings.CheckStateMember = ""
        Me.cbxCoachRouteStop.LimitToList = True
        Me.cbxCoachRouteStop.Location = New System.Drawing.Point(98, 28)
        Me.cbxCoachRouteStop.Name = "cbxCoachRouteStop"
        Me.cbxCoachRouteStop.Size = New System.Drawing.Size(181, 22)
        Me.cbxCoachRouteStop.TabIndex = 138
        '
        'TortenixCoachRoute
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbxCoachRoute)
        Me.Controls.Add(Me.chkCoachRoute)
        Me.Controls.Add(Me.cbxCoachRouteStop)
        Me.Name = "TortenixCoachRoute"
        Me.Size = New System.Drawing.Size(279, 53)
        CType(Me.cbxCoachRoute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCoachRoute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCoachRouteStop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbxCoachRoute As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkCoachRoute As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxCoachRouteStop As Infragistics.Win.UltraWinGrid.UltraCombo

End Class
