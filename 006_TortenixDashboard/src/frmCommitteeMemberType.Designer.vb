<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCommitteeMemberType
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
    Friend WithEvents lblCommitteeMemberTypeDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCommitteeMemberTypeDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the member type.", Infragistics.Win.ToolTipImage.[Default], "Committee Member Types", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblCommitteeMemberTypeDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtCommitteeMemberTypeDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCommitteeMemberTypeDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCommitteeMemberTypeDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtCommitteeMemberTypeDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 82)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Committee Member Type"
        '
        'lblCommitteeMemberTypeDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblCommitteeMemberTypeDsc.Appearance = Appearance1
        Me.lblCommitteeMemberTypeDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblCommitteeMemberTypeDsc.Name = "lblCommitteeMemberTypeDsc"
        Me.lblCommitteeMemberTypeDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblCommitteeMemberTypeDsc.TabIndex = 10
        Me.lblCommitteeMemberTypeDsc.Text = "Member Type:"
        '
        'txtCommitteeMemberTypeDsc
        '
        Me.txtCommitteeMemberTypeDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtCommitteeMemberTypeDsc.MaxLength = 50
        Me.txtCommitteeMemberTypeDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtCommitteeMemberTypeDsc.Name = "txtCommitteeMemberTypeDsc"
        Me.txtCommitteeMemberTypeDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the member type."
        UltraToolTipInfo1.ToolTipTitle = "Committee Member Types"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtCommitteeMemberTypeDsc, UltraToolTipInfo1)
        '
        'frmCommitteeMemberType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 272)
        Me.Name = "frmCommitteeMemberType"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Committee Member Types"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCommitteeMemberTypeDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
