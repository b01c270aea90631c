<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEventCancelReason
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
    Friend WithEvents lblReasonDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtReasonDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the reason.", Infragistics.Win.ToolTipImage.[Default], "Event Cancel Reasons", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblReasonDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtReasonDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReasonDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblReasonDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtReasonDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 82)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Event Cancel Reason"
        '
        'lblReasonDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblReasonDsc.Appearance = Appearance1
        Me.lblReasonDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblReasonDsc.Name = "lblReasonDsc"
        Me.lblReasonDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblReasonDsc.TabIndex = 10
        Me.lblReasonDsc.Text = "Reason:"
        '
        'txtReasonDsc
        '
        Me.txtReasonDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtReasonDsc.MaxLength = 50
        Me.txtReasonDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtReasonDsc.Name = "txtReasonDsc"
        Me.txtReasonDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the reason."
        UltraToolTipInfo1.ToolTipTitle = "Event Cancel Reasons"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtReasonDsc, UltraToolTipInfo1)
        '
        'frmEventCancelReason
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 272)
        Me.Name = "frmEventCancelReason"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Event Cancel Reasons"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReasonDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
