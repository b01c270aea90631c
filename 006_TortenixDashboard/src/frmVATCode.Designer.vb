<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVATCode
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
    Friend WithEvents lblVATCodeDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtVATCodeDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblVATRate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numVATRate As Infragistics.Win.UltraWinEditors.UltraNumericEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the vat code.", Infragistics.Win.ToolTipImage.[Default], "VAT Codes", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the vat rate (%).", Infragistics.Win.ToolTipImage.[Default], "VAT Codes", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblVATCodeDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtVATCodeDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblVATRate = New Infragistics.Win.Misc.UltraLabel
        Me.numVATRate = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVATCodeDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numVATRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblVATCodeDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtVATCodeDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblVATRate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numVATRate)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 109)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "VAT Code"
        '
        'lblVATCodeDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblVATCodeDsc.Appearance = Appearance1
        Me.lblVATCodeDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblVATCodeDsc.Name = "lblVATCodeDsc"
        Me.lblVATCodeDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblVATCodeDsc.TabIndex = 10
        Me.lblVATCodeDsc.Text = "VAT Code:"
        '
        'txtVATCodeDsc
        '
        Me.txtVATCodeDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtVATCodeDsc.MaxLength = 50
        Me.txtVATCodeDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtVATCodeDsc.Name = "txtVATCodeDsc"
        Me.txtVATCodeDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the vat code."
        UltraToolTipInfo1.ToolTipTitle = "VAT Codes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtVATCodeDsc, UltraToolTipInfo1)
        '
        'lblVATRate
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblVATRate.Appearance = Appearance2
        Me.lblVATRate.Location = New System.Drawing.Point(9, 62)
        Me.lblVATRate.Name = "lblVATRate"
        Me.lblVATRate.Size = New System.Drawing.Size(140, 23)
        Me.lblVATRate.TabIndex = 12
        Me.lblVATRate.Text = "VAT Rate (%):"
        '
        'numVATRate
        '
        Me.numVATRate.Location = New System.Drawing.Point(155, 62)
        Me.numVATRate.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.numVATRate.DecimalPlaces = 2
        Me.numVATRate.Size = New System.Drawing.Size(120, 21)
        Me.numVATRate.Name = "numVATRate"
        Me.numVATRate.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Type the vat rate (%)."
        UltraToolTipInfo2.ToolTipTitle = "VAT Codes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numVATRate, UltraToolTipInfo2)
        '
        'frmVATCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 299)
        Me.Name = "frmVATCode"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "VAT Codes"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVATCodeDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numVATRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
