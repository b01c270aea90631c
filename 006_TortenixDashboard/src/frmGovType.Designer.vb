<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGovType
	Inherits frmRecordCardBase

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
    Friend WithEvents lblGovTypeDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtGovTypeDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of a Governor Type.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of a Governor Type.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblGovTypeDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.txtGovTypeDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGovTypeDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblGovTypeDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtGovTypeDsc)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(693, 93)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "GovType"
        '
        'lblGovTypeDsc
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblGovTypeDsc.Appearance = Appearance2
        Me.lblGovTypeDsc.Location = New System.Drawing.Point(31, 35)
        Me.lblGovTypeDsc.Name = "lblGovTypeDsc"
        Me.lblGovTypeDsc.Size = New System.Drawing.Size(98, 23)
        Me.lblGovTypeDsc.TabIndex = 10
        Me.lblGovTypeDsc.Text = "Governor Type:"
        UltraToolTipInfo1.ToolTipText = "Type the name of a Governor Type."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblGovTypeDsc, UltraToolTipInfo1)
        '
        'txtGovTypeDsc
        '
        PadlockExtender1.SetEnablePadlock(Me.txtGovTypeDsc, Tortenix.CoreV4.EnableType.AllowNone)
        Me.txtGovTypeDsc.Location = New System.Drawing.Point(135, 35)
        Me.txtGovTypeDsc.MaxLength = 30
        Me.txtGovTypeDsc.Name = "txtGovTypeDsc"
        PadlockExtender1.SetPadlockMargin(Me.txtGovTypeDsc, 2)
        Me.txtGovTypeDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtGovTypeDsc.TabIndex = 11
        UltraToolTipInfo2.ToolTipText = "Type the name of a Governor Type."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtGovTypeDsc, UltraToolTipInfo2)
        '
        'frmGovType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 282)
        Me.Name = "frmGovType"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Governor Types"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGovTypeDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
