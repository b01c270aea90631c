<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivityClassification
    Inherits frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents lblActivityClassificationDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtActivityClassificationDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of the Activity Classification", Infragistics.Win.ToolTipImage.[Default], "Activity Classification", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of the Activity Classification", Infragistics.Win.ToolTipImage.[Default], "Activity Classification", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblActivityClassificationDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.txtActivityClassificationDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtActivityClassificationDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblActivityClassificationDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtActivityClassificationDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(675, 122)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblActivityClassificationDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblActivityClassificationDsc.Appearance = Appearance1
        Me.lblActivityClassificationDsc.Location = New System.Drawing.Point(47, 61)
        Me.lblActivityClassificationDsc.Name = "lblActivityClassificationDsc"
        Me.lblActivityClassificationDsc.Size = New System.Drawing.Size(141, 23)
        Me.lblActivityClassificationDsc.TabIndex = 10
        Me.lblActivityClassificationDsc.Text = "Activity Classification:"
        UltraToolTipInfo1.ToolTipText = "Type the name of the Activity Classification"
        UltraToolTipInfo1.ToolTipTitle = "Activity Classification"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblActivityClassificationDsc, UltraToolTipInfo1)
        '
        'txtActivityClassificationDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtActivityClassificationDsc, Tortenix.CoreV4.EnableType.None)
        Me.txtActivityClassificationDsc.Location = New System.Drawing.Point(194, 63)
        Me.txtActivityClassificationDsc.MaxLength = 30
        Me.txtActivityClassificationDsc.Name = "txtActivityClassificationDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtActivityClassificationDsc, 2)
        Me.txtActivityClassificationDsc.Size = New System.Drawing.Size(200, 21)
        Me.txtActivityClassificationDsc.TabIndex = 11
        UltraToolTipInfo2.ToolTipText = "Type the name of the Activity Classification"
        UltraToolTipInfo2.ToolTipTitle = "Activity Classification"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtActivityClassificationDsc, UltraToolTipInfo2)
        '
        'frmActivityClassification
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(675, 311)
        Me.Name = "frmActivityClassification"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Activity Classification"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtActivityClassificationDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
