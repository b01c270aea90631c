<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportTechnique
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
    Friend WithEvents lblTechniqueDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTechniqueDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblReportTechniqueCategory As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxReportTechniqueCategory As Infragistics.Win.UltraWinGrid.UltraCombo

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the technique.", Infragistics.Win.ToolTipImage.[Default], "Report Techniques", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the category.", Infragistics.Win.ToolTipImage.[Default], "Report Techniques", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblTechniqueDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtTechniqueDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblReportTechniqueCategory = New Infragistics.Win.Misc.UltraLabel
        Me.cbxReportTechniqueCategory = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTechniqueDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxReportTechniqueCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblTechniqueDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtTechniqueDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblReportTechniqueCategory)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxReportTechniqueCategory)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 109)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Report Technique"
        '
        'lblTechniqueDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblTechniqueDsc.Appearance = Appearance1
        Me.lblTechniqueDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblTechniqueDsc.Name = "lblTechniqueDsc"
        Me.lblTechniqueDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblTechniqueDsc.TabIndex = 10
        Me.lblTechniqueDsc.Text = "Technique:"
        '
        'txtTechniqueDsc
        '
        Me.txtTechniqueDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtTechniqueDsc.MaxLength = 50
        Me.txtTechniqueDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtTechniqueDsc.Name = "txtTechniqueDsc"
        Me.txtTechniqueDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the technique."
        UltraToolTipInfo1.ToolTipTitle = "Report Techniques"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTechniqueDsc, UltraToolTipInfo1)
        '
        'lblReportTechniqueCategory
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblReportTechniqueCategory.Appearance = Appearance2
        Me.lblReportTechniqueCategory.Location = New System.Drawing.Point(9, 62)
        Me.lblReportTechniqueCategory.Name = "lblReportTechniqueCategory"
        Me.lblReportTechniqueCategory.Size = New System.Drawing.Size(140, 23)
        Me.lblReportTechniqueCategory.TabIndex = 12
        Me.lblReportTechniqueCategory.Text = "Category:"
        '
        'cbxReportTechniqueCategory
        '
        Me.cbxReportTechniqueCategory.Location = New System.Drawing.Point(155, 62)
        Me.cbxReportTechniqueCategory.LimitToList = True
        Me.cbxReportTechniqueCategory.Size = New System.Drawing.Size(211, 21)
        Me.cbxReportTechniqueCategory.Name = "cbxReportTechniqueCategory"
        Me.cbxReportTechniqueCategory.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Select the category."
        UltraToolTipInfo2.ToolTipTitle = "Report Techniques"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxReportTechniqueCategory, UltraToolTipInfo2)
        '
        'frmReportTechnique
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 299)
        Me.Name = "frmReportTechnique"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Report Techniques"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTechniqueDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxReportTechniqueCategory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
