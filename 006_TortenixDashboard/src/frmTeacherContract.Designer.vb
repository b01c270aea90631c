<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTeacherContract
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
    Friend WithEvents lblTeacherContractDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTeacherContractDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the teacher contract.", Infragistics.Win.ToolTipImage.[Default], "Teacher Contracts", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblTeacherContractDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtTeacherContractDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTeacherContractDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblTeacherContractDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtTeacherContractDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 82)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Teacher Contract"
        '
        'lblTeacherContractDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblTeacherContractDsc.Appearance = Appearance1
        Me.lblTeacherContractDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblTeacherContractDsc.Name = "lblTeacherContractDsc"
        Me.lblTeacherContractDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblTeacherContractDsc.TabIndex = 10
        Me.lblTeacherContractDsc.Text = "Teacher Contract:"
        '
        'txtTeacherContractDsc
        '
        Me.txtTeacherContractDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtTeacherContractDsc.MaxLength = 50
        Me.txtTeacherContractDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtTeacherContractDsc.Name = "txtTeacherContractDsc"
        Me.txtTeacherContractDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the teacher contract."
        UltraToolTipInfo1.ToolTipTitle = "Teacher Contracts"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTeacherContractDsc, UltraToolTipInfo1)
        '
        'frmTeacherContract
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 272)
        Me.Name = "frmTeacherContract"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Teacher Contracts"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTeacherContractDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
