<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGovFinishReason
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
    Friend WithEvents lblGovFinishReasonDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtGovFinishReasonDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of a Governor Finish Reason.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of a Governor Finish Reason.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblGovFinishReasonDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.txtGovFinishReasonDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGovFinishReasonDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblGovFinishReasonDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtGovFinishReasonDsc)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(693, 93)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        Me.UltraToolTipManager1.ToolTipTitle = "GovFinishReason"
        '
        'lblGovFinishReasonDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblGovFinishReasonDsc.Appearance = Appearance1
        Me.lblGovFinishReasonDsc.Location = New System.Drawing.Point(31, 35)
        Me.lblGovFinishReasonDsc.Name = "lblGovFinishReasonDsc"
        Me.lblGovFinishReasonDsc.Size = New System.Drawing.Size(142, 23)
        Me.lblGovFinishReasonDsc.TabIndex = 10
        Me.lblGovFinishReasonDsc.Text = "Governor Finish Reason:"
        UltraToolTipInfo1.ToolTipText = "Type the name of a Governor Finish Reason."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblGovFinishReasonDsc, UltraToolTipInfo1)
        '
        'txtGovFinishReasonDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtGovFinishReasonDsc, Tortenix.CoreV4.EnableType.AllowOFF)
        Me.txtGovFinishReasonDsc.Location = New System.Drawing.Point(179, 35)
        Me.txtGovFinishReasonDsc.MaxLength = 30
        Me.txtGovFinishReasonDsc.Name = "txtGovFinishReasonDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtGovFinishReasonDsc, 2)
        Me.txtGovFinishReasonDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtGovFinishReasonDsc.TabIndex = 11
        UltraToolTipInfo2.ToolTipText = "Type the name of a Governor Finish Reason."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtGovFinishReasonDsc, UltraToolTipInfo2)
        '
        'frmGovFinishReason
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 282)
        Me.Name = "frmGovFinishReason"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Governor Finish Reasons"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGovFinishReasonDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
