Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSchoolType
    Inherits frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblSchoolTypeDsc As UltraLabel
    Friend WithEvents txtSchoolTypeDsc As UltraTextEditor

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of a school type.", Infragistics.Win.ToolTipImage.Default, "School Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of a school type.", Infragistics.Win.ToolTipImage.Default, "School Type", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblSchoolTypeDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSchoolTypeDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSchoolTypeDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblSchoolTypeDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtSchoolTypeDsc)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(693, 93)
        InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        Me.UltraToolTipManager1.ToolTipTitle = "Area"
        '
        'lblSchoolTypeDsc
        '
        Appearance21.TextHAlignAsString = "Right"
        Appearance21.TextVAlignAsString = "Middle"
        Me.lblSchoolTypeDsc.Appearance = Appearance21
        Me.lblSchoolTypeDsc.Location = New System.Drawing.Point(6, 35)
        Me.lblSchoolTypeDsc.Name = "lblSchoolTypeDsc"
        Me.lblSchoolTypeDsc.Size = New System.Drawing.Size(76, 23)
        Me.lblSchoolTypeDsc.TabIndex = 10
        Me.lblSchoolTypeDsc.Text = "School Type:"
        UltraToolTipInfo1.ToolTipText = "Type the name of a school type."
        UltraToolTipInfo1.ToolTipTitle = "School Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblSchoolTypeDsc, UltraToolTipInfo1)
        '
        'txtSchoolTypeDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtSchoolTypeDsc, Tortenix.CoreV4.EnableType.Enabled)
        Me.txtSchoolTypeDsc.Location = New System.Drawing.Point(88, 35)
        Me.txtSchoolTypeDsc.MaxLength = 30
        Me.txtSchoolTypeDsc.Name = "txtSchoolTypeDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtSchoolTypeDsc, 2)
        Me.txtSchoolTypeDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtSchoolTypeDsc.TabIndex = 11
        UltraToolTipInfo2.ToolTipText = "Type the name of a school type."
        UltraToolTipInfo2.ToolTipTitle = "School Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSchoolTypeDsc, UltraToolTipInfo2)
        '
        'frmSchoolType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6, 13)
        Me.ClientSize = New System.Drawing.Size(693, 282)
        Me.Name = "frmSchoolType"
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "School Types"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSchoolTypeDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
