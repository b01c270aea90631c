<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBank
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
    Friend WithEvents lblBankAccName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBankAccName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblBankSort As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBankSort As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblBankAcc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBankAcc As Infragistics.Win.UltraWinEditors.UltraTextEditor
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the bank's name.", Infragistics.Win.ToolTipImage.[Default], "Banks", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the bank's address.", Infragistics.Win.ToolTipImage.[Default], "Banks", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the bank's telno.", Infragistics.Win.ToolTipImage.[Default], "Banks", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the bank's mobno.", Infragistics.Win.ToolTipImage.[Default], "Banks", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the bank's email.", Infragistics.Win.ToolTipImage.[Default], "Banks", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the bank's account name.", Infragistics.Win.ToolTipImage.[Default], "Banks", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the bank's sort code.", Infragistics.Win.ToolTipImage.[Default], "Banks", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the bank's account number.", Infragistics.Win.ToolTipImage.[Default], "Banks", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the bank's notes.", Infragistics.Win.ToolTipImage.[Default], "Banks", Infragistics.Win.DefaultableBoolean.[Default])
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
        Me.lblBankAccName = New Infragistics.Win.Misc.UltraLabel
        Me.txtBankAccName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblBankSort = New Infragistics.Win.Misc.UltraLabel
        Me.txtBankSort = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblBankAcc = New Infragistics.Win.Misc.UltraLabel
        Me.txtBankAcc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblNotes = New Infragistics.Win.Misc.UltraLabel
        Me.rtfNotes = New Tortenix.CoreV4.TortenixRichTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLandLine1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankAccName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankSort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankAcc, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBankAccName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtBankAccName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBankSort)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtBankSort)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBankAcc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtBankAcc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rtfNotes)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 473)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Bank"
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
        UltraToolTipInfo1.ToolTipText = "Type the bank's name."
        UltraToolTipInfo1.ToolTipTitle = "Banks"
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
        UltraToolTipInfo2.ToolTipText = "Type the bank's address."
        UltraToolTipInfo2.ToolTipTitle = "Banks"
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
        UltraToolTipInfo3.ToolTipText = "Type the bank's telno."
        UltraToolTipInfo3.ToolTipTitle = "Banks"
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
        UltraToolTipInfo4.ToolTipText = "Type the bank's mobno."
        UltraToolTipInfo4.ToolTipTitle = "Banks"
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
        UltraToolTipInfo5.ToolTipText = "Type the bank's email."
        UltraToolTipInfo5.ToolTipTitle = "Banks"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEmail, UltraToolTipInfo5)
        '
        'lblBankAccName
        '
        Appearance6.TextHAlignAsString = "Right"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblBankAccName.Appearance = Appearance6
        Me.lblBankAccName.Location = New System.Drawing.Point(9, 246)
        Me.lblBankAccName.Name = "lblBankAccName"
        Me.lblBankAccName.Size = New System.Drawing.Size(140, 23)
        Me.lblBankAccName.TabIndex = 20
        Me.lblBankAccName.Text = "Account Name:"
        '
        'txtBankAccName
        '
        Me.txtBankAccName.Location = New System.Drawing.Point(155, 246)
        Me.txtBankAccName.MaxLength = 50
        Me.txtBankAccName.Size = New System.Drawing.Size(211, 21)
        Me.txtBankAccName.Name = "txtBankAccName"
        Me.txtBankAccName.TabIndex = 21
        UltraToolTipInfo6.ToolTipText = "Type the bank's account name."
        UltraToolTipInfo6.ToolTipTitle = "Banks"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBankAccName, UltraToolTipInfo6)
        '
        'lblBankSort
        '
        Appearance7.TextHAlignAsString = "Right"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblBankSort.Appearance = Appearance7
        Me.lblBankSort.Location = New System.Drawing.Point(9, 273)
        Me.lblBankSort.Name = "lblBankSort"
        Me.lblBankSort.Size = New System.Drawing.Size(140, 23)
        Me.lblBankSort.TabIndex = 22
        Me.lblBankSort.Text = "Sort Code:"
        '
        'txtBankSort
        '
        Me.txtBankSort.Location = New System.Drawing.Point(155, 273)
        Me.txtBankSort.MaxLength = 30
        Me.txtBankSort.Size = New System.Drawing.Size(211, 21)
        Me.txtBankSort.Name = "txtBankSort"
        Me.txtBankSort.TabIndex = 23
        UltraToolTipInfo7.ToolTipText = "Type the bank's sort code."
        UltraToolTipInfo7.ToolTipTitle = "Banks"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBankSort, UltraToolTipInfo7)
        '
        'lblBankAcc
        '
        Appearance8.TextHAlignAsString = "Right"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblBankAcc.Appearance = Appearance8
        Me.lblBankAcc.Location = New System.Drawing.Point(9, 300)
        Me.lblBankAcc.Name = "lblBankAcc"
        Me.lblBankAcc.Size = New System.Drawing.Size(140, 23)
        Me.lblBankAcc.TabIndex = 24
        Me.lblBankAcc.Text = "Account Number:"
        '
        'txtBankAcc
        '
        Me.txtBankAcc.Location = New System.Drawing.Point(155, 300)
        Me.txtBankAcc.MaxLength = 30
        Me.txtBankAcc.Size = New System.Drawing.Size(211, 21)
        Me.txtBankAcc.Name = "txtBankAcc"
        Me.txtBankAcc.TabIndex = 25
        UltraToolTipInfo8.ToolTipText = "Type the bank's account number."
        UltraToolTipInfo8.ToolTipTitle = "Banks"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBankAcc, UltraToolTipInfo8)
        '
        'lblNotes
        '
        Appearance9.TextHAlignAsString = "Right"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblNotes.Appearance = Appearance9
        Me.lblNotes.Location = New System.Drawing.Point(9, 327)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(140, 23)
        Me.lblNotes.TabIndex = 26
        Me.lblNotes.Text = "Notes:"
        '
        'rtfNotes
        '
        Me.rtfNotes.Location = New System.Drawing.Point(155, 327)
        Me.rtfNotes.Size = New System.Drawing.Size(420, 120)
        Me.rtfNotes.Name = "rtfNotes"
        Me.rtfNotes.TabIndex = 27
        UltraToolTipInfo9.ToolTipText = "Type the bank's notes."
        UltraToolTipInfo9.ToolTipTitle = "Banks"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rtfNotes, UltraToolTipInfo9)
        '
        'frmBank
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 663)
        Me.Name = "frmBank"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Banks"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLandLine1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankAccName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankSort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankAcc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
