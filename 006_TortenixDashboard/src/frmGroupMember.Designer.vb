<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroupMember
    Inherits frmInputBase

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
    Friend WithEvents chkRemission As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtPayerAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPayerName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPupilAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPupilName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblStartDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMembershipFee As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSubject As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents DsTimePeriod1 As System.Data.DataSet
    Friend WithEvents cbxRemission As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxSubject As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Membership Fee", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Start Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Subject", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Subject", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Membership Fee", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Start Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Role", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Role", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Find Pupil...", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Find Payer...", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Membership Fee", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Subject", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Subject", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblMembershipFee = New Infragistics.Win.Misc.UltraLabel()
        Me.chkRemission = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblStartDate = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPayerAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPayerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPupilAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPupilName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblSubject = New Infragistics.Win.Misc.UltraLabel()
        Me.DsTimePeriod1 = New System.Data.DataSet()
        Me.cbxRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSubject = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dtStartDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.txtPart = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnFindPupil = New Infragistics.Win.Misc.UltraButton()
        Me.btnFindPayer = New Infragistics.Win.Misc.UltraButton()
        Me.txtNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblNotes = New Infragistics.Win.Misc.UltraLabel()
        Me.chkSponsor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxSponsor = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.pnlPayer = New System.Windows.Forms.Panel()
        Me.pnlFinance = New System.Windows.Forms.Panel()
        Me.TortenixCoachRoute1 = New Tortenix.Dashboard.TortenixCoachRoute()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsTimePeriod1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSponsor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSponsor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPayer.SuspendLayout()
        Me.pnlFinance.SuspendLayout()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixCoachRoute1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlFinance)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlPayer)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnFindPupil)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPart)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtStartDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxSubject)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPupilAddress)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPupilName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblSubject)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblStartDate)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(703, 415)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblMembershipFee
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblMembershipFee.Appearance = Appearance1
        Me.lblMembershipFee.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblMembershipFee.Location = New System.Drawing.Point(8, 11)
        Me.lblMembershipFee.Name = "lblMembershipFee"
        Me.lblMembershipFee.Size = New System.Drawing.Size(112, 16)
        Me.lblMembershipFee.TabIndex = 56
        Me.lblMembershipFee.Text = "Membership Charge:"
        UltraToolTipInfo1.ToolTipTextFormatted = "Select a charge."
        UltraToolTipInfo1.ToolTipTitle = "Membership Fee"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblMembershipFee, UltraToolTipInfo1)
        '
        'chkRemission
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.chkRemission.Appearance = Appearance2
        Me.chkRemission.BackColor = System.Drawing.Color.Transparent
        Me.chkRemission.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRemission.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRemission.Location = New System.Drawing.Point(20, 58)
        Me.chkRemission.Name = "chkRemission"
        Me.chkRemission.Size = New System.Drawing.Size(102, 32)
        Me.chkRemission.TabIndex = 6
        Me.chkRemission.Text = "Remission"
        UltraToolTipInfo2.ToolTipTextFormatted = "If this pupil receives a<br/>remission, tick the box&edsp;<br/>and select a remission" & _
            ".<br/>"
        UltraToolTipInfo2.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRemission, UltraToolTipInfo2)
        '
        'lblStartDate
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.lblStartDate.Appearance = Appearance3
        Me.lblStartDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblStartDate.Location = New System.Drawing.Point(275, 45)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(72, 16)
        Me.lblStartDate.TabIndex = 29
        Me.lblStartDate.Text = "Start Date:"
        UltraToolTipInfo3.ToolTipTextFormatted = "The date on which this<br/>pupil joined the group.<br/>"
        UltraToolTipInfo3.ToolTipTitle = "Start Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblStartDate, UltraToolTipInfo3)
        '
        'txtPayerAddress
        '
        Appearance4.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Appearance = Appearance4
        Me.txtPayerAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Location = New System.Drawing.Point(9, 50)
        Me.txtPayerAddress.Multiline = True
        Me.txtPayerAddress.Name = "txtPayerAddress"
        Me.txtPayerAddress.ReadOnly = True
        Me.txtPayerAddress.Size = New System.Drawing.Size(184, 96)
        Me.txtPayerAddress.TabIndex = 23
        Me.txtPayerAddress.TabStop = False
        UltraToolTipInfo4.ToolTipTextFormatted = "Name and address of<br/>selected payer.<br/>"
        UltraToolTipInfo4.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerAddress, UltraToolTipInfo4)
        '
        'txtPayerName
        '
        Appearance5.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Appearance = Appearance5
        Me.txtPayerName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Location = New System.Drawing.Point(9, 29)
        Me.txtPayerName.Name = "txtPayerName"
        Me.txtPayerName.ReadOnly = True
        Me.txtPayerName.Size = New System.Drawing.Size(184, 21)
        Me.txtPayerName.TabIndex = 22
        Me.txtPayerName.TabStop = False
        UltraToolTipInfo5.ToolTipTextFormatted = "Name and address of<br/>selected payer.<br/>"
        UltraToolTipInfo5.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerName, UltraToolTipInfo5)
        '
        'txtPupilAddress
        '
        Appearance6.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Appearance = Appearance6
        Me.txtPupilAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Location = New System.Drawing.Point(17, 61)
        Me.txtPupilAddress.Multiline = True
        Me.txtPupilAddress.Name = "txtPupilAddress"
        Me.txtPupilAddress.ReadOnly = True
        Me.txtPupilAddress.Size = New System.Drawing.Size(184, 96)
        Me.txtPupilAddress.TabIndex = 21
        Me.txtPupilAddress.TabStop = False
        UltraToolTipInfo6.ToolTipTextFormatted = "Name and address<br/>of selected pupil."
        UltraToolTipInfo6.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilAddress, UltraToolTipInfo6)
        '
        'txtPupilName
        '
        Appearance7.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Appearance = Appearance7
        Me.txtPupilName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Location = New System.Drawing.Point(17, 40)
        Me.txtPupilName.Name = "txtPupilName"
        Me.txtPupilName.ReadOnly = True
        Me.txtPupilName.Size = New System.Drawing.Size(184, 21)
        Me.txtPupilName.TabIndex = 20
        Me.txtPupilName.TabStop = False
        UltraToolTipInfo7.ToolTipTextFormatted = "Name and address<br/>of selected pupil."
        UltraToolTipInfo7.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilName, UltraToolTipInfo7)
        '
        'lblSubject
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.lblSubject.Appearance = Appearance8
        Me.lblSubject.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSubject.Location = New System.Drawing.Point(275, 74)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(72, 16)
        Me.lblSubject.TabIndex = 53
        Me.lblSubject.Text = "Subject:"
        UltraToolTipInfo8.ToolTipTextFormatted = "Select the subject that<br/>the pupil will be studying" & _
    "<br/>in this group.<br/>"
        UltraToolTipInfo8.ToolTipTitle = "Subject"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblSubject, UltraToolTipInfo8)
        '
        'DsTimePeriod1
        '
        Me.DsTimePeriod1.DataSetName = "dsTimePeriod"
        '
        'cbxRemission
        '
        Me.cbxRemission.LimitToList = True
        Me.cbxRemission.Location = New System.Drawing.Point(128, 63)
        Me.cbxRemission.Name = "cbxRemission"
        Me.cbxRemission.Size = New System.Drawing.Size(228, 22)
        Me.cbxRemission.TabIndex = 7
        UltraToolTipInfo9.ToolTipTextFormatted = "If this pupil receives a<br/>remission, tick the box&edsp;<br/>and select a remission" & _
    ".<br/>"
        UltraToolTipInfo9.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxRemission, UltraToolTipInfo9)
        Me.cbxRemission.Visible = False
        '
        'cbxSubject
        '
        Me.cbxSubject.LimitToList = True
        Me.cbxSubject.Location = New System.Drawing.Point(355, 67)
        Me.cbxSubject.Name = "cbxSubject"
        Me.cbxSubject.Size = New System.Drawing.Size(228, 22)
        Me.cbxSubject.TabIndex = 8
        UltraToolTipInfo10.ToolTipTextFormatted = "Select the subject that<br/>the pupil will be studying" & _
    "<br/>in this group.<br/>"
        UltraToolTipInfo10.ToolTipTitle = "Subject"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSubject, UltraToolTipInfo10)
        '
        'cbxActivityRate
        '
        Me.cbxActivityRate.LimitToList = True
        Me.cbxActivityRate.Location = New System.Drawing.Point(128, 6)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(228, 22)
        Me.cbxActivityRate.TabIndex = 11
        UltraToolTipInfo11.ToolTipTextFormatted = "Select a charge."
        UltraToolTipInfo11.ToolTipTitle = "Membership Fee"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityRate, UltraToolTipInfo11)
        '
        'dtStartDate
        '
        Me.dtStartDate.Location = New System.Drawing.Point(355, 40)
        Me.dtStartDate.Name = "dtStartDate"
        Me.dtStartDate.Size = New System.Drawing.Size(104, 21)
        Me.dtStartDate.TabIndex = 124
        UltraToolTipInfo12.ToolTipTextFormatted = "The date on which this<br/>pupil joined the group.<br/>"
        UltraToolTipInfo12.ToolTipTitle = "Start Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtStartDate, UltraToolTipInfo12)
        '
        'txtPart
        '
        Me.txtPart.Location = New System.Drawing.Point(355, 95)
        Me.txtPart.Name = "txtPart"
        Me.txtPart.Size = New System.Drawing.Size(228, 21)
        Me.txtPart.TabIndex = 125
        UltraToolTipInfo13.ToolTipTextFormatted = "Type a role for the pupil.<br/>This could be their part,<br/>position etc.<br/>"
        UltraToolTipInfo13.ToolTipTitle = "Role"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPart, UltraToolTipInfo13)
        '
        'UltraLabel1
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance9
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Location = New System.Drawing.Point(227, 100)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(120, 16)
        Me.UltraLabel1.TabIndex = 126
        Me.UltraLabel1.Text = "Role:"
        UltraToolTipInfo14.ToolTipTextFormatted = "Type a role for the pupil.<br/>This could be their part,<br/>position etc.<br/>"
        UltraToolTipInfo14.ToolTipTitle = "Role"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo14)
        '
        'btnFindPupil
        '
        Me.btnFindPupil.Location = New System.Drawing.Point(17, 16)
        Me.btnFindPupil.Name = "btnFindPupil"
        Me.btnFindPupil.Size = New System.Drawing.Size(184, 23)
        Me.btnFindPupil.TabIndex = 127
        Me.btnFindPupil.Text = "Find Pupil..."
        UltraToolTipInfo15.ToolTipTextFormatted = "Click this button to<br/>open the pupil search<br/>window.<br/>"
        UltraToolTipInfo15.ToolTipTitle = "Find Pupil..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPupil, UltraToolTipInfo15)
        '
        'btnFindPayer
        '
        Me.btnFindPayer.Location = New System.Drawing.Point(9, 5)
        Me.btnFindPayer.Name = "btnFindPayer"
        Me.btnFindPayer.Size = New System.Drawing.Size(184, 23)
        Me.btnFindPayer.TabIndex = 128
        Me.btnFindPayer.Text = "Find Payer..."
        UltraToolTipInfo16.ToolTipTextFormatted = "Click this button to<br/>opent the payer&edsp;<br/>search window.<br/>"
        UltraToolTipInfo16.ToolTipTitle = "Find Payer..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPayer, UltraToolTipInfo16)
        '
        'txtNotes
        '
        Me.txtNotes.Location = New System.Drawing.Point(355, 299)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(228, 71)
        Me.txtNotes.TabIndex = 129
        '
        'lblNotes
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.lblNotes.Appearance = Appearance10
        Me.lblNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblNotes.Location = New System.Drawing.Point(235, 298)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(112, 16)
        Me.lblNotes.TabIndex = 130
        Me.lblNotes.Text = "Notes:"
        UltraToolTipInfo17.ToolTipTextFormatted = "Select a charge."
        UltraToolTipInfo17.ToolTipTitle = "Membership Fee"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblNotes, UltraToolTipInfo17)
        '
        'chkSponsor
        '
        Appearance11.TextHAlignAsString = "Right"
        Me.chkSponsor.Appearance = Appearance11
        Me.chkSponsor.BackColor = System.Drawing.Color.Transparent
        Me.chkSponsor.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSponsor.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSponsor.Location = New System.Drawing.Point(20, 38)
        Me.chkSponsor.Name = "chkSponsor"
        Me.chkSponsor.Size = New System.Drawing.Size(102, 19)
        Me.chkSponsor.TabIndex = 131
        Me.chkSponsor.Text = "Sponsor"
        UltraToolTipInfo18.ToolTipTextFormatted = "If this pupil receives a<br/>remission, tick the box&edsp;<br/>and select a remission" & _
    ".<br/>"
        UltraToolTipInfo18.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSponsor, UltraToolTipInfo18)
        '
        'cbxSponsor
        '
        Me.cbxSponsor.LimitToList = True
        Me.cbxSponsor.Location = New System.Drawing.Point(128, 35)
        Me.cbxSponsor.Name = "cbxSponsor"
        Me.cbxSponsor.Size = New System.Drawing.Size(228, 22)
        Me.cbxSponsor.TabIndex = 132
        UltraToolTipInfo19.ToolTipTextFormatted = "If this pupil receives a<br/>remission, tick the box&edsp;<br/>and select a remission" & _
    ".<br/>"
        UltraToolTipInfo19.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSponsor, UltraToolTipInfo19)
        Me.cbxSponsor.Visible = False
        '
        'pnlPayer
        '
        Me.pnlPayer.Controls.Add(Me.btnFindPayer)
        Me.pnlPayer.Controls.Add(Me.txtPayerName)
        Me.pnlPayer.Controls.Add(Me.txtPayerAddress)
        Me.pnlPayer.Location = New System.Drawing.Point(8, 167)
        Me.pnlPayer.Name = "pnlPayer"
        Me.pnlPayer.Size = New System.Drawing.Size(204, 163)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlPayer, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlPayer.TabIndex = 133
        '
        'pnlFinance
        '
        Me.pnlFinance.Controls.Add(Me.lblMembershipFee)
        Me.pnlFinance.Controls.Add(Me.chkRemission)
        Me.pnlFinance.Controls.Add(Me.cbxSponsor)
        Me.pnlFinance.Controls.Add(Me.cbxActivityRate)
        Me.pnlFinance.Controls.Add(Me.chkSponsor)
        Me.pnlFinance.Controls.Add(Me.cbxRemission)
        Me.pnlFinance.Location = New System.Drawing.Point(227, 178)
        Me.pnlFinance.Name = "pnlFinance"
        Me.pnlFinance.Size = New System.Drawing.Size(367, 115)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlFinance, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlFinance.TabIndex = 134
        '
        'TortenixCoachRoute1
        '
        Me.TortenixCoachRoute1.Location = New System.Drawing.Point(257, 122)
        Me.TortenixCoachRoute1.MaximumSize = New System.Drawing.Size(326, 53)
        Me.TortenixCoachRoute1.MinimumSize = New System.Drawing.Size(326, 53)
        Me.TortenixCoachRoute1.Name = "TortenixCoachRoute1"
        Me.TortenixCoachRoute1.Size = New System.Drawing.Size(326, 53)
        Me.TortenixCoachRoute1.TabIndex = 135
        '
        'cbxBillingType
        '
        Me.cbxBillingType.LimitToList = True
        Me.cbxBillingType.Location = New System.Drawing.Point(355, 12)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(228, 22)
        Me.cbxBillingType.TabIndex = 136
        UltraToolTipInfo20.ToolTipTextFormatted = "Select the subject that<br/>the pupil will be studying" & _
    "<br/>in this group.<br/>"
        UltraToolTipInfo20.ToolTipTitle = "Subject"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo20)
        '
        'lblBillingType
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.lblBillingType.Appearance = Appearance12
        Me.lblBillingType.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblBillingType.Location = New System.Drawing.Point(277, 16)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(72, 16)
        Me.lblBillingType.TabIndex = 137
        Me.lblBillingType.Text = "Billing Type:"
        UltraToolTipInfo21.ToolTipTextFormatted = "Select the subject that<br/>the pupil will be studying" & _
    "<br/>in this group.<br/>"
        UltraToolTipInfo21.ToolTipTitle = "Subject"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblBillingType, UltraToolTipInfo21)
        '
        'frmGroupMember
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(703, 604)
        Me.Name = "frmGroupMember"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Group Member"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsTimePeriod1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSponsor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSponsor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPayer.ResumeLayout(False)
        Me.pnlPayer.PerformLayout()
        Me.pnlFinance.ResumeLayout(False)
        Me.pnlFinance.PerformLayout()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dtStartDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPart As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnFindPayer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnFindPupil As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblNotes As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbxSponsor As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkSponsor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents pnlFinance As System.Windows.Forms.Panel
    Friend WithEvents pnlPayer As System.Windows.Forms.Panel
    Friend WithEvents TortenixCoachRoute1 As Tortenix.Dashboard.TortenixCoachRoute
    Friend WithEvents lblBillingType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
