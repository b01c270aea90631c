<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGenre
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
    Friend WithEvents txtGenreDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblEthnicDsc As Infragistics.Win.Misc.UltraLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Genre", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Genre", Infragistics.Win.DefaultableBoolean.[Default])
        Me.txtGenreDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblEthnicDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGenreDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtGenreDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblEthnicDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(592, 119)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'txtGenreDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtGenreDsc, Tortenix.CoreV4.EnableType.None)
        Me.txtGenreDsc.Location = New System.Drawing.Point(208, 22)
        Me.txtGenreDsc.MaxLength = 30
        Me.txtGenreDsc.Name = "txtGenreDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtGenreDsc, 2)
        Me.txtGenreDsc.Size = New System.Drawing.Size(230, 21)
        Me.txtGenreDsc.TabIndex = 15
        UltraToolTipInfo1.ToolTipTextFormatted = "Type the name<br/>of the genre."
        UltraToolTipInfo1.ToolTipTitle = "Genre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtGenreDsc, UltraToolTipInfo1)
        '
        'lblEthnicDsc
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.lblEthnicDsc.Appearance = Appearance13
        Me.lblEthnicDsc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblEthnicDsc.Location = New System.Drawing.Point(89, 26)
        Me.lblEthnicDsc.Name = "lblEthnicDsc"
        Me.lblEthnicDsc.Size = New System.Drawing.Size(100, 23)
        Me.lblEthnicDsc.TabIndex = 18
        Me.lblEthnicDsc.Text = "Genre:"
        UltraToolTipInfo2.ToolTipTextFormatted = "Type the name<br/>of the genre."
        UltraToolTipInfo2.ToolTipTitle = "Genre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblEthnicDsc, UltraToolTipInfo2)
        '
        'frmGenre
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 308)
        Me.Name = "frmGenre"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Genre"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGenreDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
