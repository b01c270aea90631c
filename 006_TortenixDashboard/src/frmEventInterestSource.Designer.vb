<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEventInterestSource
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
    Friend WithEvents lblEventInterestSourceDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEventInterestSourceDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the interest source.", Infragistics.Win.ToolTipImage.[Default], "Event Interest Sources", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblEventInterestSourceDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtEventInterestSourceDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEventInterestSourceDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblEventInterestSourceDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtEventInterestSourceDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 82)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Event Interest Source"
        '
        'lblEventInterestSourceDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblEventInterestSourceDsc.Appearance = Appearance1
        Me.lblEventInterestSourceDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblEventInterestSourceDsc.Name = "lblEventInterestSourceDsc"
        Me.lblEventInterestSourceDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblEventInterestSourceDsc.TabIndex = 10
        Me.lblEventInterestSourceDsc.Text = "Interest Source:"
        '
        'txtEventInterestSourceDsc
        '
        Me.txtEventInterestSourceDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtEventInterestSourceDsc.MaxLength = 50
        Me.txtEventInterestSourceDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtEventInterestSourceDsc.Name = "txtEventInterestSourceDsc"
        Me.txtEventInterestSourceDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the interest source."
        UltraToolTipInfo1.ToolTipTitle = "Event Interest Sources"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEventInterestSourceDsc, UltraToolTipInfo1)
        '
        'frmEventInterestSource
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 272)
        Me.Name = "frmEventInterestSource"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Event Interest Sources"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEventInterestSourceDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
