<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShare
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
    Friend WithEvents lblShareDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtShareDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of a Share.", Infragistics.Win.ToolTipImage.[Default], "Shares", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of a Share.", Infragistics.Win.ToolTipImage.[Default], "Shares", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblShareDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtShareDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtShareDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblShareDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtShareDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 92)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Area"
        '
        'lblShareDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblShareDsc.Appearance = Appearance1
        Me.lblShareDsc.Location = New System.Drawing.Point(31, 35)
        Me.lblShareDsc.Name = "lblShareDsc"
        Me.lblShareDsc.Size = New System.Drawing.Size(51, 23)
        Me.lblShareDsc.TabIndex = 10
        Me.lblShareDsc.Text = "Share:"
        UltraToolTipInfo1.ToolTipText = "Type the name of a Share."
        UltraToolTipInfo1.ToolTipTitle = "Shares"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblShareDsc, UltraToolTipInfo1)
        '
        'txtShareDsc
        '
        Me.txtShareDsc.Location = New System.Drawing.Point(88, 35)
        Me.txtShareDsc.MaxLength = 30
        Me.txtShareDsc.Name = "txtShareDsc"
        Me.txtShareDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtShareDsc.TabIndex = 11
        UltraToolTipInfo2.ToolTipText = "Type the name of a Share."
        UltraToolTipInfo2.ToolTipTitle = "Shares"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtShareDsc, UltraToolTipInfo2)
        '
        'frmShare
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 282)
        Me.Name = "frmShare"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Shares"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShareDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
