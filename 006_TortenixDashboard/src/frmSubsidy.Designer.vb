<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubsidy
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
    Friend WithEvents lblSubsidyDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSubsidyDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblSubsidyType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboSubsidyType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblSubsidyValue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents curSubsidyValue As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents lblSubsidyApplied As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSubsidyApplied As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblNoOfTerms As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numNoOfTerms As Infragistics.Win.UltraWinEditors.UltraNumericEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the subsidy.", Infragistics.Win.ToolTipImage.[Default], "Subsidies", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the subsidy type.", Infragistics.Win.ToolTipImage.[Default], "Subsidies", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the value.", Infragistics.Win.ToolTipImage.[Default], "Subsidies", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the applied.", Infragistics.Win.ToolTipImage.[Default], "Subsidies", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the no of terms.", Infragistics.Win.ToolTipImage.[Default], "Subsidies", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblSubsidyDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtSubsidyDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblSubsidyType = New Infragistics.Win.Misc.UltraLabel
        Me.cboSubsidyType = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblSubsidyValue = New Infragistics.Win.Misc.UltraLabel
        Me.curSubsidyValue = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.lblSubsidyApplied = New Infragistics.Win.Misc.UltraLabel
        Me.txtSubsidyApplied = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblNoOfTerms = New Infragistics.Win.Misc.UltraLabel
        Me.numNoOfTerms = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubsidyDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSubsidyType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.curSubsidyValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubsidyApplied, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNoOfTerms, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblSubsidyDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtSubsidyDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblSubsidyType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cboSubsidyType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblSubsidyValue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.curSubsidyValue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblSubsidyApplied)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtSubsidyApplied)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNoOfTerms)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numNoOfTerms)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 190)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Subsidy"
        '
        'lblSubsidyDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblSubsidyDsc.Appearance = Appearance1
        Me.lblSubsidyDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblSubsidyDsc.Name = "lblSubsidyDsc"
        Me.lblSubsidyDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblSubsidyDsc.TabIndex = 10
        Me.lblSubsidyDsc.Text = "Subsidy:"
        '
        'txtSubsidyDsc
        '
        Me.txtSubsidyDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtSubsidyDsc.MaxLength = 50
        Me.txtSubsidyDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtSubsidyDsc.Name = "txtSubsidyDsc"
        Me.txtSubsidyDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the subsidy."
        UltraToolTipInfo1.ToolTipTitle = "Subsidies"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSubsidyDsc, UltraToolTipInfo1)
        '
        'lblSubsidyType
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblSubsidyType.Appearance = Appearance2
        Me.lblSubsidyType.Location = New System.Drawing.Point(9, 62)
        Me.lblSubsidyType.Name = "lblSubsidyType"
        Me.lblSubsidyType.Size = New System.Drawing.Size(140, 23)
        Me.lblSubsidyType.TabIndex = 12
        Me.lblSubsidyType.Text = "Subsidy Type:"
        '
        'cboSubsidyType
        '
        Me.cboSubsidyType.Location = New System.Drawing.Point(155, 62)
        Me.cboSubsidyType.Size = New System.Drawing.Size(211, 21)
        Me.cboSubsidyType.Name = "cboSubsidyType"
        Me.cboSubsidyType.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Select the subsidy type."
        UltraToolTipInfo2.ToolTipTitle = "Subsidies"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cboSubsidyType, UltraToolTipInfo2)
        '
        'lblSubsidyValue
        '
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblSubsidyValue.Appearance = Appearance3
        Me.lblSubsidyValue.Location = New System.Drawing.Point(9, 89)
        Me.lblSubsidyValue.Name = "lblSubsidyValue"
        Me.lblSubsidyValue.Size = New System.Drawing.Size(140, 23)
        Me.lblSubsidyValue.TabIndex = 14
        Me.lblSubsidyValue.Text = "Value:"
        '
        'curSubsidyValue
        '
        Me.curSubsidyValue.Location = New System.Drawing.Point(155, 89)
        Me.curSubsidyValue.Size = New System.Drawing.Size(120, 21)
        Me.curSubsidyValue.Name = "curSubsidyValue"
        Me.curSubsidyValue.TabIndex = 15
        UltraToolTipInfo3.ToolTipText = "Type the value."
        UltraToolTipInfo3.ToolTipTitle = "Subsidies"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.curSubsidyValue, UltraToolTipInfo3)
        '
        'lblSubsidyApplied
        '
        Appearance4.TextHAlignAsString = "Right"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblSubsidyApplied.Appearance = Appearance4
        Me.lblSubsidyApplied.Location = New System.Drawing.Point(9, 116)
        Me.lblSubsidyApplied.Name = "lblSubsidyApplied"
        Me.lblSubsidyApplied.Size = New System.Drawing.Size(140, 23)
        Me.lblSubsidyApplied.TabIndex = 16
        Me.lblSubsidyApplied.Text = "Applied:"
        '
        'txtSubsidyApplied
        '
        Me.txtSubsidyApplied.Location = New System.Drawing.Point(155, 116)
        Me.txtSubsidyApplied.MaxLength = 1
        Me.txtSubsidyApplied.Size = New System.Drawing.Size(211, 21)
        Me.txtSubsidyApplied.Name = "txtSubsidyApplied"
        Me.txtSubsidyApplied.TabIndex = 17
        UltraToolTipInfo4.ToolTipText = "Type the applied."
        UltraToolTipInfo4.ToolTipTitle = "Subsidies"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSubsidyApplied, UltraToolTipInfo4)
        '
        'lblNoOfTerms
        '
        Appearance5.TextHAlignAsString = "Right"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblNoOfTerms.Appearance = Appearance5
        Me.lblNoOfTerms.Location = New System.Drawing.Point(9, 143)
        Me.lblNoOfTerms.Name = "lblNoOfTerms"
        Me.lblNoOfTerms.Size = New System.Drawing.Size(140, 23)
        Me.lblNoOfTerms.TabIndex = 18
        Me.lblNoOfTerms.Text = "No Of Terms:"
        '
        'numNoOfTerms
        '
        Me.numNoOfTerms.Location = New System.Drawing.Point(155, 143)
        Me.numNoOfTerms.MinValue = 0
        Me.numNoOfTerms.MaxValue = 255
        Me.numNoOfTerms.Size = New System.Drawing.Size(120, 21)
        Me.numNoOfTerms.Name = "numNoOfTerms"
        Me.numNoOfTerms.TabIndex = 19
        UltraToolTipInfo5.ToolTipText = "Type the no of terms."
        UltraToolTipInfo5.ToolTipTitle = "Subsidies"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numNoOfTerms, UltraToolTipInfo5)
        '
        'frmSubsidy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 380)
        Me.Name = "frmSubsidy"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Subsidies"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubsidyDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSubsidyType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.curSubsidyValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubsidyApplied, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNoOfTerms, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
