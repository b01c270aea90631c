<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGovPosition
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
    Friend WithEvents lblGovPositionDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtGovPositionDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of an Governor Position.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of an Governor Position.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblGovPositionDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.txtGovPositionDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGovPositionDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblGovPositionDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtGovPositionDsc)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(693, 93)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        Me.UltraToolTipManager1.ToolTipTitle = "GovPosition"
        '
        'lblGovPositionDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblGovPositionDsc.Appearance = Appearance1
        Me.lblGovPositionDsc.Location = New System.Drawing.Point(31, 35)
        Me.lblGovPositionDsc.Name = "lblGovPositionDsc"
        Me.lblGovPositionDsc.Size = New System.Drawing.Size(134, 23)
        Me.lblGovPositionDsc.TabIndex = 10
        Me.lblGovPositionDsc.Text = "Governor Position:"
        UltraToolTipInfo1.ToolTipText = "Type the name of an Governor Position."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblGovPositionDsc, UltraToolTipInfo1)
        '
        'txtGovPositionDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtGovPositionDsc, Tortenix.CoreV4.EnableType.AllowOFF)
        Me.txtGovPositionDsc.Location = New System.Drawing.Point(171, 35)
        Me.txtGovPositionDsc.MaxLength = 30
        Me.txtGovPositionDsc.Name = "txtGovPositionDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtGovPositionDsc, 2)
        Me.txtGovPositionDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtGovPositionDsc.TabIndex = 11
        UltraToolTipInfo2.ToolTipText = "Type the name of an Governor Position."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtGovPositionDsc, UltraToolTipInfo2)
        '
        'frmGovPosition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 282)
        Me.Name = "frmGovPosition"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Governor Positions"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGovPositionDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
