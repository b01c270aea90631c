<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNonWorkingTime
    Inherits Tortenix.Dashboard.frmSingleBase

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
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Details of the non-working time", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.frmBase_Fill_Panel_Fill_Panel = New System.Windows.Forms.Panel()
        Me.TortenixNonWorkingTime = New Tortenix.Dashboard.TortenixNonWorkingTime()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmBase_Fill_Panel_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.frmBase_Fill_Panel_Fill_Panel)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(742, 557)
        InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'frmBase_Fill_Panel_Fill_Panel
        '
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.TortenixNonWorkingTime)
        Me.frmBase_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.frmBase_Fill_Panel_Fill_Panel.Name = "frmBase_Fill_Panel_Fill_Panel"
        Me.frmBase_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(742, 557)
        Me.frmBase_Fill_Panel_Fill_Panel.TabIndex = 3
        '
        'TortenixNonWorkingTime
        '
        Me.TortenixNonWorkingTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixNonWorkingTime.Location = New System.Drawing.Point(0, 0)
        Me.TortenixNonWorkingTime.Name = "TortenixNonWorkingTime"
        Me.TortenixNonWorkingTime.Size = New System.Drawing.Size(742, 557)
        Me.TortenixNonWorkingTime.TabIndex = 0
        UltraToolTipInfo8.ToolTipText = "Details of the non-working time"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixNonWorkingTime, UltraToolTipInfo8)
        '
        'frmNonWorkingTime
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(742, 746)
        Me.Name = "frmNonWorkingTime"
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Non-working Time"
        Me.Controls.SetChildIndex(Me.frmBase_Fill_Panel, 0)
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmBase_Fill_Panel_Fill_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents frmBase_Fill_Panel_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents TortenixNonWorkingTime As Tortenix.Dashboard.TortenixNonWorkingTime
End Class
