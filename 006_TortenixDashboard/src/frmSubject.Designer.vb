<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubject
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Subject", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type a name for this subject.", Infragistics.Win.ToolTipImage.Default, "Subject", Infragistics.Win.DefaultableBoolean.[Default])
        Dim AppearanceLabel1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type a name for this subject.", Infragistics.Win.ToolTipImage.Default, "Subject", Infragistics.Win.DefaultableBoolean.[Default])
        Me.txtSubjectDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblEthnicDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubjectDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtSubjectDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblEthnicDsc)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(684, 117)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        UltraToolTipInfo1.ToolTipTextFormatted = "Type a name for this <br/>subject.&edsp;&edsp;Subjects&edsp;<br/>define what pup" & _
    "ils<br/>learn at scheduled&edsp;<br/>activities.<br/>"
        UltraToolTipInfo1.ToolTipTitle = "Subject"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.frmBase_Fill_Panel, UltraToolTipInfo1)
        '
        'txtSubjectDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtSubjectDsc, Tortenix.CoreV4.EnableType.[Select])
        Me.txtSubjectDsc.Location = New System.Drawing.Point(219, 69)
        Me.txtSubjectDsc.MaxLength = 50
        Me.txtSubjectDsc.Name = "txtSubjectDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtSubjectDsc, 2)
        Me.txtSubjectDsc.Size = New System.Drawing.Size(230, 21)
        Me.txtSubjectDsc.TabIndex = 19
        UltraToolTipInfo2.ToolTipText = "Type a name for this subject."
        UltraToolTipInfo2.ToolTipTextFormatted = "Type a name for this <br/>subject.&edsp;&edsp;Subjects&edsp;<br/>define what pup" & _
    "ils<br/>learn at scheduled&edsp;<br/>activities.<br/>"
        UltraToolTipInfo2.ToolTipTitle = "Subject"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSubjectDsc, UltraToolTipInfo2)
        '
        'lblEthnicDsc
        '
        AppearanceLabel1.TextHAlignAsString = "Right"
        Me.lblEthnicDsc.Appearance = AppearanceLabel1
        Me.lblEthnicDsc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblEthnicDsc.Location = New System.Drawing.Point(100, 73)
        Me.lblEthnicDsc.Name = "lblEthnicDsc"
        Me.lblEthnicDsc.Size = New System.Drawing.Size(100, 23)
        Me.lblEthnicDsc.TabIndex = 20
        Me.lblEthnicDsc.Text = "Subject:"
        UltraToolTipInfo3.ToolTipText = "Type a name for this subject."
        UltraToolTipInfo3.ToolTipTextFormatted = "Type a name for this <br/>subject.&edsp;&edsp;Subjects&edsp;<br/>define what pup" & _
    "ils<br/>learn at scheduled&edsp;<br/>activities.<br/>"
        UltraToolTipInfo3.ToolTipTitle = "Subject"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblEthnicDsc, UltraToolTipInfo3)
        '
        'frmSubject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 306)
        Me.Name = "frmSubject"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Subject"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubjectDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtSubjectDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblEthnicDsc As Infragistics.Win.Misc.UltraLabel
End Class
