<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroupWaitingList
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
    Friend WithEvents chkRemission As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblStartDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxRemission As Infragistics.Win.UltraWinGrid.UltraCombo
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Subject:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Resource Group:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Resource Group:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Billing Type:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "BillingType:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Amounty Paid:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Amount Paid:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Cheque Number:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Payment Type:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Payment Notes:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Payment Notes:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Application Date:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Application Date:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Teacher:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Teacher:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Resource Source:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Resource Source:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Notes:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Subject:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Notes:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Start Date:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Remission:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Payer's name and address.", Infragistics.Win.ToolTipImage.Default, "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Find Pupil", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Remission:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Payer's name and address.", Infragistics.Win.ToolTipImage.Default, "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Group:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Group:", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblSubject = New Infragistics.Win.Misc.UltraLabel
        Me.pnlSummary = New System.Windows.Forms.Panel
        Me.dtStartDate = New Tortenix.Dashboard.TortenixDatePicker
        Me.cbxResourceGroup = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chkResourceGroup = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel
        Me.gbxPayment = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtTotalPaid = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.lblTotalPaid = New Infragistics.Win.Misc.UltraLabel
        Me.txtChequeNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.optPaymentType = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.BorderLabel14 = New Infragistics.Win.Misc.UltraLabel
        Me.txtPaymentNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.dtApplicationDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.optHire = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.txtPupilName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cbxSubject = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.txtPupilAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblStartDate = New Infragistics.Win.Misc.UltraLabel
        Me.btnFindPayer = New Infragistics.Win.Misc.UltraButton
        Me.chkRemission = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.txtPayerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.btnFindPupil = New Infragistics.Win.Misc.UltraButton
        Me.cbxRemission = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtPayerAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cbxGroup = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblGroup = New Infragistics.Win.Misc.UltraLabel
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSummary.SuspendLayout()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPayment.SuspendLayout()
        CType(Me.txtTotalPaid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChequeNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPaymentType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPaymentNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtApplicationDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optHire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlSummary)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(949, 452)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblSubject
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.lblSubject.Appearance = Appearance10
        Me.lblSubject.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSubject.Location = New System.Drawing.Point(224, 130)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(82, 14)
        Me.lblSubject.TabIndex = 159
        Me.lblSubject.Text = "Subject:"
        UltraToolTipInfo12.ToolTipTextFormatted = "Select the subject the the group <br/>member will be learning/playing <br/>in thi" & _
            "s group."
        UltraToolTipInfo12.ToolTipTitle = "Subject:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblSubject, UltraToolTipInfo12)
        '
        'pnlSummary
        '
        Me.pnlSummary.BackColor = System.Drawing.Color.Transparent
        Me.pnlSummary.Controls.Add(Me.dtStartDate)
        Me.pnlSummary.Controls.Add(Me.cbxResourceGroup)
        Me.pnlSummary.Controls.Add(Me.chkResourceGroup)
        Me.pnlSummary.Controls.Add(Me.cbxBillingType)
        Me.pnlSummary.Controls.Add(Me.lblBillingType)
        Me.pnlSummary.Controls.Add(Me.gbxPayment)
        Me.pnlSummary.Controls.Add(Me.cbxActivityRate)
        Me.pnlSummary.Controls.Add(Me.UltraLabel5)
        Me.pnlSummary.Controls.Add(Me.UltraLabel4)
        Me.pnlSummary.Controls.Add(Me.dtApplicationDate)
        Me.pnlSummary.Controls.Add(Me.chkTeacher)
        Me.pnlSummary.Controls.Add(Me.cbxTeacher)
        Me.pnlSummary.Controls.Add(Me.UltraLabel2)
        Me.pnlSummary.Controls.Add(Me.lblSubject)
        Me.pnlSummary.Controls.Add(Me.optHire)
        Me.pnlSummary.Controls.Add(Me.txtPupilName)
        Me.pnlSummary.Controls.Add(Me.txtNotes)
        Me.pnlSummary.Controls.Add(Me.cbxSubject)
        Me.pnlSummary.Controls.Add(Me.UltraLabel1)
        Me.pnlSummary.Controls.Add(Me.txtPupilAddress)
        Me.pnlSummary.Controls.Add(Me.lblStartDate)
        Me.pnlSummary.Controls.Add(Me.btnFindPayer)
        Me.pnlSummary.Controls.Add(Me.chkRemission)
        Me.pnlSummary.Controls.Add(Me.txtPayerName)
        Me.pnlSummary.Controls.Add(Me.btnFindPupil)
        Me.pnlSummary.Controls.Add(Me.cbxRemission)
        Me.pnlSummary.Controls.Add(Me.txtPayerAddress)
        Me.pnlSummary.Controls.Add(Me.cbxGroup)
        Me.pnlSummary.Controls.Add(Me.lblGroup)
        Me.pnlSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSummary.Location = New System.Drawing.Point(0, 0)
        Me.pnlSummary.Name = "pnlSummary"
        Me.pnlSummary.Size = New System.Drawing.Size(949, 452)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlSummary, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlSummary.TabIndex = 0
        '
        'dtStartDate
        '
        Me.dtStartDate.BackColor = System.Drawing.Color.Transparent
        Me.dtStartDate.Checked = True
        Me.dtStartDate.Location = New System.Drawing.Point(314, 290)
        Me.dtStartDate.Name = "dtStartDate"
        Me.dtStartDate.Size = New System.Drawing.Size(114, 22)
        Me.dtStartDate.TabIndex = 9
        Me.dtStartDate.Value = New Date(2013, 2, 8, 11, 8, 43, 728)
        '
        'cbxResourceGroup
        '
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxResourceGroup.DisplayLayout.Appearance = Appearance25
        Me.cbxResourceGroup.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxResourceGroup.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance18.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance18.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxResourceGroup.DisplayLayout.GroupByBox.Appearance = Appearance18
        Appearance24.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxResourceGroup.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance24
        Me.cbxResourceGroup.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance26.BackColor2 = System.Drawing.SystemColors.Control
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance26.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxResourceGroup.DisplayLayout.GroupByBox.PromptAppearance = Appearance26
        Me.cbxResourceGroup.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxResourceGroup.DisplayLayout.MaxRowScrollRegions = 1
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxResourceGroup.DisplayLayout.Override.ActiveCellAppearance = Appearance13
        Appearance22.BackColor = System.Drawing.SystemColors.Highlight
        Appearance22.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxResourceGroup.DisplayLayout.Override.ActiveRowAppearance = Appearance22
        Me.cbxResourceGroup.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxResourceGroup.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Me.cbxResourceGroup.DisplayLayout.Override.CardAreaAppearance = Appearance16
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Appearance32.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxResourceGroup.DisplayLayout.Override.CellAppearance = Appearance32
        Me.cbxResourceGroup.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxResourceGroup.DisplayLayout.Override.CellPadding = 0
        Appearance39.BackColor = System.Drawing.SystemColors.Control
        Appearance39.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance39.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance39.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance39.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxResourceGroup.DisplayLayout.Override.GroupByRowAppearance = Appearance39
        Appearance31.TextHAlignAsString = "Left"
        Me.cbxResourceGroup.DisplayLayout.Override.HeaderAppearance = Appearance31
        Me.cbxResourceGroup.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxResourceGroup.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Me.cbxResourceGroup.DisplayLayout.Override.RowAppearance = Appearance33
        Me.cbxResourceGroup.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxResourceGroup.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.cbxResourceGroup.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxResourceGroup.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxResourceGroup.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxResourceGroup.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxResourceGroup.Location = New System.Drawing.Point(314, 347)
        Me.cbxResourceGroup.Name = "cbxResourceGroup"
        Me.cbxResourceGroup.Size = New System.Drawing.Size(221, 22)
        Me.cbxResourceGroup.TabIndex = 12
        UltraToolTipInfo8.ToolTipTextFormatted = "Select the resource group that <br/>the group member will use."
        UltraToolTipInfo8.ToolTipTitle = "Resource Group:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxResourceGroup, UltraToolTipInfo8)
        Me.cbxResourceGroup.Visible = False
        '
        'chkResourceGroup
        '
        Appearance21.TextHAlignAsString = "Right"
        Me.chkResourceGroup.Appearance = Appearance21
        Me.chkResourceGroup.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkResourceGroup.Location = New System.Drawing.Point(192, 350)
        Me.chkResourceGroup.Name = "chkResourceGroup"
        Me.chkResourceGroup.Size = New System.Drawing.Size(112, 20)
        Me.chkResourceGroup.TabIndex = 11
        Me.chkResourceGroup.Text = "Resource Group:"
        UltraToolTipInfo10.ToolTipTextFormatted = "Select the resource group that <br/>the group member will use."
        UltraToolTipInfo10.ToolTipTitle = "Resource Group:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkResourceGroup, UltraToolTipInfo10)
        '
        'cbxBillingType
        '
        Me.cbxBillingType.AllowNull = Infragistics.Win.DefaultableBoolean.[False]
        Me.cbxBillingType.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxBillingType.LimitToList = True
        Me.cbxBillingType.Location = New System.Drawing.Point(314, 51)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(221, 22)
        Me.cbxBillingType.TabIndex = 1
        UltraToolTipInfo5.ToolTipTextFormatted = "Select billing type that you want <br/>to use bill this membership by."
        UltraToolTipInfo5.ToolTipTitle = "Billing Type:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo5)
        '
        'lblBillingType
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.lblBillingType.Appearance = Appearance7
        Me.lblBillingType.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblBillingType.Location = New System.Drawing.Point(224, 54)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(82, 14)
        Me.lblBillingType.TabIndex = 176
        Me.lblBillingType.Text = "Billing Type:"
        UltraToolTipInfo9.ToolTipTextFormatted = "Select billing type that you want <br/>to use bill this membership by."
        UltraToolTipInfo9.ToolTipTitle = "BillingType:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblBillingType, UltraToolTipInfo9)
        '
        'gbxPayment
        '
        Me.gbxPayment.Controls.Add(Me.txtTotalPaid)
        Me.gbxPayment.Controls.Add(Me.lblTotalPaid)
        Me.gbxPayment.Controls.Add(Me.txtChequeNo)
        Me.gbxPayment.Controls.Add(Me.optPaymentType)
        Me.gbxPayment.Controls.Add(Me.BorderLabel14)
        Me.gbxPayment.Controls.Add(Me.txtPaymentNotes)
        Me.gbxPayment.Location = New System.Drawing.Point(562, 11)
        Me.gbxPayment.Name = "gbxPayment"
        Me.gbxPayment.Size = New System.Drawing.Size(328, 225)
        Me.gbxPayment.TabIndex = 13
        Me.gbxPayment.Text = "Payment Details"
        '
        'txtTotalPaid
        '
        Me.txtTotalPaid.Location = New System.Drawing.Point(103, 111)
        Me.txtTotalPaid.MaskInput = "{currency:4.2}"
        Me.txtTotalPaid.Name = "txtTotalPaid"
        Me.txtTotalPaid.Size = New System.Drawing.Size(63, 21)
        Me.txtTotalPaid.TabIndex = 2
        UltraToolTipInfo6.ToolTipTextFormatted = "Enter the amount paid&edsp;<br/>with the application."
        UltraToolTipInfo6.ToolTipTitle = "Amounty Paid:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTotalPaid, UltraToolTipInfo6)
        '
        'lblTotalPaid
        '
        Appearance15.TextHAlignAsString = "Right"
        Me.lblTotalPaid.Appearance = Appearance15
        Me.lblTotalPaid.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTotalPaid.Location = New System.Drawing.Point(10, 116)
        Me.lblTotalPaid.Name = "lblTotalPaid"
        Me.lblTotalPaid.Size = New System.Drawing.Size(87, 16)
        Me.lblTotalPaid.TabIndex = 174
        Me.lblTotalPaid.Text = "Total Paid:"
        UltraToolTipInfo16.ToolTipTextFormatted = "Enter the amount paid&edsp;<br/>with the application."
        UltraToolTipInfo16.ToolTipTitle = "Amount Paid:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblTotalPaid, UltraToolTipInfo16)
        '
        'txtChequeNo
        '
        Me.txtChequeNo.Location = New System.Drawing.Point(132, 70)
        Me.txtChequeNo.MaxLength = 10
        Me.txtChequeNo.Name = "txtChequeNo"
        Me.txtChequeNo.Size = New System.Drawing.Size(55, 21)
        Me.txtChequeNo.TabIndex = 1
        UltraToolTipInfo15.ToolTipTextFormatted = "Enter the cheque number."
        UltraToolTipInfo15.ToolTipTitle = "Cheque Number:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtChequeNo, UltraToolTipInfo15)
        Me.txtChequeNo.Visible = False
        '
        'optPaymentType
        '
        Me.optPaymentType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optPaymentType.CheckedIndex = 1
        ValueListItem4.DataValue = CType(0, Byte)
        ValueListItem4.DisplayText = "Cash"
        ValueListItem2.DataValue = CType(5, Byte)
        ValueListItem2.DisplayText = "On Account"
        ValueListItem3.DataValue = CType(1, Byte)
        ValueListItem3.DisplayText = "Cheque"
        Me.optPaymentType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem2, ValueListItem3})
        Me.optPaymentType.ItemSpacingVertical = 6
        Me.optPaymentType.Location = New System.Drawing.Point(33, 28)
        Me.optPaymentType.Name = "optPaymentType"
        Me.optPaymentType.Size = New System.Drawing.Size(93, 72)
        Me.optPaymentType.TabIndex = 0
        Me.optPaymentType.Text = "On Account"
        UltraToolTipInfo14.ToolTipTextFormatted = "Select the method of payment <br/>recived with the application."
        UltraToolTipInfo14.ToolTipTitle = "Payment Type:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optPaymentType, UltraToolTipInfo14)
        '
        'BorderLabel14
        '
        Appearance14.TextHAlignAsString = "Right"
        Me.BorderLabel14.Appearance = Appearance14
        Me.BorderLabel14.BackColorInternal = System.Drawing.Color.Transparent
        Me.BorderLabel14.Location = New System.Drawing.Point(10, 142)
        Me.BorderLabel14.Name = "BorderLabel14"
        Me.BorderLabel14.Size = New System.Drawing.Size(87, 16)
        Me.BorderLabel14.TabIndex = 58
        Me.BorderLabel14.Text = "Payment Notes:"
        UltraToolTipInfo17.ToolTipTextFormatted = "Enter any notes to do with the <br/>payment."
        UltraToolTipInfo17.ToolTipTitle = "Payment Notes:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BorderLabel14, UltraToolTipInfo17)
        '
        'txtPaymentNotes
        '
        Me.txtPaymentNotes.AutoSize = False
        Me.txtPaymentNotes.Location = New System.Drawing.Point(103, 138)
        Me.txtPaymentNotes.Multiline = True
        Me.txtPaymentNotes.Name = "txtPaymentNotes"
        Me.txtPaymentNotes.Size = New System.Drawing.Size(204, 58)
        Me.txtPaymentNotes.TabIndex = 3
        UltraToolTipInfo3.ToolTipTextFormatted = "Enter any notes to do with the <br/>payment."
        UltraToolTipInfo3.ToolTipTitle = "Payment Notes:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPaymentNotes, UltraToolTipInfo3)
        '
        'cbxActivityRate
        '
        Me.cbxActivityRate.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxActivityRate.LimitToList = True
        Me.cbxActivityRate.Location = New System.Drawing.Point(314, 185)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(221, 22)
        Me.cbxActivityRate.TabIndex = 6
        UltraToolTipInfo31.ToolTipTextFormatted = "Select the charge the membership <br/>will be billed at."
        UltraToolTipInfo31.ToolTipTitle = "Charge:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityRate, UltraToolTipInfo31)
        '
        'UltraLabel5
        '
        Appearance19.TextHAlignAsString = "Right"
        Me.UltraLabel5.Appearance = Appearance19
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Location = New System.Drawing.Point(224, 189)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(82, 14)
        Me.UltraLabel5.TabIndex = 171
        Me.UltraLabel5.Text = "Charge:"
        '
        'UltraLabel4
        '
        Appearance34.TextHAlignAsString = "Right"
        Me.UltraLabel4.Appearance = Appearance34
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Location = New System.Drawing.Point(213, 16)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(93, 17)
        Me.UltraLabel4.TabIndex = 170
        Me.UltraLabel4.Text = "Application Date:"
        UltraToolTipInfo13.ToolTipTextFormatted = "Enter the date that the <br/>pupil applied for the group."
        UltraToolTipInfo13.ToolTipTitle = "Application Date:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel4, UltraToolTipInfo13)
        '
        'dtApplicationDate
        '
        Me.dtApplicationDate.Location = New System.Drawing.Point(314, 12)
        Me.dtApplicationDate.Name = "dtApplicationDate"
        Me.dtApplicationDate.Size = New System.Drawing.Size(120, 21)
        Me.dtApplicationDate.TabIndex = 0
        UltraToolTipInfo2.ToolTipTextFormatted = "Enter the date that the <br/>pupil applied for the group."
        UltraToolTipInfo2.ToolTipTitle = "Application Date:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtApplicationDate, UltraToolTipInfo2)
        '
        'chkTeacher
        '
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Location = New System.Drawing.Point(240, 157)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.Size = New System.Drawing.Size(68, 22)
        Me.chkTeacher.TabIndex = 4
        Me.chkTeacher.Text = "Teacher:"
        UltraToolTipInfo1.ToolTipTextFormatted = "Select a specific teacher will be <br/>teaching this group member."
        UltraToolTipInfo1.ToolTipTitle = "Teacher:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo1)
        '
        'cbxTeacher
        '
        Me.cbxTeacher.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(314, 157)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(221, 22)
        Me.cbxTeacher.TabIndex = 5
        UltraToolTipInfo32.ToolTipTextFormatted = "Select a specific teacher will be <br/>teaching this group member."
        UltraToolTipInfo32.ToolTipTitle = "Teacher:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo32)
        Me.cbxTeacher.Visible = False
        '
        'UltraLabel2
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance5
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Location = New System.Drawing.Point(201, 321)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(102, 23)
        Me.UltraLabel2.TabIndex = 153
        Me.UltraLabel2.Text = "Resource Source:"
        UltraToolTipInfo20.ToolTipTextFormatted = "Select where the resource <br/>that the group member will <br/>use in the group ha" & _
            "s come <br/>from."
        UltraToolTipInfo20.ToolTipTitle = "Resource Source:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel2, UltraToolTipInfo20)
        '
        'optHire
        '
        Me.optHire.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optHire.CheckedIndex = 2
        ValueListItem1.DataValue = "H"c
        ValueListItem1.DisplayText = "Hire"
        ValueListItem5.DataValue = "S"c
        ValueListItem5.DisplayText = "Schools"
        ValueListItem6.DataValue = "O"c
        ValueListItem6.DisplayText = "Own"
        ValueListItem7.DataValue = "U"c
        ValueListItem7.DisplayText = "Unknown"
        Me.optHire.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem5, ValueListItem6, ValueListItem7})
        Me.optHire.ItemSpacingVertical = 8
        Me.optHire.Location = New System.Drawing.Point(314, 318)
        Me.optHire.Name = "optHire"
        Me.optHire.Size = New System.Drawing.Size(221, 23)
        Me.optHire.TabIndex = 10
        Me.optHire.Text = "Own"
        UltraToolTipInfo19.ToolTipTextFormatted = "Select where the resource <br/>that the group member will <br/>use in the group ha" & _
            "s come <br/>from."
        UltraToolTipInfo19.ToolTipTitle = "Resource Source:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optHire, UltraToolTipInfo19)
        '
        'txtPupilName
        '
        Appearance4.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Appearance = Appearance4
        Me.txtPupilName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Location = New System.Drawing.Point(12, 33)
        Me.txtPupilName.Name = "txtPupilName"
        Me.txtPupilName.ReadOnly = True
        Me.txtPupilName.Size = New System.Drawing.Size(184, 21)
        Me.txtPupilName.TabIndex = 134
        Me.txtPupilName.TabStop = False
        UltraToolTipInfo24.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo24.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilName, UltraToolTipInfo24)
        '
        'txtNotes
        '
        Me.txtNotes.AutoSize = False
        Me.txtNotes.Location = New System.Drawing.Point(606, 319)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(263, 78)
        Me.txtNotes.TabIndex = 14
        UltraToolTipInfo28.ToolTipTextFormatted = "Enter any notes to do with the <br/>group membership application."
        UltraToolTipInfo28.ToolTipTitle = "Notes:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtNotes, UltraToolTipInfo28)
        '
        'cbxSubject
        '
        Me.cbxSubject.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxSubject.LimitToList = True
        Me.cbxSubject.Location = New System.Drawing.Point(314, 129)
        Me.cbxSubject.Name = "cbxSubject"
        Me.cbxSubject.Size = New System.Drawing.Size(221, 22)
        Me.cbxSubject.TabIndex = 3
        UltraToolTipInfo27.ToolTipTextFormatted = "Select the subject the the group <br/>member will be learning/playing <br/>in thi" & _
            "s group."
        UltraToolTipInfo27.ToolTipTitle = "Subject:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSubject, UltraToolTipInfo27)
        '
        'UltraLabel1
        '
        Appearance37.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance37
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Location = New System.Drawing.Point(515, 318)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(85, 23)
        Me.UltraLabel1.TabIndex = 156
        Me.UltraLabel1.Text = "Notes:"
        UltraToolTipInfo23.ToolTipTextFormatted = "Enter any notes to do with the <br/>group membership application."
        UltraToolTipInfo23.ToolTipTitle = "Notes:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo23)
        '
        'txtPupilAddress
        '
        Appearance6.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Appearance = Appearance6
        Me.txtPupilAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Location = New System.Drawing.Point(12, 54)
        Me.txtPupilAddress.Multiline = True
        Me.txtPupilAddress.Name = "txtPupilAddress"
        Me.txtPupilAddress.ReadOnly = True
        Me.txtPupilAddress.Size = New System.Drawing.Size(184, 89)
        Me.txtPupilAddress.TabIndex = 135
        Me.txtPupilAddress.TabStop = False
        UltraToolTipInfo26.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo26.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilAddress, UltraToolTipInfo26)
        '
        'lblStartDate
        '
        Appearance35.TextHAlignAsString = "Right"
        Me.lblStartDate.Appearance = Appearance35
        Me.lblStartDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblStartDate.Location = New System.Drawing.Point(213, 295)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(93, 17)
        Me.lblStartDate.TabIndex = 29
        Me.lblStartDate.Text = "Start On or After:"
        UltraToolTipInfo30.ToolTipTextFormatted = "Select the date that is the <br/>earliest date that the group <br/>member can star" & _
            "t."
        UltraToolTipInfo30.ToolTipTitle = "Start Date:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblStartDate, UltraToolTipInfo30)
        '
        'btnFindPayer
        '
        Me.btnFindPayer.Location = New System.Drawing.Point(11, 167)
        Me.btnFindPayer.Name = "btnFindPayer"
        Me.btnFindPayer.Size = New System.Drawing.Size(185, 23)
        Me.btnFindPayer.TabIndex = 16
        Me.btnFindPayer.Text = "Find Payer..."
        '
        'chkRemission
        '
        Me.chkRemission.BackColor = System.Drawing.Color.Transparent
        Me.chkRemission.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRemission.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRemission.Location = New System.Drawing.Point(229, 215)
        Me.chkRemission.Name = "chkRemission"
        Me.chkRemission.Size = New System.Drawing.Size(79, 20)
        Me.chkRemission.TabIndex = 7
        Me.chkRemission.Text = "Remission:"
        UltraToolTipInfo29.ToolTipTextFormatted = "Select a remission that the <br/>membership is eligible for."
        UltraToolTipInfo29.ToolTipTitle = "Remission:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRemission, UltraToolTipInfo29)
        '
        'txtPayerName
        '
        Appearance17.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Appearance = Appearance17
        Me.txtPayerName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Location = New System.Drawing.Point(11, 190)
        Me.txtPayerName.Name = "txtPayerName"
        Me.txtPayerName.ReadOnly = True
        Me.txtPayerName.Size = New System.Drawing.Size(184, 21)
        Me.txtPayerName.TabIndex = 136
        Me.txtPayerName.TabStop = False
        UltraToolTipInfo11.ToolTipText = "Payer's name and address."
        UltraToolTipInfo11.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerName, UltraToolTipInfo11)
        '
        'btnFindPupil
        '
        Me.btnFindPupil.Location = New System.Drawing.Point(12, 11)
        Me.btnFindPupil.Name = "btnFindPupil"
        Me.btnFindPupil.Size = New System.Drawing.Size(184, 23)
        Me.btnFindPupil.TabIndex = 15
        Me.btnFindPupil.Text = "Find Pupil..."
        UltraToolTipInfo25.ToolTipTitle = "Find Pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPupil, UltraToolTipInfo25)
        '
        'cbxRemission
        '
        Me.cbxRemission.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxRemission.LimitToList = True
        Me.cbxRemission.Location = New System.Drawing.Point(314, 213)
        Me.cbxRemission.MaxDropDownItems = 10
        Me.cbxRemission.Name = "cbxRemission"
        Me.cbxRemission.Size = New System.Drawing.Size(221, 22)
        Me.cbxRemission.TabIndex = 8
        UltraToolTipInfo22.ToolTipTextFormatted = "Select a remission that the <br/>membership is eligible for."
        UltraToolTipInfo22.ToolTipTitle = "Remission:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxRemission, UltraToolTipInfo22)
        Me.cbxRemission.Visible = False
        '
        'txtPayerAddress
        '
        Appearance30.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Appearance = Appearance30
        Me.txtPayerAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Location = New System.Drawing.Point(11, 211)
        Me.txtPayerAddress.Multiline = True
        Me.txtPayerAddress.Name = "txtPayerAddress"
        Me.txtPayerAddress.ReadOnly = True
        Me.txtPayerAddress.Size = New System.Drawing.Size(184, 89)
        Me.txtPayerAddress.TabIndex = 137
        Me.txtPayerAddress.TabStop = False
        UltraToolTipInfo4.ToolTipText = "Payer's name and address."
        UltraToolTipInfo4.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerAddress, UltraToolTipInfo4)
        '
        'cbxGroup
        '
        Me.cbxGroup.AllowNull = Infragistics.Win.DefaultableBoolean.[False]
        Me.cbxGroup.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxGroup.LimitToList = True
        Me.cbxGroup.Location = New System.Drawing.Point(314, 78)
        Me.cbxGroup.Name = "cbxGroup"
        Me.cbxGroup.Size = New System.Drawing.Size(221, 22)
        Me.cbxGroup.TabIndex = 2
        UltraToolTipInfo21.ToolTipTextFormatted = "Select the group that this <br/>membership is for."
        UltraToolTipInfo21.ToolTipTitle = "Group:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxGroup, UltraToolTipInfo21)
        '
        'lblGroup
        '
        Appearance38.TextHAlignAsString = "Right"
        Me.lblGroup.Appearance = Appearance38
        Me.lblGroup.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblGroup.Location = New System.Drawing.Point(224, 82)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(82, 14)
        Me.lblGroup.TabIndex = 25
        Me.lblGroup.Text = "Group:"
        UltraToolTipInfo7.ToolTipTextFormatted = "Select the group that this <br/>membership is for."
        UltraToolTipInfo7.ToolTipTitle = "Group:"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblGroup, UltraToolTipInfo7)
        '
        'frmGroupWaitingList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(949, 641)
        Me.Name = "frmGroupWaitingList"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Application for Group Membership"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSummary.ResumeLayout(False)
        Me.pnlSummary.PerformLayout()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxPayment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPayment.ResumeLayout(False)
        Me.gbxPayment.PerformLayout()
        CType(Me.txtTotalPaid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChequeNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPaymentType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPaymentNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtApplicationDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optHire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents optHire As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPupilName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPupilAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnFindPayer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtPayerName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnFindPupil As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtPayerAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblGroup As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxSubject As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblSubject As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtApplicationDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbxPayment As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblTotalPaid As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtChequeNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents optPaymentType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents BorderLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPaymentNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTotalPaid As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblBillingType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxResourceGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkResourceGroup As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtStartDate As Dashboard.TortenixDatePicker
End Class
