<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssessment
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
    Friend WithEvents lblAssessmentCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAssessmentCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblAssessmentValue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numAssessmentValue As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblNQEQUIV As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numNQEQUIV As Infragistics.Win.UltraWinEditors.UltraNumericEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the assessment code.", Infragistics.Win.ToolTipImage.[Default], "Assessments", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the value.", Infragistics.Win.ToolTipImage.[Default], "Assessments", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the nq equivalent.", Infragistics.Win.ToolTipImage.[Default], "Assessments", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblAssessmentCode = New Infragistics.Win.Misc.UltraLabel
        Me.txtAssessmentCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblAssessmentValue = New Infragistics.Win.Misc.UltraLabel
        Me.numAssessmentValue = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblNQEQUIV = New Infragistics.Win.Misc.UltraLabel
        Me.numNQEQUIV = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAssessmentCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAssessmentValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNQEQUIV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAssessmentCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtAssessmentCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAssessmentValue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numAssessmentValue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNQEQUIV)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numNQEQUIV)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 136)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Assessment"
        '
        'lblAssessmentCode
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblAssessmentCode.Appearance = Appearance1
        Me.lblAssessmentCode.Location = New System.Drawing.Point(9, 35)
        Me.lblAssessmentCode.Name = "lblAssessmentCode"
        Me.lblAssessmentCode.Size = New System.Drawing.Size(140, 23)
        Me.lblAssessmentCode.TabIndex = 10
        Me.lblAssessmentCode.Text = "Assessment Code:"
        '
        'txtAssessmentCode
        '
        Me.txtAssessmentCode.Location = New System.Drawing.Point(155, 35)
        Me.txtAssessmentCode.MaxLength = 20
        Me.txtAssessmentCode.Size = New System.Drawing.Size(211, 21)
        Me.txtAssessmentCode.Name = "txtAssessmentCode"
        Me.txtAssessmentCode.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the assessment code."
        UltraToolTipInfo1.ToolTipTitle = "Assessments"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAssessmentCode, UltraToolTipInfo1)
        '
        'lblAssessmentValue
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblAssessmentValue.Appearance = Appearance2
        Me.lblAssessmentValue.Location = New System.Drawing.Point(9, 62)
        Me.lblAssessmentValue.Name = "lblAssessmentValue"
        Me.lblAssessmentValue.Size = New System.Drawing.Size(140, 23)
        Me.lblAssessmentValue.TabIndex = 12
        Me.lblAssessmentValue.Text = "Value:"
        '
        'numAssessmentValue
        '
        Me.numAssessmentValue.Location = New System.Drawing.Point(155, 62)
        Me.numAssessmentValue.MinValue = -32768
        Me.numAssessmentValue.MaxValue = 32767
        Me.numAssessmentValue.Size = New System.Drawing.Size(120, 21)
        Me.numAssessmentValue.Name = "numAssessmentValue"
        Me.numAssessmentValue.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Type the value."
        UltraToolTipInfo2.ToolTipTitle = "Assessments"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numAssessmentValue, UltraToolTipInfo2)
        '
        'lblNQEQUIV
        '
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblNQEQUIV.Appearance = Appearance3
        Me.lblNQEQUIV.Location = New System.Drawing.Point(9, 89)
        Me.lblNQEQUIV.Name = "lblNQEQUIV"
        Me.lblNQEQUIV.Size = New System.Drawing.Size(140, 23)
        Me.lblNQEQUIV.TabIndex = 14
        Me.lblNQEQUIV.Text = "NQ Equivalent:"
        '
        'numNQEQUIV
        '
        Me.numNQEQUIV.Location = New System.Drawing.Point(155, 89)
        Me.numNQEQUIV.MinValue = -32768
        Me.numNQEQUIV.MaxValue = 32767
        Me.numNQEQUIV.Size = New System.Drawing.Size(120, 21)
        Me.numNQEQUIV.Name = "numNQEQUIV"
        Me.numNQEQUIV.TabIndex = 15
        UltraToolTipInfo3.ToolTipText = "Type the nq equivalent."
        UltraToolTipInfo3.ToolTipTitle = "Assessments"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numNQEQUIV, UltraToolTipInfo3)
        '
        'frmAssessment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 326)
        Me.Name = "frmAssessment"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Assessments"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAssessmentCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAssessmentValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNQEQUIV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
