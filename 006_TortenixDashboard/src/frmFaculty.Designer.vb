<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFaculty
    Inherits frmRecordCardBase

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
    Friend WithEvents lblFaculty As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtFacultyDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Faculty", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Faculty", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblFaculty = New Infragistics.Win.Misc.UltraLabel()
        Me.txtFacultyDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFacultyDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFaculty)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtFacultyDsc)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(735, 102)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblFaculty
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblFaculty.Appearance = Appearance1
        Me.lblFaculty.Location = New System.Drawing.Point(40, 48)
        Me.lblFaculty.Name = "lblFaculty"
        Me.lblFaculty.Size = New System.Drawing.Size(100, 23)
        Me.lblFaculty.TabIndex = 2
        Me.lblFaculty.Text = "Faculty:"
        UltraToolTipInfo1.ToolTipTextFormatted = "Type a name for this Faculty.<br/> Teachers can belong to one <br/>Faculty only."
        UltraToolTipInfo1.ToolTipTitle = "Faculty"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblFaculty, UltraToolTipInfo1)
        '
        'txtFacultyDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtFacultyDsc, Tortenix.CoreV4.EnableType.Always)
        Me.txtFacultyDsc.Location = New System.Drawing.Point(146, 44)
        Me.txtFacultyDsc.MaxLength = 50
        Me.txtFacultyDsc.Name = "txtFacultyDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtFacultyDsc, 2)
        Me.txtFacultyDsc.Size = New System.Drawing.Size(230, 21)
        Me.txtFacultyDsc.TabIndex = 3
        UltraToolTipInfo2.ToolTipTextFormatted = "Type a name for this Faculty.<br/> Teachers can belong to one <br/>Faculty only."
        UltraToolTipInfo2.ToolTipTitle = "Faculty"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFacultyDsc, UltraToolTipInfo2)
        '
        'frmFaculty
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(735, 291)
        Me.Name = "frmFaculty"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Faculties"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFacultyDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
