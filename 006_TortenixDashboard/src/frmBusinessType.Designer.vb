<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBusinessType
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
    Friend WithEvents lblBusinessTypeDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBusinessTypeDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the business type.", Infragistics.Win.ToolTipImage.[Default], "Business Types", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblBusinessTypeDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtBusinessTypeDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBusinessTypeDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBusinessTypeDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtBusinessTypeDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 82)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Business Type"
        '
        'lblBusinessTypeDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblBusinessTypeDsc.Appearance = Appearance1
        Me.lblBusinessTypeDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblBusinessTypeDsc.Name = "lblBusinessTypeDsc"
        Me.lblBusinessTypeDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblBusinessTypeDsc.TabIndex = 10
        Me.lblBusinessTypeDsc.Text = "Business Type:"
        '
        'txtBusinessTypeDsc
        '
        Me.txtBusinessTypeDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtBusinessTypeDsc.MaxLength = 50
        Me.txtBusinessTypeDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtBusinessTypeDsc.Name = "txtBusinessTypeDsc"
        Me.txtBusinessTypeDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the business type."
        UltraToolTipInfo1.ToolTipTitle = "Business Types"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBusinessTypeDsc, UltraToolTipInfo1)
        '
        'frmBusinessType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 272)
        Me.Name = "frmBusinessType"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Business Types"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBusinessTypeDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
