<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCentre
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
    Friend WithEvents lblArea As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxArea As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblDepartment As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblFunding As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxFunding As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblBillingType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblManager As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxManager As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblProspectusID As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxProspectusID As Infragistics.Win.UltraWinGrid.UltraCombo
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the centre's name.", Infragistics.Win.ToolTipImage.[Default], "Centres", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the centre's address.", Infragistics.Win.ToolTipImage.[Default], "Centres", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the centre's telno.", Infragistics.Win.ToolTipImage.[Default], "Centres", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the centre's mobno.", Infragistics.Win.ToolTipImage.[Default], "Centres", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the centre's email.", Infragistics.Win.ToolTipImage.[Default], "Centres", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the area.", Infragistics.Win.ToolTipImage.[Default], "Centres", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the department.", Infragistics.Win.ToolTipImage.[Default], "Centres", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the funding.", Infragistics.Win.ToolTipImage.[Default], "Centres", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the billing type.", Infragistics.Win.ToolTipImage.[Default], "Centres", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the manager.", Infragistics.Win.ToolTipImage.[Default], "Centres", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the prospectus.", Infragistics.Win.ToolTipImage.[Default], "Centres", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the centre's notes.", Infragistics.Win.ToolTipImage.[Default], "Centres", Infragistics.Win.DefaultableBoolean.[Default])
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
        Me.lblArea = New Infragistics.Win.Misc.UltraLabel
        Me.cbxArea = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblDepartment = New Infragistics.Win.Misc.UltraLabel
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblFunding = New Infragistics.Win.Misc.UltraLabel
        Me.cbxFunding = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblManager = New Infragistics.Win.Misc.UltraLabel
        Me.cbxManager = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblProspectusID = New Infragistics.Win.Misc.UltraLabel
        Me.cbxProspectusID = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblNotes = New Infragistics.Win.Misc.UltraLabel
        Me.rtfNotes = New Tortenix.CoreV4.TortenixRichTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLandLine1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProspectusID, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblArea)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxArea)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDepartment)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxDepartment)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFunding)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxFunding)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblManager)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxManager)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProspectusID)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxProspectusID)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rtfNotes)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 554)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Centre"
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
        UltraToolTipInfo1.ToolTipText = "Type the centre's name."
        UltraToolTipInfo1.ToolTipTitle = "Centres"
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
        UltraToolTipInfo2.ToolTipText = "Type the centre's address."
        UltraToolTipInfo2.ToolTipTitle = "Centres"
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
        UltraToolTipInfo3.ToolTipText = "Type the centre's telno."
        UltraToolTipInfo3.ToolTipTitle = "Centres"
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
        UltraToolTipInfo4.ToolTipText = "Type the centre's mobno."
        UltraToolTipInfo4.ToolTipTitle = "Centres"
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
        UltraToolTipInfo5.ToolTipText = "Type the centre's email."
        UltraToolTipInfo5.ToolTipTitle = "Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEmail, UltraToolTipInfo5)
        '
        'lblArea
        '
        Appearance6.TextHAlignAsString = "Right"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblArea.Appearance = Appearance6
        Me.lblArea.Location = New System.Drawing.Point(9, 246)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(140, 23)
        Me.lblArea.TabIndex = 20
        Me.lblArea.Text = "Area:"
        '
        'cbxArea
        '
        Me.cbxArea.Location = New System.Drawing.Point(155, 246)
        Me.cbxArea.LimitToList = True
        Me.cbxArea.Size = New System.Drawing.Size(211, 21)
        Me.cbxArea.Name = "cbxArea"
        Me.cbxArea.TabIndex = 21
        UltraToolTipInfo6.ToolTipText = "Select the area."
        UltraToolTipInfo6.ToolTipTitle = "Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxArea, UltraToolTipInfo6)
        '
        'lblDepartment
        '
        Appearance7.TextHAlignAsString = "Right"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblDepartment.Appearance = Appearance7
        Me.lblDepartment.Location = New System.Drawing.Point(9, 273)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(140, 23)
        Me.lblDepartment.TabIndex = 22
        Me.lblDepartment.Text = "Department:"
        '
        'cbxDepartment
        '
        Me.cbxDepartment.Location = New System.Drawing.Point(155, 273)
        Me.cbxDepartment.LimitToList = True
        Me.cbxDepartment.Size = New System.Drawing.Size(211, 21)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.TabIndex = 23
        UltraToolTipInfo7.ToolTipText = "Select the department."
        UltraToolTipInfo7.ToolTipTitle = "Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDepartment, UltraToolTipInfo7)
        '
        'lblFunding
        '
        Appearance8.TextHAlignAsString = "Right"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblFunding.Appearance = Appearance8
        Me.lblFunding.Location = New System.Drawing.Point(9, 300)
        Me.lblFunding.Name = "lblFunding"
        Me.lblFunding.Size = New System.Drawing.Size(140, 23)
        Me.lblFunding.TabIndex = 24
        Me.lblFunding.Text = "Funding:"
        '
        'cbxFunding
        '
        Me.cbxFunding.Location = New System.Drawing.Point(155, 300)
        Me.cbxFunding.LimitToList = True
        Me.cbxFunding.Size = New System.Drawing.Size(211, 21)
        Me.cbxFunding.Name = "cbxFunding"
        Me.cbxFunding.TabIndex = 25
        UltraToolTipInfo8.ToolTipText = "Select the funding."
        UltraToolTipInfo8.ToolTipTitle = "Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxFunding, UltraToolTipInfo8)
        '
        'lblBillingType
        '
        Appearance9.TextHAlignAsString = "Right"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblBillingType.Appearance = Appearance9
        Me.lblBillingType.Location = New System.Drawing.Point(9, 327)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(140, 23)
        Me.lblBillingType.TabIndex = 26
        Me.lblBillingType.Text = "Billing Type:"
        '
        'cbxBillingType
        '
        Me.cbxBillingType.Location = New System.Drawing.Point(155, 327)
        Me.cbxBillingType.LimitToList = True
        Me.cbxBillingType.Size = New System.Drawing.Size(211, 21)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.TabIndex = 27
        UltraToolTipInfo9.ToolTipText = "Select the billing type."
        UltraToolTipInfo9.ToolTipTitle = "Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo9)
        '
        'lblManager
        '
        Appearance10.TextHAlignAsString = "Right"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblManager.Appearance = Appearance10
        Me.lblManager.Location = New System.Drawing.Point(9, 354)
        Me.lblManager.Name = "lblManager"
        Me.lblManager.Size = New System.Drawing.Size(140, 23)
        Me.lblManager.TabIndex = 28
        Me.lblManager.Text = "Manager:"
        '
        'cbxManager
        '
        Me.cbxManager.Location = New System.Drawing.Point(155, 354)
        Me.cbxManager.LimitToList = True
        Me.cbxManager.Size = New System.Drawing.Size(211, 21)
        Me.cbxManager.Name = "cbxManager"
        Me.cbxManager.TabIndex = 29
        UltraToolTipInfo10.ToolTipText = "Select the manager."
        UltraToolTipInfo10.ToolTipTitle = "Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxManager, UltraToolTipInfo10)
        '
        'lblProspectusID
        '
        Appearance11.TextHAlignAsString = "Right"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblProspectusID.Appearance = Appearance11
        Me.lblProspectusID.Location = New System.Drawing.Point(9, 381)
        Me.lblProspectusID.Name = "lblProspectusID"
        Me.lblProspectusID.Size = New System.Drawing.Size(140, 23)
        Me.lblProspectusID.TabIndex = 30
        Me.lblProspectusID.Text = "Prospectus:"
        '
        'cbxProspectusID
        '
        Me.cbxProspectusID.Location = New System.Drawing.Point(155, 381)
        Me.cbxProspectusID.LimitToList = True
        Me.cbxProspectusID.Size = New System.Drawing.Size(211, 21)
        Me.cbxProspectusID.Name = "cbxProspectusID"
        Me.cbxProspectusID.TabIndex = 31
        UltraToolTipInfo11.ToolTipText = "Select the prospectus."
        UltraToolTipInfo11.ToolTipTitle = "Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxProspectusID, UltraToolTipInfo11)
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
        UltraToolTipInfo12.ToolTipText = "Type the centre's notes."
        UltraToolTipInfo12.ToolTipTitle = "Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rtfNotes, UltraToolTipInfo12)
        '
        'frmCentre
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 744)
        Me.Name = "frmCentre"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Centres"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLandLine1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProspectusID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
