<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFunding
    Inherits frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtFundingDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblFunding As Infragistics.Win.Misc.UltraLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge Category", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge Category", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge Category Short Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge Category Short Description", Infragistics.Win.DefaultableBoolean.[Default])
        Me.txtFundingDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblFunding = New Infragistics.Win.Misc.UltraLabel()
        Me.txtShortDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblShortDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFundingDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtShortDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtShortDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblShortDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtFundingDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFunding)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(906, 111)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'txtFundingDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtFundingDsc, Tortenix.CoreV4.EnableType.None)
        Me.txtFundingDsc.Location = New System.Drawing.Point(131, 44)
        Me.txtFundingDsc.MaxLength = 50
        Me.txtFundingDsc.Name = "txtFundingDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtFundingDsc, 2)
        Me.txtFundingDsc.Size = New System.Drawing.Size(230, 21)
        Me.txtFundingDsc.TabIndex = 2
        UltraToolTipInfo1.ToolTipTextFormatted = "Type a name for this Charge Category. <br/>Charge Categories are a way of <br/>spl" &
    "itting charges. See the Help Section <br/>on Charges for more information."
        UltraToolTipInfo1.ToolTipTitle = "Charge Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFundingDsc, UltraToolTipInfo1)
        '
        'lblFunding
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.lblFunding.Appearance = Appearance7
        Me.lblFunding.Location = New System.Drawing.Point(25, 48)
        Me.lblFunding.Name = "lblFunding"
        Me.lblFunding.Size = New System.Drawing.Size(100, 23)
        Me.lblFunding.TabIndex = 3
        Me.lblFunding.Text = "Charge Category:"
        UltraToolTipInfo2.ToolTipTextFormatted = "Type a name for this Charge Category. <br/>Charge Categories are a way of <br/>spl" &
    "itting charges. See the Help Section <br/>on Charges for more information."
        UltraToolTipInfo2.ToolTipTitle = "Charge Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblFunding, UltraToolTipInfo2)
        '
        'txtShortDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtShortDsc, Tortenix.CoreV4.EnableType.None)
        Me.txtShortDsc.Location = New System.Drawing.Point(250, 71)
        Me.txtShortDsc.MaxLength = 8
        Me.txtShortDsc.Name = "txtShortDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtShortDsc, 2)
        Me.txtShortDsc.Size = New System.Drawing.Size(111, 21)
        Me.txtShortDsc.TabIndex = 4
        UltraToolTipInfo3.ToolTipTextFormatted = "Typr an abreviation for this&edsp;<br/>charge category this will be<br/>used in r" &
    "eporting.<br/>"
        UltraToolTipInfo3.ToolTipTitle = "Charge Category Short Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtShortDsc, UltraToolTipInfo3)
        '
        'lblShortDsc
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblShortDsc.Appearance = Appearance2
        Me.lblShortDsc.Location = New System.Drawing.Point(30, 75)
        Me.lblShortDsc.Name = "lblShortDsc"
        Me.lblShortDsc.Size = New System.Drawing.Size(184, 17)
        Me.lblShortDsc.TabIndex = 5
        Me.lblShortDsc.Text = "Charge Category Short Description:"
        UltraToolTipInfo4.ToolTipTextFormatted = "Typr an abreviation for this&edsp;<br/>charge category this will be<br/>used in r" &
    "eporting.<br/>"
        UltraToolTipInfo4.ToolTipTitle = "Charge Category Short Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblShortDsc, UltraToolTipInfo4)
        '
        'frmFunding
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(906, 300)
        Me.Name = "frmFunding"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Charge Category"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFundingDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShortDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtShortDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblShortDsc As Infragistics.Win.Misc.UltraLabel
End Class
