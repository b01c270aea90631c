<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubscriptionMember
    Inherits Tortenix.Dashboard.frmInputBase

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents DsTimePeriod1 As System.Data.DataSet
    Friend WithEvents cbxRemission As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Membership Fee", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Start Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Membership Fee", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Start Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Find Pupil...", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Find Payer...", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Membership Fee", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblMembershipFee = New Infragistics.Win.Misc.UltraLabel()
        Me.chkRemission = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblStartDate = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPayerAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPayerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPupilAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPupilName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.DsTimePeriod1 = New System.Data.DataSet()
        Me.cbxRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dtStartDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.btnFindPupil = New Infragistics.Win.Misc.UltraButton()
        Me.btnFindPayer = New Infragistics.Win.Misc.UltraButton()
        Me.txtNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblNotes = New Infragistics.Win.Misc.UltraLabel()
        Me.chkSponsor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxSponsor = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.pnlPayer = New System.Windows.Forms.Panel()
        Me.pnlFinance = New System.Windows.Forms.Panel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsTimePeriod1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSponsor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSponsor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPayer.SuspendLayout()
        Me.pnlFinance.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlFinance)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlPayer)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnFindPupil)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtStartDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPupilAddress)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPupilName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblStartDate)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(671, 317)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblMembershipFee
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblMembershipFee.Appearance = Appearance1
        Me.lblMembershipFee.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblMembershipFee.Location = New System.Drawing.Point(12, 11)
        Me.lblMembershipFee.Name = "lblMembershipFee"
        Me.lblMembershipFee.Size = New System.Drawing.Size(100, 16)
        Me.lblMembershipFee.TabIndex = 56
        Me.lblMembershipFee.Text = "Membership Fee:"
        UltraToolTipInfo6.ToolTipTextFormatted = "Select a charge."
        UltraToolTipInfo6.ToolTipTitle = "Membership Fee"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblMembershipFee, UltraToolTipInfo6)
        '
        'chkRemission
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.chkRemission.Appearance = Appearance3
        Me.chkRemission.BackColor = System.Drawing.Color.Transparent
        Me.chkRemission.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRemission.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRemission.Location = New System.Drawing.Point(34, 62)
        Me.chkRemission.Name = "chkRemission"
        Me.chkRemission.Size = New System.Drawing.Size(80, 22)
        Me.chkRemission.TabIndex = 6
        Me.chkRemission.Text = "Remission"
        UltraToolTipInfo7.ToolTipTextFormatted = "If this pupil receives a<br/>remission, tick the box&edsp;<br/>and select a remissi" & _
    "on.<br/>"
        UltraToolTipInfo7.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRemission, UltraToolTipInfo7)
        '
        'lblStartDate
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.lblStartDate.Appearance = Appearance5
        Me.lblStartDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblStartDate.Location = New System.Drawing.Point(258, 34)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(72, 16)
        Me.lblStartDate.TabIndex = 29
        Me.lblStartDate.Text = "Start Date:"
        UltraToolTipInfo8.ToolTipTextFormatted = "The date on which this<br/>pupil joined the group.<br/>"
        UltraToolTipInfo8.ToolTipTitle = "Start Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblStartDate, UltraToolTipInfo8)
        '
        'txtPayerAddress
        '
        Appearance6.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Appearance = Appearance6
        Me.txtPayerAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Location = New System.Drawing.Point(9, 50)
        Me.txtPayerAddress.Multiline = True
        Me.txtPayerAddress.Name = "txtPayerAddress"
        Me.txtPayerAddress.ReadOnly = True
        Me.txtPayerAddress.Size = New System.Drawing.Size(184, 96)
        Me.txtPayerAddress.TabIndex = 23
        Me.txtPayerAddress.TabStop = False
        UltraToolTipInfo9.ToolTipTextFormatted = "Name and address of<br/>selected payer.<br/>"
        UltraToolTipInfo9.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerAddress, UltraToolTipInfo9)
        '
        'txtPayerName
        '
        Appearance7.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Appearance = Appearance7
        Me.txtPayerName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Location = New System.Drawing.Point(9, 29)
        Me.txtPayerName.Name = "txtPayerName"
        Me.txtPayerName.ReadOnly = True
        Me.txtPayerName.Size = New System.Drawing.Size(184, 21)
        Me.txtPayerName.TabIndex = 22
        Me.txtPayerName.TabStop = False
        UltraToolTipInfo10.ToolTipTextFormatted = "Name and address of<br/>selected payer.<br/>"
        UltraToolTipInfo10.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerName, UltraToolTipInfo10)
        '
        'txtPupilAddress
        '
        Appearance8.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Appearance = Appearance8
        Me.txtPupilAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Location = New System.Drawing.Point(17, 61)
        Me.txtPupilAddress.Multiline = True
        Me.txtPupilAddress.Name = "txtPupilAddress"
        Me.txtPupilAddress.ReadOnly = True
        Me.txtPupilAddress.Size = New System.Drawing.Size(184, 96)
        Me.txtPupilAddress.TabIndex = 21
        Me.txtPupilAddress.TabStop = False
        UltraToolTipInfo11.ToolTipTextFormatted = "Name and address<br/>of selected pupil."
        UltraToolTipInfo11.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilAddress, UltraToolTipInfo11)
        '
        'txtPupilName
        '
        Appearance10.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Appearance = Appearance10
        Me.txtPupilName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Location = New System.Drawing.Point(17, 40)
        Me.txtPupilName.Name = "txtPupilName"
        Me.txtPupilName.ReadOnly = True
        Me.txtPupilName.Size = New System.Drawing.Size(184, 21)
        Me.txtPupilName.TabIndex = 20
        Me.txtPupilName.TabStop = False
        UltraToolTipInfo12.ToolTipTextFormatted = "Name and address<br/>of selected pupil."
        UltraToolTipInfo12.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilName, UltraToolTipInfo12)
        '
        'DsTimePeriod1
        '
        Me.DsTimePeriod1.DataSetName = "dsTimePeriod"
        '
        'cbxRemission
        '
        Me.cbxRemission.LimitToList = True
        Me.cbxRemission.Location = New System.Drawing.Point(120, 62)
        Me.cbxRemission.Name = "cbxRemission"
        Me.cbxRemission.Size = New System.Drawing.Size(228, 22)
        Me.cbxRemission.TabIndex = 7
        UltraToolTipInfo13.ToolTipTextFormatted = "If this pupil receives a<br/>remission, tick the box&edsp;<br/>and select a remissi" & _
    "on.<br/>"
        UltraToolTipInfo13.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxRemission, UltraToolTipInfo13)
        Me.cbxRemission.Visible = False
        '
        'cbxActivityRate
        '
        Me.cbxActivityRate.LimitToList = True
        Me.cbxActivityRate.Location = New System.Drawing.Point(120, 6)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(228, 22)
        Me.cbxActivityRate.TabIndex = 11
        UltraToolTipInfo14.ToolTipTextFormatted = "Select a charge."
        UltraToolTipInfo14.ToolTipTitle = "Membership Fee"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityRate, UltraToolTipInfo14)
        '
        'dtStartDate
        '
        Me.dtStartDate.Location = New System.Drawing.Point(338, 29)
        Me.dtStartDate.Name = "dtStartDate"
        Me.dtStartDate.Size = New System.Drawing.Size(104, 21)
        Me.dtStartDate.TabIndex = 124
        UltraToolTipInfo17.ToolTipTextFormatted = "The date on which this<br/>pupil joined the group.<br/>"
        UltraToolTipInfo17.ToolTipTitle = "Start Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtStartDate, UltraToolTipInfo17)
        '
        'btnFindPupil
        '
        Me.btnFindPupil.Location = New System.Drawing.Point(17, 16)
        Me.btnFindPupil.Name = "btnFindPupil"
        Me.btnFindPupil.Size = New System.Drawing.Size(184, 23)
        Me.btnFindPupil.TabIndex = 127
        Me.btnFindPupil.Text = "Find Pupil..."
        UltraToolTipInfo4.ToolTipTextFormatted = "Click this button to<br/>open the pupil search<br/>window.<br/>"
        UltraToolTipInfo4.ToolTipTitle = "Find Pupil..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPupil, UltraToolTipInfo4)
        '
        'btnFindPayer
        '
        Me.btnFindPayer.Location = New System.Drawing.Point(9, 5)
        Me.btnFindPayer.Name = "btnFindPayer"
        Me.btnFindPayer.Size = New System.Drawing.Size(184, 23)
        Me.btnFindPayer.TabIndex = 128
        Me.btnFindPayer.Text = "Find Payer..."
        UltraToolTipInfo5.ToolTipTextFormatted = "Click this button to<br/>opent the payer&edsp;<br/>search window.<br/>"
        UltraToolTipInfo5.ToolTipTitle = "Find Payer..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPayer, UltraToolTipInfo5)
        '
        'txtNotes
        '
        Me.txtNotes.Location = New System.Drawing.Point(338, 157)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(228, 71)
        Me.txtNotes.TabIndex = 129
        UltraToolTipInfo20.ToolTipTextFormatted = "Enter any relevant notes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtNotes, UltraToolTipInfo20)
        '
        'lblNotes
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblNotes.Appearance = Appearance2
        Me.lblNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblNotes.Location = New System.Drawing.Point(218, 156)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(112, 16)
        Me.lblNotes.TabIndex = 130
        Me.lblNotes.Text = "Notes:"
        UltraToolTipInfo15.ToolTipTextFormatted = "Select a charge."
        UltraToolTipInfo15.ToolTipTitle = "Membership Fee"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblNotes, UltraToolTipInfo15)
        '
        'chkSponsor
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.chkSponsor.Appearance = Appearance4
        Me.chkSponsor.BackColor = System.Drawing.Color.Transparent
        Me.chkSponsor.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSponsor.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSponsor.Location = New System.Drawing.Point(34, 37)
        Me.chkSponsor.Name = "chkSponsor"
        Me.chkSponsor.Size = New System.Drawing.Size(80, 19)
        Me.chkSponsor.TabIndex = 131
        Me.chkSponsor.Text = "Sponsor"
        UltraToolTipInfo16.ToolTipTextFormatted = "If this pupil receives a<br/>sponsor, tick the box&edsp;<br/>and select a sponsor.<br/>"
        UltraToolTipInfo16.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSponsor, UltraToolTipInfo16)
        '
        'cbxSponsor
        '
        Me.cbxSponsor.LimitToList = True
        Me.cbxSponsor.Location = New System.Drawing.Point(120, 34)
        Me.cbxSponsor.Name = "cbxSponsor"
        Me.cbxSponsor.Size = New System.Drawing.Size(228, 22)
        Me.cbxSponsor.TabIndex = 132
        UltraToolTipInfo2.ToolTipTextFormatted = "If this pupil receives a<br/>sponsor, tick the box&edsp;<br/>and select a sponsor.<br/>"
        UltraToolTipInfo2.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSponsor, UltraToolTipInfo2)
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
        Me.pnlFinance.Location = New System.Drawing.Point(218, 54)
        Me.pnlFinance.Name = "pnlFinance"
        Me.pnlFinance.Size = New System.Drawing.Size(359, 90)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlFinance, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlFinance.TabIndex = 134
        '
        'frmSubscriptionMember
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(671, 506)
        Me.Name = "frmSubscriptionMember"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Subscription Member"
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
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSponsor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSponsor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPayer.ResumeLayout(False)
        Me.pnlPayer.PerformLayout()
        Me.pnlFinance.ResumeLayout(False)
        Me.pnlFinance.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dtStartDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents btnFindPayer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnFindPupil As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblNotes As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbxSponsor As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkSponsor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents pnlFinance As System.Windows.Forms.Panel
    Friend WithEvents pnlPayer As System.Windows.Forms.Panel
End Class
