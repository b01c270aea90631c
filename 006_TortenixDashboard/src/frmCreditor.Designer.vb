<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreditor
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
    Friend WithEvents lblPayName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPayName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblAccountNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAccountNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblBankName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBankName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblBankSort As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBankSort As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblBankAcc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBankAcc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblCreditLimit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numCreditLimit As Infragistics.Win.UltraWinEditors.UltraNumericEditor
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the creditor's name.", Infragistics.Win.ToolTipImage.[Default], "Creditors", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the creditor's address.", Infragistics.Win.ToolTipImage.[Default], "Creditors", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the creditor's telno.", Infragistics.Win.ToolTipImage.[Default], "Creditors", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the creditor's mobno.", Infragistics.Win.ToolTipImage.[Default], "Creditors", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the creditor's email.", Infragistics.Win.ToolTipImage.[Default], "Creditors", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the creditor's pay name.", Infragistics.Win.ToolTipImage.[Default], "Creditors", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the creditor's account no.", Infragistics.Win.ToolTipImage.[Default], "Creditors", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the creditor's bank name.", Infragistics.Win.ToolTipImage.[Default], "Creditors", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the creditor's sort code.", Infragistics.Win.ToolTipImage.[Default], "Creditors", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the creditor's bank account number.", Infragistics.Win.ToolTipImage.[Default], "Creditors", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the creditor's credit limit.", Infragistics.Win.ToolTipImage.[Default], "Creditors", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the creditor's notes.", Infragistics.Win.ToolTipImage.[Default], "Creditors", Infragistics.Win.DefaultableBoolean.[Default])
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
        Me.lblPayName = New Infragistics.Win.Misc.UltraLabel
        Me.txtPayName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblAccountNo = New Infragistics.Win.Misc.UltraLabel
        Me.txtAccountNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblBankName = New Infragistics.Win.Misc.UltraLabel
        Me.txtBankName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblBankSort = New Infragistics.Win.Misc.UltraLabel
        Me.txtBankSort = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblBankAcc = New Infragistics.Win.Misc.UltraLabel
        Me.txtBankAcc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblCreditLimit = New Infragistics.Win.Misc.UltraLabel
        Me.numCreditLimit = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblNotes = New Infragistics.Win.Misc.UltraLabel
        Me.rtfNotes = New Tortenix.CoreV4.TortenixRichTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLandLine1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccountNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankSort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankAcc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCreditLimit, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblPayName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPayName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAccountNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtAccountNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBankName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtBankName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBankSort)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtBankSort)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBankAcc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtBankAcc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCreditLimit)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numCreditLimit)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rtfNotes)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 554)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Creditor"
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
        UltraToolTipInfo1.ToolTipText = "Type the creditor's name."
        UltraToolTipInfo1.ToolTipTitle = "Creditors"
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
        UltraToolTipInfo2.ToolTipText = "Type the creditor's address."
        UltraToolTipInfo2.ToolTipTitle = "Creditors"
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
        UltraToolTipInfo3.ToolTipText = "Type the creditor's telno."
        UltraToolTipInfo3.ToolTipTitle = "Creditors"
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
        UltraToolTipInfo4.ToolTipText = "Type the creditor's mobno."
        UltraToolTipInfo4.ToolTipTitle = "Creditors"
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
        UltraToolTipInfo5.ToolTipText = "Type the creditor's email."
        UltraToolTipInfo5.ToolTipTitle = "Creditors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEmail, UltraToolTipInfo5)
        '
        'lblPayName
        '
        Appearance6.TextHAlignAsString = "Right"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblPayName.Appearance = Appearance6
        Me.lblPayName.Location = New System.Drawing.Point(9, 246)
        Me.lblPayName.Name = "lblPayName"
        Me.lblPayName.Size = New System.Drawing.Size(140, 23)
        Me.lblPayName.TabIndex = 20
        Me.lblPayName.Text = "Pay Name:"
        '
        'txtPayName
        '
        Me.txtPayName.Location = New System.Drawing.Point(155, 246)
        Me.txtPayName.MaxLength = 50
        Me.txtPayName.Size = New System.Drawing.Size(211, 21)
        Me.txtPayName.Name = "txtPayName"
        Me.txtPayName.TabIndex = 21
        UltraToolTipInfo6.ToolTipText = "Type the creditor's pay name."
        UltraToolTipInfo6.ToolTipTitle = "Creditors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayName, UltraToolTipInfo6)
        '
        'lblAccountNo
        '
        Appearance7.TextHAlignAsString = "Right"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblAccountNo.Appearance = Appearance7
        Me.lblAccountNo.Location = New System.Drawing.Point(9, 273)
        Me.lblAccountNo.Name = "lblAccountNo"
        Me.lblAccountNo.Size = New System.Drawing.Size(140, 23)
        Me.lblAccountNo.TabIndex = 22
        Me.lblAccountNo.Text = "Account No:"
        '
        'txtAccountNo
        '
        Me.txtAccountNo.Location = New System.Drawing.Point(155, 273)
        Me.txtAccountNo.MaxLength = 30
        Me.txtAccountNo.Size = New System.Drawing.Size(211, 21)
        Me.txtAccountNo.Name = "txtAccountNo"
        Me.txtAccountNo.TabIndex = 23
        UltraToolTipInfo7.ToolTipText = "Type the creditor's account no."
        UltraToolTipInfo7.ToolTipTitle = "Creditors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAccountNo, UltraToolTipInfo7)
        '
        'lblBankName
        '
        Appearance8.TextHAlignAsString = "Right"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblBankName.Appearance = Appearance8
        Me.lblBankName.Location = New System.Drawing.Point(9, 300)
        Me.lblBankName.Name = "lblBankName"
        Me.lblBankName.Size = New System.Drawing.Size(140, 23)
        Me.lblBankName.TabIndex = 24
        Me.lblBankName.Text = "Bank Name:"
        '
        'txtBankName
        '
        Me.txtBankName.Location = New System.Drawing.Point(155, 300)
        Me.txtBankName.MaxLength = 30
        Me.txtBankName.Size = New System.Drawing.Size(211, 21)
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.TabIndex = 25
        UltraToolTipInfo8.ToolTipText = "Type the creditor's bank name."
        UltraToolTipInfo8.ToolTipTitle = "Creditors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBankName, UltraToolTipInfo8)
        '
        'lblBankSort
        '
        Appearance9.TextHAlignAsString = "Right"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblBankSort.Appearance = Appearance9
        Me.lblBankSort.Location = New System.Drawing.Point(9, 327)
        Me.lblBankSort.Name = "lblBankSort"
        Me.lblBankSort.Size = New System.Drawing.Size(140, 23)
        Me.lblBankSort.TabIndex = 26
        Me.lblBankSort.Text = "Sort Code:"
        '
        'txtBankSort
        '
        Me.txtBankSort.Location = New System.Drawing.Point(155, 327)
        Me.txtBankSort.MaxLength = 30
        Me.txtBankSort.Size = New System.Drawing.Size(211, 21)
        Me.txtBankSort.Name = "txtBankSort"
        Me.txtBankSort.TabIndex = 27
        UltraToolTipInfo9.ToolTipText = "Type the creditor's sort code."
        UltraToolTipInfo9.ToolTipTitle = "Creditors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBankSort, UltraToolTipInfo9)
        '
        'lblBankAcc
        '
        Appearance10.TextHAlignAsString = "Right"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblBankAcc.Appearance = Appearance10
        Me.lblBankAcc.Location = New System.Drawing.Point(9, 354)
        Me.lblBankAcc.Name = "lblBankAcc"
        Me.lblBankAcc.Size = New System.Drawing.Size(140, 23)
        Me.lblBankAcc.TabIndex = 28
        Me.lblBankAcc.Text = "Bank Account Number:"
        '
        'txtBankAcc
        '
        Me.txtBankAcc.Location = New System.Drawing.Point(155, 354)
        Me.txtBankAcc.MaxLength = 30
        Me.txtBankAcc.Size = New System.Drawing.Size(211, 21)
        Me.txtBankAcc.Name = "txtBankAcc"
        Me.txtBankAcc.TabIndex = 29
        UltraToolTipInfo10.ToolTipText = "Type the creditor's bank account number."
        UltraToolTipInfo10.ToolTipTitle = "Creditors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBankAcc, UltraToolTipInfo10)
        '
        'lblCreditLimit
        '
        Appearance11.TextHAlignAsString = "Right"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblCreditLimit.Appearance = Appearance11
        Me.lblCreditLimit.Location = New System.Drawing.Point(9, 381)
        Me.lblCreditLimit.Name = "lblCreditLimit"
        Me.lblCreditLimit.Size = New System.Drawing.Size(140, 23)
        Me.lblCreditLimit.TabIndex = 30
        Me.lblCreditLimit.Text = "Credit Limit:"
        '
        'numCreditLimit
        '
        Me.numCreditLimit.Location = New System.Drawing.Point(155, 381)
        Me.numCreditLimit.MinValue = -2147483648
        Me.numCreditLimit.MaxValue = 2147483647
        Me.numCreditLimit.Size = New System.Drawing.Size(120, 21)
        Me.numCreditLimit.Name = "numCreditLimit"
        Me.numCreditLimit.TabIndex = 31
        UltraToolTipInfo11.ToolTipText = "Type the creditor's credit limit."
        UltraToolTipInfo11.ToolTipTitle = "Creditors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.numCreditLimit, UltraToolTipInfo11)
        '
        'lblNotes
        '
        Appearance12.TextHAlignAsString = "Right"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblNotes.Appearance = Appearance12
        Me.lblNotes.Location = New System.Drawing.Point(9, 408)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(140, 23)
        Me.lblNotes.TabIndex = 32
        Me.lblNotes.Text = "Notes:"
        '
        'rtfNotes
        '
        Me.rtfNotes.Location = New System.Drawing.Point(155, 408)
        Me.rtfNotes.Size = New System.Drawing.Size(420, 120)
        Me.rtfNotes.Name = "rtfNotes"
        Me.rtfNotes.TabIndex = 33
        UltraToolTipInfo12.ToolTipText = "Type the creditor's notes."
        UltraToolTipInfo12.ToolTipTitle = "Creditors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rtfNotes, UltraToolTipInfo12)
        '
        'frmCreditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 744)
        Me.Name = "frmCreditor"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Creditors"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLandLine1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccountNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankSort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankAcc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numCreditLimit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
