<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCommittee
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
    Friend WithEvents lblCommitteeDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCommitteeDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblSchoolID As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxSchoolID As Infragistics.Win.UltraWinGrid.UltraCombo

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the committee.", Infragistics.Win.ToolTipImage.[Default], "Committees", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the school.", Infragistics.Win.ToolTipImage.[Default], "Committees", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblCommitteeDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtCommitteeDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblSchoolID = New Infragistics.Win.Misc.UltraLabel
        Me.cbxSchoolID = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCommitteeDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchoolID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCommitteeDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtCommitteeDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblSchoolID)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxSchoolID)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 109)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Committee"
        '
        'lblCommitteeDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblCommitteeDsc.Appearance = Appearance1
        Me.lblCommitteeDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblCommitteeDsc.Name = "lblCommitteeDsc"
        Me.lblCommitteeDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblCommitteeDsc.TabIndex = 10
        Me.lblCommitteeDsc.Text = "Committee:"
        '
        'txtCommitteeDsc
        '
        Me.txtCommitteeDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtCommitteeDsc.MaxLength = 50
        Me.txtCommitteeDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtCommitteeDsc.Name = "txtCommitteeDsc"
        Me.txtCommitteeDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the committee."
        UltraToolTipInfo1.ToolTipTitle = "Committees"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtCommitteeDsc, UltraToolTipInfo1)
        '
        'lblSchoolID
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblSchoolID.Appearance = Appearance2
        Me.lblSchoolID.Location = New System.Drawing.Point(9, 62)
        Me.lblSchoolID.Name = "lblSchoolID"
        Me.lblSchoolID.Size = New System.Drawing.Size(140, 23)
        Me.lblSchoolID.TabIndex = 12
        Me.lblSchoolID.Text = "School:"
        '
        'cbxSchoolID
        '
        Me.cbxSchoolID.Location = New System.Drawing.Point(155, 62)
        Me.cbxSchoolID.LimitToList = True
        Me.cbxSchoolID.Size = New System.Drawing.Size(211, 21)
        Me.cbxSchoolID.Name = "cbxSchoolID"
        Me.cbxSchoolID.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Select the school."
        UltraToolTipInfo2.ToolTipTitle = "Committees"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchoolID, UltraToolTipInfo2)
        '
        'frmCommittee
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 299)
        Me.Name = "frmCommittee"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Committees"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCommitteeDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchoolID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
