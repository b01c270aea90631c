<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLeaveReason
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblLeaveReasonDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtLeaveReasonDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the leave reason.", Infragistics.Win.ToolTipImage.[Default], "Leave Reasons", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblLeaveReasonDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtLeaveReasonDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLeaveReasonDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLeaveReasonDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtLeaveReasonDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 82)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Leave Reason"
        '
        'lblLeaveReasonDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblLeaveReasonDsc.Appearance = Appearance1
        Me.lblLeaveReasonDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblLeaveReasonDsc.Name = "lblLeaveReasonDsc"
        Me.lblLeaveReasonDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblLeaveReasonDsc.TabIndex = 10
        Me.lblLeaveReasonDsc.Text = "Leave Reason:"
        '
        'txtLeaveReasonDsc
        '
        Me.txtLeaveReasonDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtLeaveReasonDsc.MaxLength = 50
        Me.txtLeaveReasonDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtLeaveReasonDsc.Name = "txtLeaveReasonDsc"
        Me.txtLeaveReasonDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the leave reason."
        UltraToolTipInfo1.ToolTipTitle = "Leave Reasons"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLeaveReasonDsc, UltraToolTipInfo1)
        '
        'frmLeaveReason
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 272)
        Me.Name = "frmLeaveReason"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Leave Reasons"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLeaveReasonDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
