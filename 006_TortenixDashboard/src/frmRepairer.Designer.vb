<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRepairer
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
    Friend WithEvents lblName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtName As Tortenix.CoreV4.TortenixName
    Friend WithEvents lblAddress As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAddress As Tortenix.Dashboard.TortenixAddress
    Friend WithEvents lblLandLine1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtLandLine1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblMobile1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtMobile1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblEmail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblNotes As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rtfNotes As Tortenix.CoreV4.TortenixRichTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the repairer's name.", Infragistics.Win.ToolTipImage.[Default], "Repairers", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the repairer's address.", Infragistics.Win.ToolTipImage.[Default], "Repairers", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the repairer's telno.", Infragistics.Win.ToolTipImage.[Default], "Repairers", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the repairer's mobno.", Infragistics.Win.ToolTipImage.[Default], "Repairers", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the repairer's email.", Infragistics.Win.ToolTipImage.[Default], "Repairers", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the repairer's notes.", Infragistics.Win.ToolTipImage.[Default], "Repairers", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblName = New Infragistics.Win.Misc.UltraLabel
        Me.txtName = New Tortenix.CoreV4.TortenixName
        Me.lblAddress = New Infragistics.Win.Misc.UltraLabel
        Me.txtAddress = New Tortenix.Dashboard.TortenixAddress
        Me.lblLandLine1 = New Infragistics.Win.Misc.UltraLabel
        Me.txtLandLine1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblMobile1 = New Infragistics.Win.Misc.UltraLabel
        Me.txtMobile1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblEmail = New Infragistics.Win.Misc.UltraLabel
        Me.txtEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblNotes = New Infragistics.Win.Misc.UltraLabel
        Me.rtfNotes = New Tortenix.CoreV4.TortenixRichTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLandLine1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAddress)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtAddress)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLandLine1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtLandLine1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblMobile1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtMobile1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblEmail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtEmail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rtfNotes)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 392)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Repairer"
        '
        'lblName
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblName.Appearance = Appearance1
        Me.lblName.Location = New System.Drawing.Point(9, 35)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(140, 23)
        Me.lblName.TabIndex = 10
        Me.lblName.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(155, 35)
        Me.txtName.Size = New System.Drawing.Size(250, 22)
        Me.txtName.Name = "txtName"
        Me.txtName.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the repairer's name."
        UltraToolTipInfo1.ToolTipTitle = "Repairers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtName, UltraToolTipInfo1)
        '
        'lblAddress
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblAddress.Appearance = Appearance2
        Me.lblAddress.Location = New System.Drawing.Point(9, 63)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(140, 23)
        Me.lblAddress.TabIndex = 12
        Me.lblAddress.Text = "Address:"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(155, 63)
        Me.txtAddress.Size = New System.Drawing.Size(250, 96)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Type the repairer's address."
        UltraToolTipInfo2.ToolTipTitle = "Repairers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAddress, UltraToolTipInfo2)
        '
        'lblLandLine1
        '
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblLandLine1.Appearance = Appearance3
        Me.lblLandLine1.Location = New System.Drawing.Point(9, 165)
        Me.lblLandLine1.Name = "lblLandLine1"
        Me.lblLandLine1.Size = New System.Drawing.Size(140, 23)
        Me.lblLandLine1.TabIndex = 14
        Me.lblLandLine1.Text = "TelNo:"
        '
        'txtLandLine1
        '
        Me.txtLandLine1.Location = New System.Drawing.Point(155, 165)
        Me.txtLandLine1.MaxLength = 30
        Me.txtLandLine1.Size = New System.Drawing.Size(211, 21)
        Me.txtLandLine1.Name = "txtLandLine1"
        Me.txtLandLine1.TabIndex = 15
        UltraToolTipInfo3.ToolTipText = "Type the repairer's telno."
        UltraToolTipInfo3.ToolTipTitle = "Repairers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLandLine1, UltraToolTipInfo3)
        '
        'lblMobile1
        '
        Appearance4.TextHAlignAsString = "Right"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblMobile1.Appearance = Appearance4
        Me.lblMobile1.Location = New System.Drawing.Point(9, 192)
        Me.lblMobile1.Name = "lblMobile1"
        Me.lblMobile1.Size = New System.Drawing.Size(140, 23)
        Me.lblMobile1.TabIndex = 16
        Me.lblMobile1.Text = "MobNo:"
        '
        'txtMobile1
        '
        Me.txtMobile1.Location = New System.Drawing.Point(155, 192)
        Me.txtMobile1.MaxLength = 30
        Me.txtMobile1.Size = New System.Drawing.Size(211, 21)
        Me.txtMobile1.Name = "txtMobile1"
        Me.txtMobile1.TabIndex = 17
        UltraToolTipInfo4.ToolTipText = "Type the repairer's mobno."
        UltraToolTipInfo4.ToolTipTitle = "Repairers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMobile1, UltraToolTipInfo4)
        '
        'lblEmail
        '
        Appearance5.TextHAlignAsString = "Right"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblEmail.Appearance = Appearance5
        Me.lblEmail.Location = New System.Drawing.Point(9, 219)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(140, 23)
        Me.lblEmail.TabIndex = 18
        Me.lblEmail.Text = "Email:"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(155, 219)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Size = New System.Drawing.Size(211, 21)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.TabIndex = 19
        UltraToolTipInfo5.ToolTipText = "Type the repairer's email."
        UltraToolTipInfo5.ToolTipTitle = "Repairers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEmail, UltraToolTipInfo5)
        '
        'lblNotes
        '
        Appearance6.TextHAlignAsString = "Right"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblNotes.Appearance = Appearance6
        Me.lblNotes.Location = New System.Drawing.Point(9, 246)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(140, 23)
        Me.lblNotes.TabIndex = 20
        Me.lblNotes.Text = "Notes:"
        '
        'rtfNotes
        '
        Me.rtfNotes.Location = New System.Drawing.Point(155, 246)
        Me.rtfNotes.Size = New System.Drawing.Size(420, 120)
        Me.rtfNotes.Name = "rtfNotes"
        Me.rtfNotes.TabIndex = 21
        UltraToolTipInfo6.ToolTipText = "Type the repairer's notes."
        UltraToolTipInfo6.ToolTipTitle = "Repairers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rtfNotes, UltraToolTipInfo6)
        '
        'frmRepairer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 582)
        Me.Name = "frmRepairer"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Repairers"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLandLine1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
