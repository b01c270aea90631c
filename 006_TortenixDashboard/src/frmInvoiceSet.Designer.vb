<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInvoiceSet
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
    Friend WithEvents lblInvoiceSetShortDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtInvoiceSetShortDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblInvoiceSetDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtInvoiceSetDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the short description.", Infragistics.Win.ToolTipImage.[Default], "Invoice Sets", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the invoice set.", Infragistics.Win.ToolTipImage.[Default], "Invoice Sets", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblInvoiceSetShortDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtInvoiceSetShortDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblInvoiceSetDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtInvoiceSetDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInvoiceSetShortDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInvoiceSetDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceSetShortDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtInvoiceSetShortDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceSetDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtInvoiceSetDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 109)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Invoice Set"
        '
        'lblInvoiceSetShortDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblInvoiceSetShortDsc.Appearance = Appearance1
        Me.lblInvoiceSetShortDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblInvoiceSetShortDsc.Name = "lblInvoiceSetShortDsc"
        Me.lblInvoiceSetShortDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblInvoiceSetShortDsc.TabIndex = 10
        Me.lblInvoiceSetShortDsc.Text = "Short Description:"
        '
        'txtInvoiceSetShortDsc
        '
        Me.txtInvoiceSetShortDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtInvoiceSetShortDsc.MaxLength = 10
        Me.txtInvoiceSetShortDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtInvoiceSetShortDsc.Name = "txtInvoiceSetShortDsc"
        Me.txtInvoiceSetShortDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the short description."
        UltraToolTipInfo1.ToolTipTitle = "Invoice Sets"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtInvoiceSetShortDsc, UltraToolTipInfo1)
        '
        'lblInvoiceSetDsc
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblInvoiceSetDsc.Appearance = Appearance2
        Me.lblInvoiceSetDsc.Location = New System.Drawing.Point(9, 62)
        Me.lblInvoiceSetDsc.Name = "lblInvoiceSetDsc"
        Me.lblInvoiceSetDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblInvoiceSetDsc.TabIndex = 12
        Me.lblInvoiceSetDsc.Text = "Invoice Set:"
        '
        'txtInvoiceSetDsc
        '
        Me.txtInvoiceSetDsc.Location = New System.Drawing.Point(155, 62)
        Me.txtInvoiceSetDsc.MaxLength = 50
        Me.txtInvoiceSetDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtInvoiceSetDsc.Name = "txtInvoiceSetDsc"
        Me.txtInvoiceSetDsc.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Type the invoice set."
        UltraToolTipInfo2.ToolTipTitle = "Invoice Sets"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtInvoiceSetDsc, UltraToolTipInfo2)
        '
        'frmInvoiceSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 299)
        Me.Name = "frmInvoiceSet"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Invoice Sets"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInvoiceSetShortDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInvoiceSetDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
