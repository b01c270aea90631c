<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportDiscipline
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
    Friend WithEvents lblDisciplineDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDisciplineDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkIsReportable As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the discipline.", Infragistics.Win.ToolTipImage.[Default], "Report Disciplines", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if reportable.", Infragistics.Win.ToolTipImage.[Default], "Report Disciplines", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblDisciplineDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtDisciplineDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.chkIsReportable = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDisciplineDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsReportable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDisciplineDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtDisciplineDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIsReportable)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 109)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Report Discipline"
        '
        'lblDisciplineDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblDisciplineDsc.Appearance = Appearance1
        Me.lblDisciplineDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblDisciplineDsc.Name = "lblDisciplineDsc"
        Me.lblDisciplineDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblDisciplineDsc.TabIndex = 10
        Me.lblDisciplineDsc.Text = "Discipline:"
        '
        'txtDisciplineDsc
        '
        Me.txtDisciplineDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtDisciplineDsc.MaxLength = 50
        Me.txtDisciplineDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtDisciplineDsc.Name = "txtDisciplineDsc"
        Me.txtDisciplineDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the discipline."
        UltraToolTipInfo1.ToolTipTitle = "Report Disciplines"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDisciplineDsc, UltraToolTipInfo1)
        '
        'chkIsReportable
        '
        Me.chkIsReportable.Location = New System.Drawing.Point(155, 62)
        Me.chkIsReportable.Size = New System.Drawing.Size(260, 21)
        Me.chkIsReportable.Text = "Reportable"
        Me.chkIsReportable.Name = "chkIsReportable"
        Me.chkIsReportable.TabIndex = 12
        UltraToolTipInfo2.ToolTipText = "Tick if reportable."
        UltraToolTipInfo2.ToolTipTitle = "Report Disciplines"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIsReportable, UltraToolTipInfo2)
        '
        'frmReportDiscipline
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 299)
        Me.Name = "frmReportDiscipline"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Report Disciplines"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDisciplineDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsReportable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
