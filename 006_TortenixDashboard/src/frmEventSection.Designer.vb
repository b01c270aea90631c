<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEventSection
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
    Friend WithEvents lblEventSectionDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEventSectionDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblEventSectionNarrative1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEventSectionNarrative1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblEventSectionNarrative2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEventSectionNarrative2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblEventSectionNarrative3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEventSectionNarrative3 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblEventSectionNarrative4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEventSectionNarrative4 As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the event section.", Infragistics.Win.ToolTipImage.[Default], "Event Sections", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the narrative 1.", Infragistics.Win.ToolTipImage.[Default], "Event Sections", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the narrative 2.", Infragistics.Win.ToolTipImage.[Default], "Event Sections", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the narrative 3.", Infragistics.Win.ToolTipImage.[Default], "Event Sections", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the narrative 4.", Infragistics.Win.ToolTipImage.[Default], "Event Sections", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblEventSectionDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtEventSectionDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblEventSectionNarrative1 = New Infragistics.Win.Misc.UltraLabel
        Me.txtEventSectionNarrative1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblEventSectionNarrative2 = New Infragistics.Win.Misc.UltraLabel
        Me.txtEventSectionNarrative2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblEventSectionNarrative3 = New Infragistics.Win.Misc.UltraLabel
        Me.txtEventSectionNarrative3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblEventSectionNarrative4 = New Infragistics.Win.Misc.UltraLabel
        Me.txtEventSectionNarrative4 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEventSectionDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEventSectionNarrative1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEventSectionNarrative2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEventSectionNarrative3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEventSectionNarrative4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblEventSectionDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtEventSectionDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblEventSectionNarrative1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtEventSectionNarrative1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblEventSectionNarrative2)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtEventSectionNarrative2)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblEventSectionNarrative3)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtEventSectionNarrative3)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblEventSectionNarrative4)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtEventSectionNarrative4)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 358)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Event Section"
        '
        'lblEventSectionDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblEventSectionDsc.Appearance = Appearance1
        Me.lblEventSectionDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblEventSectionDsc.Name = "lblEventSectionDsc"
        Me.lblEventSectionDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblEventSectionDsc.TabIndex = 10
        Me.lblEventSectionDsc.Text = "Event Section:"
        '
        'txtEventSectionDsc
        '
        Me.txtEventSectionDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtEventSectionDsc.MaxLength = 50
        Me.txtEventSectionDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtEventSectionDsc.Name = "txtEventSectionDsc"
        Me.txtEventSectionDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the event section."
        UltraToolTipInfo1.ToolTipTitle = "Event Sections"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEventSectionDsc, UltraToolTipInfo1)
        '
        'lblEventSectionNarrative1
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblEventSectionNarrative1.Appearance = Appearance2
        Me.lblEventSectionNarrative1.Location = New System.Drawing.Point(9, 62)
        Me.lblEventSectionNarrative1.Name = "lblEventSectionNarrative1"
        Me.lblEventSectionNarrative1.Size = New System.Drawing.Size(140, 23)
        Me.lblEventSectionNarrative1.TabIndex = 12
        Me.lblEventSectionNarrative1.Text = "Narrative 1:"
        '
        'txtEventSectionNarrative1
        '
        Me.txtEventSectionNarrative1.Location = New System.Drawing.Point(155, 62)
        Me.txtEventSectionNarrative1.MaxLength = 4000
        Me.txtEventSectionNarrative1.Multiline = True
        Me.txtEventSectionNarrative1.Size = New System.Drawing.Size(420, 63)
        Me.txtEventSectionNarrative1.Name = "txtEventSectionNarrative1"
        Me.txtEventSectionNarrative1.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Type the narrative 1."
        UltraToolTipInfo2.ToolTipTitle = "Event Sections"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEventSectionNarrative1, UltraToolTipInfo2)
        '
        'lblEventSectionNarrative2
        '
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblEventSectionNarrative2.Appearance = Appearance3
        Me.lblEventSectionNarrative2.Location = New System.Drawing.Point(9, 131)
        Me.lblEventSectionNarrative2.Name = "lblEventSectionNarrative2"
        Me.lblEventSectionNarrative2.Size = New System.Drawing.Size(140, 23)
        Me.lblEventSectionNarrative2.TabIndex = 14
        Me.lblEventSectionNarrative2.Text = "Narrative 2:"
        '
        'txtEventSectionNarrative2
        '
        Me.txtEventSectionNarrative2.Location = New System.Drawing.Point(155, 131)
        Me.txtEventSectionNarrative2.MaxLength = 4000
        Me.txtEventSectionNarrative2.Multiline = True
        Me.txtEventSectionNarrative2.Size = New System.Drawing.Size(420, 63)
        Me.txtEventSectionNarrative2.Name = "txtEventSectionNarrative2"
        Me.txtEventSectionNarrative2.TabIndex = 15
        UltraToolTipInfo3.ToolTipText = "Type the narrative 2."
        UltraToolTipInfo3.ToolTipTitle = "Event Sections"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEventSectionNarrative2, UltraToolTipInfo3)
        '
        'lblEventSectionNarrative3
        '
        Appearance4.TextHAlignAsString = "Right"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblEventSectionNarrative3.Appearance = Appearance4
        Me.lblEventSectionNarrative3.Location = New System.Drawing.Point(9, 200)
        Me.lblEventSectionNarrative3.Name = "lblEventSectionNarrative3"
        Me.lblEventSectionNarrative3.Size = New System.Drawing.Size(140, 23)
        Me.lblEventSectionNarrative3.TabIndex = 16
        Me.lblEventSectionNarrative3.Text = "Narrative 3:"
        '
        'txtEventSectionNarrative3
        '
        Me.txtEventSectionNarrative3.Location = New System.Drawing.Point(155, 200)
        Me.txtEventSectionNarrative3.MaxLength = 4000
        Me.txtEventSectionNarrative3.Multiline = True
        Me.txtEventSectionNarrative3.Size = New System.Drawing.Size(420, 63)
        Me.txtEventSectionNarrative3.Name = "txtEventSectionNarrative3"
        Me.txtEventSectionNarrative3.TabIndex = 17
        UltraToolTipInfo4.ToolTipText = "Type the narrative 3."
        UltraToolTipInfo4.ToolTipTitle = "Event Sections"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEventSectionNarrative3, UltraToolTipInfo4)
        '
        'lblEventSectionNarrative4
        '
        Appearance5.TextHAlignAsString = "Right"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblEventSectionNarrative4.Appearance = Appearance5
        Me.lblEventSectionNarrative4.Location = New System.Drawing.Point(9, 269)
        Me.lblEventSectionNarrative4.Name = "lblEventSectionNarrative4"
        Me.lblEventSectionNarrative4.Size = New System.Drawing.Size(140, 23)
        Me.lblEventSectionNarrative4.TabIndex = 18
        Me.lblEventSectionNarrative4.Text = "Narrative 4:"
        '
        'txtEventSectionNarrative4
        '
        Me.txtEventSectionNarrative4.Location = New System.Drawing.Point(155, 269)
        Me.txtEventSectionNarrative4.MaxLength = 4000
        Me.txtEventSectionNarrative4.Multiline = True
        Me.txtEventSectionNarrative4.Size = New System.Drawing.Size(420, 63)
        Me.txtEventSectionNarrative4.Name = "txtEventSectionNarrative4"
        Me.txtEventSectionNarrative4.TabIndex = 19
        UltraToolTipInfo5.ToolTipText = "Type the narrative 4."
        UltraToolTipInfo5.ToolTipTitle = "Event Sections"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEventSectionNarrative4, UltraToolTipInfo5)
        '
        'frmEventSection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 548)
        Me.Name = "frmEventSection"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Event Sections"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEventSectionDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEventSectionNarrative1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEventSectionNarrative2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEventSectionNarrative3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEventSectionNarrative4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
