<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportLevel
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
    Friend WithEvents lblLevelDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtLevelDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblNumericValue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numNumericValue As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblColour As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtColour As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblColourHex As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtColourHex As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the level.", Infragistics.Win.ToolTipImage.[Default], "Report Levels", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the numeric value.", Infragistics.Win.ToolTipImage.[Default], "Report Levels", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the colour.", Infragistics.Win.ToolTipImage.[Default], "Report Levels", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the colour (hex).", Infragistics.Win.ToolTipImage.[Default], "Report Levels", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblLevelDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtLevelDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblNumericValue = New Infragistics.Win.Misc.UltraLabel
        Me.numNumericValue = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblColour = New Infragistics.Win.Misc.UltraLabel
        Me.txtColour = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblColourHex = New Infragistics.Win.Misc.UltraLabel
        Me.txtColourHex = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLevelDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNumericValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtColour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtColourHex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLevelDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtLevelDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNumericValue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numNumericValue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblColour)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtColour)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblColourHex)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtColourHex)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 163)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Report Level"
        '
        'lblLevelDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblLevelDsc.Appearance = Appearance1
        Me.lblLevelDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblLevelDsc.Name = "lblLevelDsc"
        Me.lblLevelDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblLevelDsc.TabIndex = 10
        Me.lblLevelDsc.Text = "Level:"
        '
        'txtLevelDsc
        '
        Me.txtLevelDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtLevelDsc.MaxLength = 50
        Me.txtLevelDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtLevelDsc.Name = "txtLevelDsc"
        Me.txtLevelDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the level."
        UltraToolTipInfo1.ToolTipTitle = "Report Levels"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLevelDsc, UltraToolTipInfo1)
        '
        'lblNumericValue
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblNumericValue.Appearance = Appearance2
        Me.lblNumericValue.Location = New System.Drawing.Point(9, 62)
        Me.lblNumericValue.Name = "lblNumericValue"
        Me.lblNumericValue.Size = New System.Drawing.Size(140, 23)
        Me.lblNumericValue.TabIndex = 12
        Me.lblNumericValue.Text = "Numeric Value:"
        '
        'numNumericValue
        '
        Me.numNumericValue.Location = New System.Drawing.Point(155, 62)
        Me.numNumericValue.MinValue = -2147483648
        Me.numNumericValue.MaxValue = 2147483647
        Me.numNumericValue.Size = New System.Drawing.Size(120, 21)
        Me.numNumericValue.Name = "numNumericValue"
        Me.numNumericValue.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Type the numeric value."
        UltraToolTipInfo2.ToolTipTitle = "Report Levels"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numNumericValue, UltraToolTipInfo2)
        '
        'lblColour
        '
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblColour.Appearance = Appearance3
        Me.lblColour.Location = New System.Drawing.Point(9, 89)
        Me.lblColour.Name = "lblColour"
        Me.lblColour.Size = New System.Drawing.Size(140, 23)
        Me.lblColour.TabIndex = 14
        Me.lblColour.Text = "Colour:"
        '
        'txtColour
        '
        Me.txtColour.Location = New System.Drawing.Point(155, 89)
        Me.txtColour.MaxLength = 50
        Me.txtColour.Size = New System.Drawing.Size(211, 21)
        Me.txtColour.Name = "txtColour"
        Me.txtColour.TabIndex = 15
        UltraToolTipInfo3.ToolTipText = "Type the colour."
        UltraToolTipInfo3.ToolTipTitle = "Report Levels"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtColour, UltraToolTipInfo3)
        '
        'lblColourHex
        '
        Appearance4.TextHAlignAsString = "Right"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblColourHex.Appearance = Appearance4
        Me.lblColourHex.Location = New System.Drawing.Point(9, 116)
        Me.lblColourHex.Name = "lblColourHex"
        Me.lblColourHex.Size = New System.Drawing.Size(140, 23)
        Me.lblColourHex.TabIndex = 16
        Me.lblColourHex.Text = "Colour (Hex):"
        '
        'txtColourHex
        '
        Me.txtColourHex.Location = New System.Drawing.Point(155, 116)
        Me.txtColourHex.MaxLength = 9
        Me.txtColourHex.Size = New System.Drawing.Size(211, 21)
        Me.txtColourHex.Name = "txtColourHex"
        Me.txtColourHex.TabIndex = 17
        UltraToolTipInfo4.ToolTipText = "Type the colour (hex)."
        UltraToolTipInfo4.ToolTipTitle = "Report Levels"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtColourHex, UltraToolTipInfo4)
        '
        'frmReportLevel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 353)
        Me.Name = "frmReportLevel"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Report Levels"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLevelDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNumericValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtColour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtColourHex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
