Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinListView
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJobRole
    Inherits frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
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
        Me.lblJobRole = New Infragistics.Win.Misc.UltraLabel()
        Me.txtJobRole = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJobRole, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtJobRole)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblJobRole)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(693, 93)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.WindowsVista
        Me.UltraToolTipManager1.ToolTipTitle = "Area"
        '
        'lblJobRole
        '
        Me.lblJobRole.Location = New System.Drawing.Point(124, 33)
        Me.lblJobRole.Name = "lblJobRole"
        Me.lblJobRole.Size = New System.Drawing.Size(55, 23)
        Me.lblJobRole.TabIndex = 0
        Me.lblJobRole.Text = "Job Role:"
        '
        'txtJobRole
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtJobRole, Tortenix.CoreV4.EnableType.None)
        Me.txtJobRole.Location = New System.Drawing.Point(185, 30)
        Me.txtJobRole.Name = "txtJobRole"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtJobRole, 2)
        Me.txtJobRole.Size = New System.Drawing.Size(214, 21)
        Me.txtJobRole.TabIndex = 1
        '
        'frmJobRole
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 282)
        Me.Name = "frmJobRole"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Job Roles"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJobRole, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtJobRole As UltraTextEditor
    Friend WithEvents lblJobRole As UltraLabel
End Class
