<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintUnallocatedPupils
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the year where pupils haven't been progressed from", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Choose a calendar upon which to base the scheduling at this school.", Infragistics.Win.ToolTipImage.Default, "Calendar", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Calendar", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblYear = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxYear = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxProvisionType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblProvisionType = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkIncludePupilNotes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePupilNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludePupilNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel2)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxProvisionType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProvisionType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxYear)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblYear)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(593, 163)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblYear
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblYear.Appearance = Appearance1
        Me.lblYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblYear.Location = New System.Drawing.Point(0, 58)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(142, 23)
        Me.lblYear.TabIndex = 0
        Me.lblYear.Text = "Pupil having tuition in:"
        '
        'cbxYear
        '
        Me.cbxYear.Location = New System.Drawing.Point(148, 56)
        Me.cbxYear.Name = "cbxYear"
        Me.cbxYear.Size = New System.Drawing.Size(88, 22)
        Me.cbxYear.TabIndex = 1
        UltraToolTipInfo1.ToolTipText = "Enter the year where pupils haven't been progressed from"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxYear, UltraToolTipInfo1)
        '
        'cbxProvisionType
        '
        Me.cbxProvisionType.Location = New System.Drawing.Point(148, 28)
        Me.cbxProvisionType.Name = "cbxProvisionType"
        Me.cbxProvisionType.Size = New System.Drawing.Size(245, 22)
        Me.cbxProvisionType.TabIndex = 32
        UltraToolTipInfo8.ToolTipText = "Choose a calendar upon which to base the scheduling at this school."
        UltraToolTipInfo8.ToolTipTitle = "Calendar"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxProvisionType, UltraToolTipInfo8)
        '
        'lblProvisionType
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblProvisionType.Appearance = Appearance2
        Me.lblProvisionType.Location = New System.Drawing.Point(32, 29)
        Me.lblProvisionType.Name = "lblProvisionType"
        Me.lblProvisionType.Size = New System.Drawing.Size(110, 18)
        Me.lblProvisionType.TabIndex = 33
        Me.lblProvisionType.Text = "Provision Type:"
        UltraToolTipInfo2.ToolTipTextFormatted = "Choose a calendar upon which <br/>to base the scheduling at this school."
        UltraToolTipInfo2.ToolTipTitle = "Calendar"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblProvisionType, UltraToolTipInfo2)
        '
        'UltraLabel2
        '
        Appearance3.TextHAlignAsString = "Left"
        Me.UltraLabel2.Appearance = Appearance3
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.UltraLabel2.Location = New System.Drawing.Point(242, 58)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(337, 23)
        Me.UltraLabel2.TabIndex = 34
        Me.UltraLabel2.Text = "but not yet progressed and allocated into the following year."
        '
        'chkIncludePupilNotes
        '
        Appearance4.TextHAlignAsString = "Left"
        Me.chkIncludePupilNotes.Appearance = Appearance4
        Me.chkIncludePupilNotes.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePupilNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludePupilNotes.Location = New System.Drawing.Point(148, 105)
        Me.chkIncludePupilNotes.Name = "chkIncludePupilNotes"
        Me.chkIncludePupilNotes.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludePupilNotes.TabIndex = 104
        Me.chkIncludePupilNotes.Text = "Include Pupil Notes"
        '
        'frmPrintUnallocatedPupils
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(593, 352)
        Me.Name = "frmPrintUnallocatedPupils"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Unallocated Pupils List"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePupilNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbxYear As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblYear As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxProvisionType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblProvisionType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkIncludePupilNotes As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
