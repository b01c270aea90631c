<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaskResults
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
    Friend WithEvents lblTaskResultDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTaskResultDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblColour As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtColour As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblColourHex As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtColourHex As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkPayTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkChargeCustomer As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkMakeupRequired As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAvailableOnline As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the task result.", Infragistics.Win.ToolTipImage.[Default], "Task Results", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the colour.", Infragistics.Win.ToolTipImage.[Default], "Task Results", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the colour (hex).", Infragistics.Win.ToolTipImage.[Default], "Task Results", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if pay teacher.", Infragistics.Win.ToolTipImage.[Default], "Task Results", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if charge customer.", Infragistics.Win.ToolTipImage.[Default], "Task Results", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if make-up required.", Infragistics.Win.ToolTipImage.[Default], "Task Results", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if available online.", Infragistics.Win.ToolTipImage.[Default], "Task Results", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblTaskResultDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtTaskResultDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblColour = New Infragistics.Win.Misc.UltraLabel
        Me.txtColour = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblColourHex = New Infragistics.Win.Misc.UltraLabel
        Me.txtColourHex = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.chkPayTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkChargeCustomer = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkMakeupRequired = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAvailableOnline = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTaskResultDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtColour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtColourHex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPayTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChargeCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMakeupRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAvailableOnline, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblTaskResultDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtTaskResultDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblColour)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtColour)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblColourHex)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtColourHex)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkPayTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkChargeCustomer)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkMakeupRequired)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkAvailableOnline)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 244)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Task Result"
        '
        'lblTaskResultDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblTaskResultDsc.Appearance = Appearance1
        Me.lblTaskResultDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblTaskResultDsc.Name = "lblTaskResultDsc"
        Me.lblTaskResultDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblTaskResultDsc.TabIndex = 10
        Me.lblTaskResultDsc.Text = "Task Result:"
        '
        'txtTaskResultDsc
        '
        Me.txtTaskResultDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtTaskResultDsc.MaxLength = 50
        Me.txtTaskResultDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtTaskResultDsc.Name = "txtTaskResultDsc"
        Me.txtTaskResultDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the task result."
        UltraToolTipInfo1.ToolTipTitle = "Task Results"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTaskResultDsc, UltraToolTipInfo1)
        '
        'lblColour
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblColour.Appearance = Appearance2
        Me.lblColour.Location = New System.Drawing.Point(9, 62)
        Me.lblColour.Name = "lblColour"
        Me.lblColour.Size = New System.Drawing.Size(140, 23)
        Me.lblColour.TabIndex = 12
        Me.lblColour.Text = "Colour:"
        '
        'txtColour
        '
        Me.txtColour.Location = New System.Drawing.Point(155, 62)
        Me.txtColour.MaxLength = 50
        Me.txtColour.Size = New System.Drawing.Size(211, 21)
        Me.txtColour.Name = "txtColour"
        Me.txtColour.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Type the colour."
        UltraToolTipInfo2.ToolTipTitle = "Task Results"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtColour, UltraToolTipInfo2)
        '
        'lblColourHex
        '
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblColourHex.Appearance = Appearance3
        Me.lblColourHex.Location = New System.Drawing.Point(9, 89)
        Me.lblColourHex.Name = "lblColourHex"
        Me.lblColourHex.Size = New System.Drawing.Size(140, 23)
        Me.lblColourHex.TabIndex = 14
        Me.lblColourHex.Text = "Colour (Hex):"
        '
        'txtColourHex
        '
        Me.txtColourHex.Location = New System.Drawing.Point(155, 89)
        Me.txtColourHex.MaxLength = 9
        Me.txtColourHex.Size = New System.Drawing.Size(211, 21)
        Me.txtColourHex.Name = "txtColourHex"
        Me.txtColourHex.TabIndex = 15
        UltraToolTipInfo3.ToolTipText = "Type the colour (hex)."
        UltraToolTipInfo3.ToolTipTitle = "Task Results"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtColourHex, UltraToolTipInfo3)
        '
        'chkPayTeacher
        '
        Me.chkPayTeacher.Location = New System.Drawing.Point(155, 116)
        Me.chkPayTeacher.Size = New System.Drawing.Size(260, 21)
        Me.chkPayTeacher.Text = "Pay teacher"
        Me.chkPayTeacher.Name = "chkPayTeacher"
        Me.chkPayTeacher.TabIndex = 16
        UltraToolTipInfo4.ToolTipText = "Tick if pay teacher."
        UltraToolTipInfo4.ToolTipTitle = "Task Results"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkPayTeacher, UltraToolTipInfo4)
        '
        'chkChargeCustomer
        '
        Me.chkChargeCustomer.Location = New System.Drawing.Point(155, 143)
        Me.chkChargeCustomer.Size = New System.Drawing.Size(260, 21)
        Me.chkChargeCustomer.Text = "Charge customer"
        Me.chkChargeCustomer.Name = "chkChargeCustomer"
        Me.chkChargeCustomer.TabIndex = 17
        UltraToolTipInfo5.ToolTipText = "Tick if charge customer."
        UltraToolTipInfo5.ToolTipTitle = "Task Results"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkChargeCustomer, UltraToolTipInfo5)
        '
        'chkMakeupRequired
        '
        Me.chkMakeupRequired.Location = New System.Drawing.Point(155, 170)
        Me.chkMakeupRequired.Size = New System.Drawing.Size(260, 21)
        Me.chkMakeupRequired.Text = "Make-up required"
        Me.chkMakeupRequired.Name = "chkMakeupRequired"
        Me.chkMakeupRequired.TabIndex = 18
        UltraToolTipInfo6.ToolTipText = "Tick if make-up required."
        UltraToolTipInfo6.ToolTipTitle = "Task Results"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkMakeupRequired, UltraToolTipInfo6)
        '
        'chkAvailableOnline
        '
        Me.chkAvailableOnline.Location = New System.Drawing.Point(155, 197)
        Me.chkAvailableOnline.Size = New System.Drawing.Size(260, 21)
        Me.chkAvailableOnline.Text = "Available online"
        Me.chkAvailableOnline.Name = "chkAvailableOnline"
        Me.chkAvailableOnline.TabIndex = 19
        UltraToolTipInfo7.ToolTipText = "Tick if available online."
        UltraToolTipInfo7.ToolTipTitle = "Task Results"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAvailableOnline, UltraToolTipInfo7)
        '
        'frmTaskResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 434)
        Me.Name = "frmTaskResults"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Task Results"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTaskResultDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtColour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtColourHex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPayTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChargeCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMakeupRequired, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAvailableOnline, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
