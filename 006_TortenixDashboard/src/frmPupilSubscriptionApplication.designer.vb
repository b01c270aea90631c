<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPupilSubscriptionApplication
    Inherits Tortenix.Dashboard.frmInputBase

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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlSummary As System.Windows.Forms.Panel
    Friend WithEvents txtTotalTuitionCost As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtRemission As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkRemission As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtStartDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents txtTotalCost As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents gbxSubscriptionDetail As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtPaymentNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents BorderLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtChequeNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkReceiptRequired As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblEnrolment As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEnrolment As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTotalPaid As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotalPaid As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblStartDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTotalDue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTuitionTotal As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxRemission As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtPayerRemission As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPayerRemissionDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblPayerRemission As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSiblingDisc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label4 As Infragistics.Win.Misc.UltraLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant period from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPupilSubscriptionApplication))
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("btnFindPayer.UltraToolTip"), Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Payer's name and address.", Infragistics.Win.ToolTipImage.[Default], "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1_1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Find Pupil", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2_1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Payer's name and address.", Infragistics.Win.ToolTipImage.[Default], "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick box if a receipt is required", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter total paid", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1_2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the cheque number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo2_2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant payment method", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3_1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter relevant payment notes", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4_1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick box if you would like to include a sponsor", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5_1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant sponsor from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6_1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant subscription from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant charge from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick box if you would like to include a remission", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2_2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3_2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the date for the subscription to start on or after", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant remission from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxBillingPeriod = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblProvision = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlSummary = New System.Windows.Forms.Panel()
        Me.txtPupilName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPupilAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnFindPayer = New Infragistics.Win.Misc.UltraButton()
        Me.txtPayerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnFindPupil = New Infragistics.Win.Misc.UltraButton()
        Me.txtPayerAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.gbxSummary = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtEnrolment = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTotalCost = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTotalDue = New Infragistics.Win.Misc.UltraLabel()
        Me.chkReceiptRequired = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblEnrolment = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTotalPaid = New Infragistics.Win.Misc.UltraLabel()
        Me.txtTotalPaid = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.gbxPayment = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtChequeNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.optPaymentType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.BorderLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPaymentNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.gbxSubscriptionDetail = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkSponsor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxSponsor = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSubscription = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtSubscriptionCost = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblSubscription = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPayerRemission = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTuitionTotal = New Infragistics.Win.Misc.UltraLabel()
        Me.Label4 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblStartDate = New Infragistics.Win.Misc.UltraLabel()
        Me.Label3 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtMultiDisc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkRemission = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtSiblingDisc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtRemission = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.dtStartDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.txtTotalTuitionCost = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cbxRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtPayerRemission = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPayerRemissionDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSummary.SuspendLayout()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxSummary.SuspendLayout()
        CType(Me.txtEnrolment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReceiptRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalPaid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPayment.SuspendLayout()
        CType(Me.txtChequeNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPaymentType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPaymentNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxSubscriptionDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxSubscriptionDetail.SuspendLayout()
        CType(Me.chkSponsor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSponsor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubscription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubscriptionCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMultiDisc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSiblingDisc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalTuitionCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerRemissionDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlSummary)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(962, 359)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxBillingPeriod
        '
        Me.cbxBillingPeriod.LimitToList = True
        Me.cbxBillingPeriod.Location = New System.Drawing.Point(107, 47)
        Me.cbxBillingPeriod.Name = "cbxBillingPeriod"
        Me.cbxBillingPeriod.Size = New System.Drawing.Size(221, 22)
        Me.cbxBillingPeriod.TabIndex = 4
        UltraToolTipInfo1.ToolTipText = "Select the relevant period from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingPeriod, UltraToolTipInfo1)
        '
        'lblProvision
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblProvision.Appearance = Appearance2
        Me.lblProvision.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblProvision.Location = New System.Drawing.Point(17, 52)
        Me.lblProvision.Name = "lblProvision"
        Me.lblProvision.Size = New System.Drawing.Size(82, 14)
        Me.lblProvision.TabIndex = 154
        Me.lblProvision.Text = "Period:"
        '
        'pnlSummary
        '
        Me.pnlSummary.BackColor = System.Drawing.Color.Transparent
        Me.pnlSummary.Controls.Add(Me.txtPupilName)
        Me.pnlSummary.Controls.Add(Me.txtPupilAddress)
        Me.pnlSummary.Controls.Add(Me.btnFindPayer)
        Me.pnlSummary.Controls.Add(Me.txtPayerName)
        Me.pnlSummary.Controls.Add(Me.btnFindPupil)
        Me.pnlSummary.Controls.Add(Me.txtPayerAddress)
        Me.pnlSummary.Controls.Add(Me.gbxSummary)
        Me.pnlSummary.Controls.Add(Me.gbxPayment)
        Me.pnlSummary.Controls.Add(Me.gbxSubscriptionDetail)
        Me.pnlSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSummary.Location = New System.Drawing.Point(0, 0)
        Me.pnlSummary.Name = "pnlSummary"
        Me.pnlSummary.Size = New System.Drawing.Size(962, 359)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlSummary, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlSummary.TabIndex = 55
        '
        'txtPupilName
        '
        Appearance1.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Appearance = Appearance1
        Me.txtPupilName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Location = New System.Drawing.Point(13, 32)
        Me.txtPupilName.Name = "txtPupilName"
        Me.txtPupilName.ReadOnly = True
        Me.txtPupilName.Size = New System.Drawing.Size(184, 21)
        Me.txtPupilName.TabIndex = 134
        Me.txtPupilName.TabStop = False
        UltraToolTipInfo3.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo3.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilName, UltraToolTipInfo3)
        '
        'txtPupilAddress
        '
        Appearance23.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Appearance = Appearance23
        Me.txtPupilAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Location = New System.Drawing.Point(13, 56)
        Me.txtPupilAddress.Multiline = True
        Me.txtPupilAddress.Name = "txtPupilAddress"
        Me.txtPupilAddress.ReadOnly = True
        Me.txtPupilAddress.Size = New System.Drawing.Size(184, 89)
        Me.txtPupilAddress.TabIndex = 135
        Me.txtPupilAddress.TabStop = False
        UltraToolTipInfo4.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo4.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilAddress, UltraToolTipInfo4)
        '
        'btnFindPayer
        '
        Me.btnFindPayer.Location = New System.Drawing.Point(12, 166)
        Me.btnFindPayer.Name = "btnFindPayer"
        Me.btnFindPayer.Size = New System.Drawing.Size(185, 23)
        Me.btnFindPayer.TabIndex = 139
        Me.btnFindPayer.Text = "Find Payer..."
        UltraToolTipInfo5.ToolTipText = resources.GetString("UltraToolTipInfo3.ToolTipText")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPayer, UltraToolTipInfo5)
        '
        'txtPayerName
        '
        Appearance17.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Appearance = Appearance17
        Me.txtPayerName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Location = New System.Drawing.Point(12, 189)
        Me.txtPayerName.Name = "txtPayerName"
        Me.txtPayerName.ReadOnly = True
        Me.txtPayerName.Size = New System.Drawing.Size(184, 21)
        Me.txtPayerName.TabIndex = 136
        Me.txtPayerName.TabStop = False
        UltraToolTipInfo6.ToolTipText = "Payer's name and address."
        UltraToolTipInfo6.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerName, UltraToolTipInfo6)
        '
        'btnFindPupil
        '
        Me.btnFindPupil.Location = New System.Drawing.Point(13, 10)
        Me.btnFindPupil.Name = "btnFindPupil"
        Me.btnFindPupil.Size = New System.Drawing.Size(184, 23)
        Me.btnFindPupil.TabIndex = 138
        Me.btnFindPupil.Text = "Find Pupil..."
        UltraToolTipInfo1_1.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo5.ToolTipTextFormatted")
        UltraToolTipInfo1_1.ToolTipTitle = "Find Pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPupil, UltraToolTipInfo1_1)
        '
        'txtPayerAddress
        '
        Appearance2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Appearance = Appearance2_1
        Me.txtPayerAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Location = New System.Drawing.Point(12, 212)
        Me.txtPayerAddress.Multiline = True
        Me.txtPayerAddress.Name = "txtPayerAddress"
        Me.txtPayerAddress.ReadOnly = True
        Me.txtPayerAddress.Size = New System.Drawing.Size(184, 89)
        Me.txtPayerAddress.TabIndex = 137
        Me.txtPayerAddress.TabStop = False
        UltraToolTipInfo2_1.ToolTipText = "Payer's name and address."
        UltraToolTipInfo2_1.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerAddress, UltraToolTipInfo2_1)
        '
        'gbxSummary
        '
        Me.gbxSummary.Controls.Add(Me.txtEnrolment)
        Me.gbxSummary.Controls.Add(Me.txtTotalCost)
        Me.gbxSummary.Controls.Add(Me.lblTotalDue)
        Me.gbxSummary.Controls.Add(Me.chkReceiptRequired)
        Me.gbxSummary.Controls.Add(Me.lblEnrolment)
        Me.gbxSummary.Controls.Add(Me.lblTotalPaid)
        Me.gbxSummary.Controls.Add(Me.txtTotalPaid)
        Me.gbxSummary.Location = New System.Drawing.Point(657, 205)
        Me.gbxSummary.Name = "gbxSummary"
        Me.gbxSummary.Size = New System.Drawing.Size(297, 144)
        Me.gbxSummary.TabIndex = 99
        Me.gbxSummary.Text = "Summary"
        '
        'txtEnrolment
        '
        Appearance19.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEnrolment.Appearance = Appearance19
        Me.txtEnrolment.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEnrolment.Location = New System.Drawing.Point(114, 31)
        Me.txtEnrolment.Name = "txtEnrolment"
        Me.txtEnrolment.ReadOnly = True
        Me.txtEnrolment.Size = New System.Drawing.Size(56, 21)
        Me.txtEnrolment.TabIndex = 62
        Me.txtEnrolment.TabStop = False
        Me.txtEnrolment.Text = "£0.00"
        '
        'txtTotalCost
        '
        Appearance4.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTotalCost.Appearance = Appearance4
        Me.txtTotalCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTotalCost.Location = New System.Drawing.Point(114, 56)
        Me.txtTotalCost.Name = "txtTotalCost"
        Me.txtTotalCost.ReadOnly = True
        Me.txtTotalCost.Size = New System.Drawing.Size(56, 21)
        Me.txtTotalCost.TabIndex = 48
        Me.txtTotalCost.TabStop = False
        Me.txtTotalCost.Text = "£0.00"
        '
        'lblTotalDue
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.lblTotalDue.Appearance = Appearance8
        Me.lblTotalDue.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTotalDue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalDue.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblTotalDue.Location = New System.Drawing.Point(16, 60)
        Me.lblTotalDue.Name = "lblTotalDue"
        Me.lblTotalDue.Size = New System.Drawing.Size(80, 24)
        Me.lblTotalDue.TabIndex = 51
        Me.lblTotalDue.Text = "Total Due:"
        '
        'chkReceiptRequired
        '
        Me.chkReceiptRequired.BackColor = System.Drawing.Color.Transparent
        Me.chkReceiptRequired.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkReceiptRequired.Location = New System.Drawing.Point(114, 113)
        Me.chkReceiptRequired.Name = "chkReceiptRequired"
        Me.chkReceiptRequired.Size = New System.Drawing.Size(113, 24)
        Me.chkReceiptRequired.TabIndex = 61
        Me.chkReceiptRequired.Text = "Receipt Required"
        UltraToolTipInfo7.ToolTipText = "Tick box if a receipt is required"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkReceiptRequired, UltraToolTipInfo7)
        '
        'lblEnrolment
        '
        Appearance18.TextHAlignAsString = "Right"
        Me.lblEnrolment.Appearance = Appearance18
        Me.lblEnrolment.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblEnrolment.Location = New System.Drawing.Point(6, 35)
        Me.lblEnrolment.Name = "lblEnrolment"
        Me.lblEnrolment.Size = New System.Drawing.Size(90, 17)
        Me.lblEnrolment.TabIndex = 63
        Me.lblEnrolment.Text = "Enrolment Fee:"
        '
        'lblTotalPaid
        '
        Appearance33.TextHAlignAsString = "Right"
        Me.lblTotalPaid.Appearance = Appearance33
        Me.lblTotalPaid.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTotalPaid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPaid.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblTotalPaid.Location = New System.Drawing.Point(16, 84)
        Me.lblTotalPaid.Name = "lblTotalPaid"
        Me.lblTotalPaid.Size = New System.Drawing.Size(80, 24)
        Me.lblTotalPaid.TabIndex = 71
        Me.lblTotalPaid.Text = "Total Paid:"
        '
        'txtTotalPaid
        '
        Appearance34.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTotalPaid.Appearance = Appearance34
        Me.txtTotalPaid.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTotalPaid.Location = New System.Drawing.Point(114, 80)
        Me.txtTotalPaid.Name = "txtTotalPaid"
        Me.txtTotalPaid.Size = New System.Drawing.Size(56, 21)
        Me.txtTotalPaid.TabIndex = 70
        Me.txtTotalPaid.Text = "£0.00"
        UltraToolTipInfo8.ToolTipText = "Enter total paid"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTotalPaid, UltraToolTipInfo8)
        '
        'gbxPayment
        '
        Me.gbxPayment.Controls.Add(Me.txtChequeNo)
        Me.gbxPayment.Controls.Add(Me.optPaymentType)
        Me.gbxPayment.Controls.Add(Me.BorderLabel14)
        Me.gbxPayment.Controls.Add(Me.txtPaymentNotes)
        Me.gbxPayment.Location = New System.Drawing.Point(657, 10)
        Me.gbxPayment.Name = "gbxPayment"
        Me.gbxPayment.Size = New System.Drawing.Size(298, 189)
        Me.gbxPayment.TabIndex = 98
        Me.gbxPayment.Text = "Payment Details"
        '
        'txtChequeNo
        '
        Me.txtChequeNo.Location = New System.Drawing.Point(113, 76)
        Me.txtChequeNo.Name = "txtChequeNo"
        Me.txtChequeNo.Size = New System.Drawing.Size(55, 21)
        Me.txtChequeNo.TabIndex = 6
        UltraToolTipInfo1_2.ToolTipText = "Enter the cheque number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtChequeNo, UltraToolTipInfo1_2)
        Me.txtChequeNo.Visible = False
        '
        'optPaymentType
        '
        Me.optPaymentType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optPaymentType.CheckedIndex = 1
        ValueListItem8.DataValue = CType(0, Byte)
        ValueListItem8.DisplayText = "Cash"
        ValueListItem11.DataValue = CType(5, Byte)
        ValueListItem11.DisplayText = "On Account"
        ValueListItem5.DataValue = CType(1, Byte)
        ValueListItem5.DisplayText = "Cheque"
        Me.optPaymentType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem8, ValueListItem11, ValueListItem5})
        Me.optPaymentType.ItemSpacingVertical = 6
        Me.optPaymentType.Location = New System.Drawing.Point(10, 32)
        Me.optPaymentType.Name = "optPaymentType"
        Me.optPaymentType.Size = New System.Drawing.Size(93, 72)
        Me.optPaymentType.TabIndex = 98
        Me.optPaymentType.Text = "On Account"
        UltraToolTipInfo2_2.ToolTipText = "Select the relevant payment method"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optPaymentType, UltraToolTipInfo2_2)
        '
        'BorderLabel14
        '
        Appearance3_1.TextHAlignAsString = "Left"
        Me.BorderLabel14.Appearance = Appearance3_1
        Me.BorderLabel14.BackColorInternal = System.Drawing.Color.Transparent
        Me.BorderLabel14.Location = New System.Drawing.Point(20, 102)
        Me.BorderLabel14.Name = "BorderLabel14"
        Me.BorderLabel14.Size = New System.Drawing.Size(87, 16)
        Me.BorderLabel14.TabIndex = 58
        Me.BorderLabel14.Text = "Payment Notes:"
        '
        'txtPaymentNotes
        '
        Me.txtPaymentNotes.AutoSize = False
        Me.txtPaymentNotes.Location = New System.Drawing.Point(20, 119)
        Me.txtPaymentNotes.MaxLength = 50
        Me.txtPaymentNotes.Multiline = True
        Me.txtPaymentNotes.Name = "txtPaymentNotes"
        Me.txtPaymentNotes.Size = New System.Drawing.Size(228, 58)
        Me.txtPaymentNotes.TabIndex = 57
        UltraToolTipInfo3_1.ToolTipText = "Enter relevant payment notes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPaymentNotes, UltraToolTipInfo3_1)
        '
        'gbxSubscriptionDetail
        '
        Me.gbxSubscriptionDetail.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbxSubscriptionDetail.Controls.Add(Me.chkSponsor)
        Me.gbxSubscriptionDetail.Controls.Add(Me.cbxSponsor)
        Me.gbxSubscriptionDetail.Controls.Add(Me.cbxSubscription)
        Me.gbxSubscriptionDetail.Controls.Add(Me.txtSubscriptionCost)
        Me.gbxSubscriptionDetail.Controls.Add(Me.lblSubscription)
        Me.gbxSubscriptionDetail.Controls.Add(Me.cbxActivityRate)
        Me.gbxSubscriptionDetail.Controls.Add(Me.UltraLabel8)
        Me.gbxSubscriptionDetail.Controls.Add(Me.lblPayerRemission)
        Me.gbxSubscriptionDetail.Controls.Add(Me.lblTuitionTotal)
        Me.gbxSubscriptionDetail.Controls.Add(Me.Label4)
        Me.gbxSubscriptionDetail.Controls.Add(Me.lblStartDate)
        Me.gbxSubscriptionDetail.Controls.Add(Me.Label3)
        Me.gbxSubscriptionDetail.Controls.Add(Me.cbxBillingPeriod)
        Me.gbxSubscriptionDetail.Controls.Add(Me.lblProvision)
        Me.gbxSubscriptionDetail.Controls.Add(Me.txtMultiDisc)
        Me.gbxSubscriptionDetail.Controls.Add(Me.chkRemission)
        Me.gbxSubscriptionDetail.Controls.Add(Me.txtSiblingDisc)
        Me.gbxSubscriptionDetail.Controls.Add(Me.txtRemission)
        Me.gbxSubscriptionDetail.Controls.Add(Me.dtStartDate)
        Me.gbxSubscriptionDetail.Controls.Add(Me.txtTotalTuitionCost)
        Me.gbxSubscriptionDetail.Controls.Add(Me.cbxRemission)
        Me.gbxSubscriptionDetail.Controls.Add(Me.txtPayerRemission)
        Me.gbxSubscriptionDetail.Controls.Add(Me.txtPayerRemissionDsc)
        Me.gbxSubscriptionDetail.Location = New System.Drawing.Point(200, 10)
        Me.gbxSubscriptionDetail.Name = "gbxSubscriptionDetail"
        Me.gbxSubscriptionDetail.Size = New System.Drawing.Size(445, 214)
        Me.gbxSubscriptionDetail.TabIndex = 54
        Me.gbxSubscriptionDetail.Text = "Subscription Details"
        '
        'chkSponsor
        '
        Me.chkSponsor.BackColor = System.Drawing.Color.Transparent
        Me.chkSponsor.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSponsor.Location = New System.Drawing.Point(24, 157)
        Me.chkSponsor.Name = "chkSponsor"
        Me.chkSponsor.Size = New System.Drawing.Size(81, 15)
        Me.chkSponsor.TabIndex = 158
        Me.chkSponsor.Text = "Sponsor:"
        UltraToolTipInfo4_1.ToolTipText = "Tick box if you would like to include a sponsor"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSponsor, UltraToolTipInfo4_1)
        '
        'cbxSponsor
        '
        Me.cbxSponsor.LimitToList = True
        Me.cbxSponsor.Location = New System.Drawing.Point(106, 155)
        Me.cbxSponsor.Name = "cbxSponsor"
        Me.cbxSponsor.Size = New System.Drawing.Size(160, 22)
        Me.cbxSponsor.TabIndex = 157
        UltraToolTipInfo5_1.ToolTipText = "Select the relevant sponsor from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSponsor, UltraToolTipInfo5_1)
        Me.cbxSponsor.Visible = False
        '
        'cbxSubscription
        '
        Me.cbxSubscription.LimitToList = True
        Me.cbxSubscription.Location = New System.Drawing.Point(107, 19)
        Me.cbxSubscription.Name = "cbxSubscription"
        Me.cbxSubscription.Size = New System.Drawing.Size(221, 22)
        Me.cbxSubscription.TabIndex = 156
        UltraToolTipInfo6_1.ToolTipText = "Select the relevant subscription from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSubscription, UltraToolTipInfo6_1)
        '
        'txtSubscriptionCost
        '
        Appearance29.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSubscriptionCost.Appearance = Appearance29
        Me.txtSubscriptionCost.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSubscriptionCost.Location = New System.Drawing.Point(273, 76)
        Me.txtSubscriptionCost.Name = "txtSubscriptionCost"
        Me.txtSubscriptionCost.ReadOnly = True
        Me.txtSubscriptionCost.Size = New System.Drawing.Size(55, 21)
        Me.txtSubscriptionCost.TabIndex = 155
        Me.txtSubscriptionCost.TabStop = False
        Me.txtSubscriptionCost.Text = "£0.00"
        Me.txtSubscriptionCost.Visible = False
        '
        'lblSubscription
        '
        Appearance41.TextHAlignAsString = "Right"
        Me.lblSubscription.Appearance = Appearance41
        Me.lblSubscription.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSubscription.Location = New System.Drawing.Point(17, 24)
        Me.lblSubscription.Name = "lblSubscription"
        Me.lblSubscription.Size = New System.Drawing.Size(82, 14)
        Me.lblSubscription.TabIndex = 152
        Me.lblSubscription.Text = "Subscription:"
        '
        'cbxActivityRate
        '
        Me.cbxActivityRate.LimitToList = True
        Me.cbxActivityRate.Location = New System.Drawing.Point(107, 75)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(160, 22)
        Me.cbxActivityRate.TabIndex = 148
        UltraToolTipInfo9.ToolTipText = "Select the relevant charge from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityRate, UltraToolTipInfo9)
        '
        'UltraLabel8
        '
        Appearance26.TextHAlignAsString = "Right"
        Me.UltraLabel8.Appearance = Appearance26
        Me.UltraLabel8.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel8.Location = New System.Drawing.Point(50, 79)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(48, 16)
        Me.UltraLabel8.TabIndex = 149
        Me.UltraLabel8.Text = "Charge:"
        '
        'lblPayerRemission
        '
        Appearance25.TextHAlignAsString = "Right"
        Me.lblPayerRemission.Appearance = Appearance25
        Me.lblPayerRemission.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPayerRemission.Location = New System.Drawing.Point(-2, 103)
        Me.lblPayerRemission.Name = "lblPayerRemission"
        Me.lblPayerRemission.Size = New System.Drawing.Size(100, 18)
        Me.lblPayerRemission.TabIndex = 113
        Me.lblPayerRemission.Text = "Payer Remission:"
        '
        'lblTuitionTotal
        '
        Me.lblTuitionTotal.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTuitionTotal.Location = New System.Drawing.Point(337, 157)
        Me.lblTuitionTotal.Name = "lblTuitionTotal"
        Me.lblTuitionTotal.Size = New System.Drawing.Size(34, 15)
        Me.lblTuitionTotal.TabIndex = 49
        Me.lblTuitionTotal.Text = "Total:"
        '
        'Label4
        '
        Me.Label4.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(331, 134)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 17)
        Me.Label4.TabIndex = 147
        Me.Label4.Text = "Sibling:"
        '
        'lblStartDate
        '
        Appearance6.TextHAlignAsString = "Right"
        Me.lblStartDate.Appearance = Appearance6
        Me.lblStartDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblStartDate.Location = New System.Drawing.Point(5, 187)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(93, 17)
        Me.lblStartDate.TabIndex = 29
        Me.lblStartDate.Text = "Start On or After:"
        '
        'Label3
        '
        Me.Label3.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(338, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 16)
        Me.Label3.TabIndex = 146
        Me.Label3.Text = "Multi:"
        '
        'txtMultiDisc
        '
        Appearance7.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtMultiDisc.Appearance = Appearance7
        Me.txtMultiDisc.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtMultiDisc.Location = New System.Drawing.Point(376, 106)
        Me.txtMultiDisc.Name = "txtMultiDisc"
        Me.txtMultiDisc.ReadOnly = True
        Me.txtMultiDisc.Size = New System.Drawing.Size(53, 21)
        Me.txtMultiDisc.TabIndex = 144
        Me.txtMultiDisc.TabStop = False
        Me.txtMultiDisc.Text = "£0.00"
        '
        'chkRemission
        '
        Me.chkRemission.BackColor = System.Drawing.Color.Transparent
        Me.chkRemission.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRemission.Location = New System.Drawing.Point(24, 129)
        Me.chkRemission.Name = "chkRemission"
        Me.chkRemission.Size = New System.Drawing.Size(81, 15)
        Me.chkRemission.TabIndex = 11
        Me.chkRemission.Text = "Remission:"
        UltraToolTipInfo10.ToolTipText = "Tick box if you would like to include a remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRemission, UltraToolTipInfo10)
        '
        'txtSiblingDisc
        '
        Appearance3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSiblingDisc.Appearance = Appearance3
        Me.txtSiblingDisc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSiblingDisc.Location = New System.Drawing.Point(376, 130)
        Me.txtSiblingDisc.Name = "txtSiblingDisc"
        Me.txtSiblingDisc.ReadOnly = True
        Me.txtSiblingDisc.Size = New System.Drawing.Size(53, 21)
        Me.txtSiblingDisc.TabIndex = 145
        Me.txtSiblingDisc.TabStop = False
        Me.txtSiblingDisc.Text = "£0.00"
        '
        'txtRemission
        '
        Appearance2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtRemission.Appearance = Appearance2_2
        Me.txtRemission.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtRemission.Location = New System.Drawing.Point(273, 129)
        Me.txtRemission.Name = "txtRemission"
        Me.txtRemission.ReadOnly = True
        Me.txtRemission.Size = New System.Drawing.Size(55, 21)
        Me.txtRemission.TabIndex = 41
        Me.txtRemission.TabStop = False
        Me.txtRemission.Text = "£0.00"
        Me.txtRemission.Visible = False
        '
        'dtStartDate
        '
        Me.dtStartDate.Location = New System.Drawing.Point(106, 183)
        Me.dtStartDate.Name = "dtStartDate"
        Me.dtStartDate.Size = New System.Drawing.Size(120, 21)
        Me.dtStartDate.TabIndex = 14
        UltraToolTipInfo3_2.ToolTipText = "Enter the date for the subscription to start on or after"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtStartDate, UltraToolTipInfo3_2)
        '
        'txtTotalTuitionCost
        '
        Appearance9.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTotalTuitionCost.Appearance = Appearance9
        Me.txtTotalTuitionCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTotalTuitionCost.Location = New System.Drawing.Point(376, 155)
        Me.txtTotalTuitionCost.Name = "txtTotalTuitionCost"
        Me.txtTotalTuitionCost.ReadOnly = True
        Me.txtTotalTuitionCost.Size = New System.Drawing.Size(53, 21)
        Me.txtTotalTuitionCost.TabIndex = 45
        Me.txtTotalTuitionCost.TabStop = False
        Me.txtTotalTuitionCost.Text = "£0.00"
        '
        'cbxRemission
        '
        Me.cbxRemission.LimitToList = True
        Me.cbxRemission.Location = New System.Drawing.Point(107, 127)
        Me.cbxRemission.MaxDropDownItems = 10
        Me.cbxRemission.Name = "cbxRemission"
        Me.cbxRemission.Size = New System.Drawing.Size(160, 22)
        Me.cbxRemission.TabIndex = 12
        UltraToolTipInfo11.ToolTipText = "Select the relevant remission from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxRemission, UltraToolTipInfo11)
        Me.cbxRemission.Visible = False
        '
        'txtPayerRemission
        '
        Appearance4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerRemission.Appearance = Appearance4_1
        Me.txtPayerRemission.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerRemission.Location = New System.Drawing.Point(273, 104)
        Me.txtPayerRemission.Name = "txtPayerRemission"
        Me.txtPayerRemission.ReadOnly = True
        Me.txtPayerRemission.Size = New System.Drawing.Size(55, 21)
        Me.txtPayerRemission.TabIndex = 112
        Me.txtPayerRemission.TabStop = False
        Me.txtPayerRemission.Text = "£0.00"
        '
        'txtPayerRemissionDsc
        '
        Appearance12.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerRemissionDsc.Appearance = Appearance12
        Me.txtPayerRemissionDsc.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerRemissionDsc.Location = New System.Drawing.Point(107, 103)
        Me.txtPayerRemissionDsc.Name = "txtPayerRemissionDsc"
        Me.txtPayerRemissionDsc.ReadOnly = True
        Me.txtPayerRemissionDsc.Size = New System.Drawing.Size(160, 21)
        Me.txtPayerRemissionDsc.TabIndex = 114
        Me.txtPayerRemissionDsc.TabStop = False
        '
        'frmPupilSubscriptionApplication
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(962, 548)
        Me.Name = "frmPupilSubscriptionApplication"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Application for Subscription"
        Me.Controls.SetChildIndex(Me.frmBase_Fill_Panel, 0)
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSummary.ResumeLayout(False)
        Me.pnlSummary.PerformLayout()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxSummary.ResumeLayout(False)
        Me.gbxSummary.PerformLayout()
        CType(Me.txtEnrolment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReceiptRequired, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalPaid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxPayment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPayment.ResumeLayout(False)
        Me.gbxPayment.PerformLayout()
        CType(Me.txtChequeNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPaymentType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPaymentNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxSubscriptionDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxSubscriptionDetail.ResumeLayout(False)
        Me.gbxSubscriptionDetail.PerformLayout()
        CType(Me.chkSponsor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSponsor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubscription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubscriptionCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMultiDisc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSiblingDisc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalTuitionCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerRemissionDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents optPaymentType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents gbxPayment As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbxSummary As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtPupilName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPupilAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnFindPayer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtPayerName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnFindPupil As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtPayerAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblProvision As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxBillingPeriod As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtMultiDisc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSubscriptionCost As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbxSubscription As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblSubscription As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxSponsor As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkSponsor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
