<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCoachRouteEdit
    Inherits frmEditBase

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
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant coach route and coach route stop", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TortenixCoachRoute1 = New Tortenix.Dashboard.TortenixCoachRoute()
        Me.lblEditText = New Infragistics.Win.Misc.UltraLabel()
        Me.BsTeachers = New System.Windows.Forms.BindingSource(Me.components)
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.BsTeachers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.Panel1)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(748, 249)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TortenixCoachRoute1)
        Me.Panel1.Controls.Add(Me.lblEditText)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(748, 249)
        Me.InboxControlStyler1.SetStyleSettings(Me.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Panel1.TabIndex = 7
        '
        'TortenixCoachRoute1
        '
        Me.TortenixCoachRoute1.Location = New System.Drawing.Point(72, 115)
        Me.TortenixCoachRoute1.MaximumSize = New System.Drawing.Size(326, 53)
        Me.TortenixCoachRoute1.MinimumSize = New System.Drawing.Size(326, 53)
        Me.TortenixCoachRoute1.Name = "TortenixCoachRoute1"
        Me.TortenixCoachRoute1.Size = New System.Drawing.Size(326, 53)
        Me.TortenixCoachRoute1.TabIndex = 9
        UltraToolTipInfo1.ToolTipText = "Select relevant coach route and coach route stop"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixCoachRoute1, UltraToolTipInfo1)
        '
        'lblEditText
        '
        Me.lblEditText.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblEditText.Location = New System.Drawing.Point(6, 33)
        Me.lblEditText.Name = "lblEditText"
        Me.lblEditText.Size = New System.Drawing.Size(706, 39)
        Me.lblEditText.TabIndex = 8
        Me.lblEditText.Text = "{Edit Text}"
        '
        'BsTeachers
        '
        Me.BsTeachers.DataMember = "tblDiaryUser"
        '
        'frmCoachRouteEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(748, 436)
        Me.Name = "frmCoachRouteEdit"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Edit Coach Route"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.BsTeachers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblEditText As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BsTeachers As System.Windows.Forms.BindingSource
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TortenixCoachRoute1 As TortenixCoachRoute
End Class
