<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResourceHireLoanRequirement
    Inherits frmInputBase

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Resource Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Resource Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Hire Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem27 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem28 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Hire or Loan?", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Hire Agreement Signed", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Find Payer...", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Hire Agreement Signed", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Termination Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Date Provided", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Hire Agreement Signed", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Date Provided", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Subsidy", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Subsidy", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Termination Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Hirer", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Hirer", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Hire Agreement Signed", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Find Pupil...", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cbxResourceGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxHireType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optHireType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.chkPupil = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtHireLoanNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtQuantity = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.optIsHire = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.dtpPrintedAgreement = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.pnlPayer = New System.Windows.Forms.Panel()
        Me.btnFindPayer = New Infragistics.Win.Misc.UltraButton()
        Me.txtPayerAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPayerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTermination = New Infragistics.Win.Misc.UltraLabel()
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblProvided = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblSignedAgreement = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpAgreementStarts = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.gbxHireDetails = New System.Windows.Forms.Panel()
        Me.cbxSubsidy = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkSubsidy = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblActivityRate = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkRemission = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dtpTermination = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.pnlHirer = New System.Windows.Forms.Panel()
        Me.cbxHirer = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblHirer = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpSignedAgreement = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.lblNotes2 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlPupil = New System.Windows.Forms.Panel()
        Me.btnFindPupil = New Infragistics.Win.Misc.UltraButton()
        Me.txtPupilAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPupilName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.tcMain = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxHireType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxHireType.SuspendLayout()
        CType(Me.optHireType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPupil, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHireLoanNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQuantity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optIsHire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPrintedAgreement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPayer.SuspendLayout()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpAgreementStarts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxHireDetails.SuspendLayout()
        CType(Me.cbxSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTermination, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHirer.SuspendLayout()
        CType(Me.cbxHirer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpSignedAgreement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPupil.SuspendLayout()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.tcMain)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(943, 372)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.cbxResourceGroup)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl1.Controls.Add(Me.gbxHireType)
        Me.UltraTabPageControl1.Controls.Add(Me.chkPupil)
        Me.UltraTabPageControl1.Controls.Add(Me.txtHireLoanNotes)
        Me.UltraTabPageControl1.Controls.Add(Me.txtQuantity)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl1.Controls.Add(Me.optIsHire)
        Me.UltraTabPageControl1.Controls.Add(Me.dtpPrintedAgreement)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlPayer)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraTabPageControl1.Controls.Add(Me.lblTermination)
        Me.UltraTabPageControl1.Controls.Add(Me.chkTeacher)
        Me.UltraTabPageControl1.Controls.Add(Me.lblProvided)
        Me.UltraTabPageControl1.Controls.Add(Me.cbxTeacher)
        Me.UltraTabPageControl1.Controls.Add(Me.lblSignedAgreement)
        Me.UltraTabPageControl1.Controls.Add(Me.dtpAgreementStarts)
        Me.UltraTabPageControl1.Controls.Add(Me.gbxHireDetails)
        Me.UltraTabPageControl1.Controls.Add(Me.cbxBillingType)
        Me.UltraTabPageControl1.Controls.Add(Me.dtpTermination)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlHirer)
        Me.UltraTabPageControl1.Controls.Add(Me.dtpSignedAgreement)
        Me.UltraTabPageControl1.Controls.Add(Me.lblBillingType)
        Me.UltraTabPageControl1.Controls.Add(Me.lblNotes2)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlPupil)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(939, 346)
        '
        'cbxResourceGroup
        '
        Me.cbxResourceGroup.Location = New System.Drawing.Point(503, 9)
        Me.cbxResourceGroup.Name = "cbxResourceGroup"
        Me.cbxResourceGroup.Size = New System.Drawing.Size(183, 22)
        Me.cbxResourceGroup.TabIndex = 159
        UltraToolTipInfo10.ToolTipTextFormatted = "Select a Resource Group<br/>that is required."
        UltraToolTipInfo10.ToolTipTitle = "Resource Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxResourceGroup, UltraToolTipInfo10)
        '
        'UltraLabel1
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance9
        Me.UltraLabel1.Location = New System.Drawing.Point(405, 13)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(90, 18)
        Me.UltraLabel1.TabIndex = 158
        Me.UltraLabel1.Text = "Resource Group:"
        UltraToolTipInfo11.ToolTipTextFormatted = "Select a Resource Group<br/>that is required."
        UltraToolTipInfo11.ToolTipTitle = "Resource Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo11)
        '
        'gbxHireType
        '
        Me.gbxHireType.Controls.Add(Me.optHireType)
        Me.gbxHireType.Location = New System.Drawing.Point(93, 7)
        Me.gbxHireType.Name = "gbxHireType"
        Me.gbxHireType.Size = New System.Drawing.Size(306, 88)
        Me.gbxHireType.TabIndex = 157
        Me.gbxHireType.Text = "Hire Type"
        UltraToolTipInfo1.ToolTipTextFormatted = "Check the hire type."
        UltraToolTipInfo1.ToolTipTitle = "Hire Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxHireType, UltraToolTipInfo1)
        '
        'optHireType
        '
        Me.optHireType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optHireType.CheckedIndex = 0
        ValueListItem1.DataValue = "P"c
        ValueListItem1.DisplayText = "Pupil Hire or Loan"
        ValueListItem2.DataValue = "S"c
        ValueListItem2.DisplayText = "School Hire or Loan"
        ValueListItem3.DataValue = "X"c
        ValueListItem3.DisplayText = "School Pupil Hire or Loan"
        ValueListItem4.DataValue = "C"c
        ValueListItem4.DisplayText = "Centre Loan"
        ValueListItem5.DataValue = "G"c
        ValueListItem5.DisplayText = "Group Loan"
        ValueListItem6.DataValue = "T"c
        ValueListItem6.DisplayText = "Teacher Loan"
        Me.optHireType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6})
        Me.optHireType.ItemSpacingVertical = 4
        Me.optHireType.Location = New System.Drawing.Point(7, 20)
        Me.optHireType.Name = "optHireType"
        Me.optHireType.Size = New System.Drawing.Size(284, 60)
        Me.optHireType.TabIndex = 0
        Me.optHireType.Text = "Pupil Hire or Loan"
        '
        'chkPupil
        '
        Appearance6.TextHAlignAsString = "Right"
        Me.chkPupil.Appearance = Appearance6
        Me.chkPupil.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPupil.Location = New System.Drawing.Point(36, 161)
        Me.chkPupil.Name = "chkPupil"
        Me.chkPupil.Size = New System.Drawing.Size(65, 20)
        Me.chkPupil.TabIndex = 156
        Me.chkPupil.Text = "Pupil"
        '
        'txtHireLoanNotes
        '
        Me.txtHireLoanNotes.Location = New System.Drawing.Point(405, 208)
        Me.txtHireLoanNotes.Multiline = True
        Me.txtHireLoanNotes.Name = "txtHireLoanNotes"
        Me.txtHireLoanNotes.Size = New System.Drawing.Size(506, 122)
        Me.txtHireLoanNotes.TabIndex = 112
        '
        'txtQuantity
        '
        Me.txtQuantity.FormatString = "###"
        Me.txtQuantity.Location = New System.Drawing.Point(503, 64)
        Me.txtQuantity.Name = "txtQuantity"
        Me.txtQuantity.NullText = "1"
        Me.txtQuantity.Size = New System.Drawing.Size(51, 21)
        Me.txtQuantity.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtQuantity.TabIndex = 154
        Me.txtQuantity.Value = 1
        '
        'UltraLabel11
        '
        Appearance7.TextHAlignAsString = "Right"
        Appearance7.TextVAlignAsString = "Middle"
        Me.UltraLabel11.Appearance = Appearance7
        Me.UltraLabel11.Location = New System.Drawing.Point(423, 64)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(76, 23)
        Me.UltraLabel11.TabIndex = 153
        Me.UltraLabel11.Text = "Quantity:"
        UltraToolTipInfo19.ToolTipTextFormatted = "Select a billing <br/>type for this hire."
        UltraToolTipInfo19.ToolTipTitle = "Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel11, UltraToolTipInfo19)
        '
        'optIsHire
        '
        Me.optIsHire.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optIsHire.CheckedIndex = 0
        ValueListItem27.DataValue = CType(True, Object)
        ValueListItem27.DisplayText = "Hire"
        ValueListItem28.DataValue = CType(False, Object)
        ValueListItem28.DisplayText = "Loan (free)"
        Me.optIsHire.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem27, ValueListItem28})
        Me.optIsHire.ItemSpacingVertical = 4
        Me.optIsHire.Location = New System.Drawing.Point(15, 11)
        Me.optIsHire.Name = "optIsHire"
        Me.optIsHire.Size = New System.Drawing.Size(77, 39)
        Me.optIsHire.TabIndex = 110
        Me.optIsHire.Text = "Hire"
        UltraToolTipInfo13.ToolTipTextFormatted = "Hires have charges <br/>associated with them.<br/>Loans are free."
        UltraToolTipInfo13.ToolTipTitle = "Hire or Loan?"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optIsHire, UltraToolTipInfo13)
        '
        'dtpPrintedAgreement
        '
        Me.dtpPrintedAgreement.DateTime = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtpPrintedAgreement.Location = New System.Drawing.Point(822, 94)
        Me.dtpPrintedAgreement.Name = "dtpPrintedAgreement"
        Me.dtpPrintedAgreement.Size = New System.Drawing.Size(87, 21)
        Me.dtpPrintedAgreement.TabIndex = 129
        UltraToolTipInfo14.ToolTipTextFormatted = "Enter the date on which<br/>the hire agreement was<br/>signed.<br/>"
        UltraToolTipInfo14.ToolTipTitle = "Hire Agreement Signed"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpPrintedAgreement, UltraToolTipInfo14)
        Me.dtpPrintedAgreement.Value = Nothing
        '
        'pnlPayer
        '
        Me.pnlPayer.Controls.Add(Me.btnFindPayer)
        Me.pnlPayer.Controls.Add(Me.txtPayerAddress)
        Me.pnlPayer.Controls.Add(Me.txtPayerName)
        Me.pnlPayer.Location = New System.Drawing.Point(202, 186)
        Me.pnlPayer.Name = "pnlPayer"
        Me.pnlPayer.Size = New System.Drawing.Size(187, 149)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlPayer, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlPayer.TabIndex = 120
        '
        'btnFindPayer
        '
        Me.btnFindPayer.Location = New System.Drawing.Point(0, 4)
        Me.btnFindPayer.Name = "btnFindPayer"
        Me.btnFindPayer.Size = New System.Drawing.Size(183, 23)
        Me.btnFindPayer.TabIndex = 24
        Me.btnFindPayer.Text = "Find Payer..."
        UltraToolTipInfo6.ToolTipTextFormatted = "Click this button to<br/>open the payer<br/>search window.<br/>"
        UltraToolTipInfo6.ToolTipTitle = "Find Payer..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPayer, UltraToolTipInfo6)
        '
        'txtPayerAddress
        '
        Appearance3.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Appearance = Appearance3
        Me.txtPayerAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Location = New System.Drawing.Point(0, 48)
        Me.txtPayerAddress.Multiline = True
        Me.txtPayerAddress.Name = "txtPayerAddress"
        Me.txtPayerAddress.ReadOnly = True
        Me.txtPayerAddress.Size = New System.Drawing.Size(184, 96)
        Me.txtPayerAddress.TabIndex = 23
        Me.txtPayerAddress.TabStop = False
        UltraToolTipInfo7.ToolTipTextFormatted = "Payer's name and address."
        UltraToolTipInfo7.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerAddress, UltraToolTipInfo7)
        '
        'txtPayerName
        '
        Appearance4.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Appearance = Appearance4
        Me.txtPayerName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Location = New System.Drawing.Point(0, 27)
        Me.txtPayerName.Name = "txtPayerName"
        Me.txtPayerName.ReadOnly = True
        Me.txtPayerName.Size = New System.Drawing.Size(184, 21)
        Me.txtPayerName.TabIndex = 22
        Me.txtPayerName.TabStop = False
        UltraToolTipInfo8.ToolTipTextFormatted = "Payer's name and address."
        UltraToolTipInfo8.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerName, UltraToolTipInfo8)
        '
        'UltraLabel2
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance1
        Me.UltraLabel2.Location = New System.Drawing.Point(702, 97)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(114, 18)
        Me.UltraLabel2.TabIndex = 130
        Me.UltraLabel2.Text = "Agreement Printed:"
        UltraToolTipInfo15.ToolTipTextFormatted = "Enter the date on which<br/>the hire agreement was<br/>signed.<br/>"
        UltraToolTipInfo15.ToolTipTitle = "Hire Agreement Signed"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel2, UltraToolTipInfo15)
        '
        'lblTermination
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblTermination.Appearance = Appearance2
        Me.lblTermination.Location = New System.Drawing.Point(688, 68)
        Me.lblTermination.Name = "lblTermination"
        Me.lblTermination.Size = New System.Drawing.Size(128, 18)
        Me.lblTermination.TabIndex = 107
        Me.lblTermination.Text = "Planned Termination:"
        UltraToolTipInfo16.ToolTipTextFormatted = "If the hire or loan will <br/>terminate on a specified<br/>date, enter the date here.<br/>"
        UltraToolTipInfo16.ToolTipTitle = "Termination Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblTermination, UltraToolTipInfo16)
        '
        'chkTeacher
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.chkTeacher.Appearance = Appearance8
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Location = New System.Drawing.Point(9, 134)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.Size = New System.Drawing.Size(92, 20)
        Me.chkTeacher.TabIndex = 124
        Me.chkTeacher.Text = "Teacher"
        UltraToolTipInfo17.ToolTipTextFormatted = "If there is a teacher<br/>associated with this hire <br/>or loan, tick the box and " &
    " <br/>select a teacher from <br/>the list.<br/>"
        UltraToolTipInfo17.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo17)
        '
        'lblProvided
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.lblProvided.Appearance = Appearance12
        Me.lblProvided.Location = New System.Drawing.Point(688, 40)
        Me.lblProvided.Name = "lblProvided"
        Me.lblProvided.Size = New System.Drawing.Size(128, 18)
        Me.lblProvided.TabIndex = 104
        Me.lblProvided.Text = "Agreement Starts:"
        UltraToolTipInfo12.ToolTipTextFormatted = "Enter the date on <br/>which the instrument <br/>hire or loan was first <br/>pr" &
    "ovided."
        UltraToolTipInfo12.ToolTipTitle = "Date Provided"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblProvided, UltraToolTipInfo12)
        '
        'cbxTeacher
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxTeacher.DisplayLayout.Appearance = Appearance13
        Me.cbxTeacher.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxTeacher.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.cbxTeacher.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance18.BackColor2 = System.Drawing.SystemColors.Control
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.PromptAppearance = Appearance18
        Me.cbxTeacher.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxTeacher.DisplayLayout.MaxRowScrollRegions = 1
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxTeacher.DisplayLayout.Override.ActiveCellAppearance = Appearance20
        Appearance24.BackColor = System.Drawing.SystemColors.Highlight
        Appearance24.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxTeacher.DisplayLayout.Override.ActiveRowAppearance = Appearance24
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.CardAreaAppearance = Appearance25
        Appearance26.BorderColor = System.Drawing.Color.Silver
        Appearance26.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxTeacher.DisplayLayout.Override.CellAppearance = Appearance26
        Me.cbxTeacher.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxTeacher.DisplayLayout.Override.CellPadding = 0
        Appearance29.BackColor = System.Drawing.SystemColors.Control
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.GroupByRowAppearance = Appearance29
        Appearance30.TextHAlignAsString = "Left"
        Me.cbxTeacher.DisplayLayout.Override.HeaderAppearance = Appearance30
        Me.cbxTeacher.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxTeacher.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Me.cbxTeacher.DisplayLayout.Override.RowAppearance = Appearance32
        Me.cbxTeacher.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance33.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxTeacher.DisplayLayout.Override.TemplateAddRowAppearance = Appearance33
        Me.cbxTeacher.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxTeacher.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxTeacher.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxTeacher.Location = New System.Drawing.Point(108, 133)
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(278, 22)
        Me.cbxTeacher.TabIndex = 123
        '
        'lblSignedAgreement
        '
        Appearance34.TextHAlignAsString = "Right"
        Me.lblSignedAgreement.Appearance = Appearance34
        Me.lblSignedAgreement.Location = New System.Drawing.Point(702, 124)
        Me.lblSignedAgreement.Name = "lblSignedAgreement"
        Me.lblSignedAgreement.Size = New System.Drawing.Size(115, 18)
        Me.lblSignedAgreement.TabIndex = 109
        Me.lblSignedAgreement.Text = "Agreement Signed:"
        UltraToolTipInfo20.ToolTipTextFormatted = "Enter the date on which<br/>the hire agreement was<br/>signed.<br/>"
        UltraToolTipInfo20.ToolTipTitle = "Hire Agreement Signed"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblSignedAgreement, UltraToolTipInfo20)
        '
        'dtpAgreementStarts
        '
        Me.dtpAgreementStarts.DateTime = New Date(2011, 7, 18, 0, 0, 0, 0)
        Me.dtpAgreementStarts.Location = New System.Drawing.Point(822, 37)
        Me.dtpAgreementStarts.Name = "dtpAgreementStarts"
        Me.dtpAgreementStarts.Size = New System.Drawing.Size(87, 21)
        Me.dtpAgreementStarts.TabIndex = 100
        UltraToolTipInfo21.ToolTipTextFormatted = "Enter the date on <br/>which the instrument <br/>hire or loan was first <br/>pr" &
    "ovided."
        UltraToolTipInfo21.ToolTipTitle = "Date Provided"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpAgreementStarts, UltraToolTipInfo21)
        Me.dtpAgreementStarts.Value = New Date(2011, 7, 18, 0, 0, 0, 0)
        '
        'gbxHireDetails
        '
        Me.gbxHireDetails.Controls.Add(Me.cbxSubsidy)
        Me.gbxHireDetails.Controls.Add(Me.cbxActivityRate)
        Me.gbxHireDetails.Controls.Add(Me.chkSubsidy)
        Me.gbxHireDetails.Controls.Add(Me.lblActivityRate)
        Me.gbxHireDetails.Controls.Add(Me.cbxRemission)
        Me.gbxHireDetails.Controls.Add(Me.chkRemission)
        Me.gbxHireDetails.Location = New System.Drawing.Point(412, 91)
        Me.gbxHireDetails.Name = "gbxHireDetails"
        Me.gbxHireDetails.Size = New System.Drawing.Size(277, 89)
        Me.InboxControlStyler1.SetStyleSettings(Me.gbxHireDetails, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.gbxHireDetails.TabIndex = 126
        '
        'cbxSubsidy
        '
        Me.cbxSubsidy.Location = New System.Drawing.Point(91, 58)
        Me.cbxSubsidy.Name = "cbxSubsidy"
        Me.cbxSubsidy.Size = New System.Drawing.Size(183, 22)
        Me.cbxSubsidy.TabIndex = 0
        UltraToolTipInfo22.ToolTipTextFormatted = "If this hire is subidised&edsp;<br/>by the pupil's school,<br/>tick the box and sel" &
    "ect <br/>a subsidy from the list."
        UltraToolTipInfo22.ToolTipTitle = "Subsidy"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSubsidy, UltraToolTipInfo22)
        '
        'cbxActivityRate
        '
        Me.cbxActivityRate.Location = New System.Drawing.Point(91, 3)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(183, 22)
        Me.cbxActivityRate.TabIndex = 1
        UltraToolTipInfo23.ToolTipTextFormatted = "Select the rate at <br/>which this hire wlll <br/>be charged."
        UltraToolTipInfo23.ToolTipTitle = "Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityRate, UltraToolTipInfo23)
        '
        'chkSubsidy
        '
        Appearance37.TextHAlignAsString = "Right"
        Me.chkSubsidy.Appearance = Appearance37
        Me.chkSubsidy.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSubsidy.Location = New System.Drawing.Point(8, 58)
        Me.chkSubsidy.Name = "chkSubsidy"
        Me.chkSubsidy.Size = New System.Drawing.Size(77, 20)
        Me.chkSubsidy.TabIndex = 3
        Me.chkSubsidy.Text = "Subsidy"
        UltraToolTipInfo24.ToolTipTextFormatted = "If this hire is subidised&edsp;<br/>by the pupil's school,<br/>tick the box and sel" &
    "ect <br/>a subsidy from the list."
        UltraToolTipInfo24.ToolTipTitle = "Subsidy"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSubsidy, UltraToolTipInfo24)
        '
        'lblActivityRate
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.lblActivityRate.Appearance = Appearance5
        Me.lblActivityRate.Location = New System.Drawing.Point(8, 7)
        Me.lblActivityRate.Name = "lblActivityRate"
        Me.lblActivityRate.Size = New System.Drawing.Size(77, 18)
        Me.lblActivityRate.TabIndex = 8
        Me.lblActivityRate.Text = "Charge:"
        UltraToolTipInfo25.ToolTipTextFormatted = "Select the rate at <br/>which this hire wlll <br/>be charged."
        UltraToolTipInfo25.ToolTipTitle = "Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblActivityRate, UltraToolTipInfo25)
        '
        'cbxRemission
        '
        Me.cbxRemission.Location = New System.Drawing.Point(91, 30)
        Me.cbxRemission.Name = "cbxRemission"
        Me.cbxRemission.Size = New System.Drawing.Size(183, 22)
        Me.cbxRemission.TabIndex = 2
        UltraToolTipInfo26.ToolTipTextFormatted = "If this pupil receives a<br/>remisison, tick the box<br/>and select a remission<br/>f" &
    "rom the list.<br/>"
        UltraToolTipInfo26.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxRemission, UltraToolTipInfo26)
        '
        'chkRemission
        '
        Appearance38.TextHAlignAsString = "Right"
        Me.chkRemission.Appearance = Appearance38
        Me.chkRemission.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRemission.Location = New System.Drawing.Point(8, 30)
        Me.chkRemission.Name = "chkRemission"
        Me.chkRemission.Size = New System.Drawing.Size(77, 20)
        Me.chkRemission.TabIndex = 7
        Me.chkRemission.Text = "Remission"
        UltraToolTipInfo27.ToolTipTextFormatted = "If this pupil receives a<br/>remisison, tick the box<br/>and select a remission<br/>f" &
    "rom the list.<br/>"
        UltraToolTipInfo27.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRemission, UltraToolTipInfo27)
        '
        'cbxBillingType
        '
        Me.cbxBillingType.Location = New System.Drawing.Point(504, 37)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(183, 22)
        Me.cbxBillingType.TabIndex = 125
        UltraToolTipInfo18.ToolTipTextFormatted = "Select a billing <br/>type for this hire."
        UltraToolTipInfo18.ToolTipTitle = "Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo18)
        '
        'dtpTermination
        '
        Me.dtpTermination.DateTime = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtpTermination.Location = New System.Drawing.Point(822, 65)
        Me.dtpTermination.Name = "dtpTermination"
        Me.dtpTermination.Size = New System.Drawing.Size(87, 21)
        Me.dtpTermination.TabIndex = 102
        UltraToolTipInfo9.ToolTipTextFormatted = "If the hire or loan will <br/>terminate on a specified<br/>date, enter the date here.<br/>"
        UltraToolTipInfo9.ToolTipTitle = "Termination Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpTermination, UltraToolTipInfo9)
        Me.dtpTermination.Value = Nothing
        '
        'pnlHirer
        '
        Me.pnlHirer.Controls.Add(Me.cbxHirer)
        Me.pnlHirer.Controls.Add(Me.lblHirer)
        Me.pnlHirer.Location = New System.Drawing.Point(10, 101)
        Me.pnlHirer.Name = "pnlHirer"
        Me.pnlHirer.Size = New System.Drawing.Size(379, 28)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlHirer, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlHirer.TabIndex = 123
        '
        'cbxHirer
        '
        Me.cbxHirer.Location = New System.Drawing.Point(98, 2)
        Me.cbxHirer.Name = "cbxHirer"
        Me.cbxHirer.Size = New System.Drawing.Size(278, 22)
        Me.cbxHirer.TabIndex = 118
        UltraToolTipInfo2.ToolTipTextFormatted = "Select the hirer."
        UltraToolTipInfo2.ToolTipTitle = "Hirer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxHirer, UltraToolTipInfo2)
        '
        'lblHirer
        '
        Appearance41.TextHAlignAsString = "Right"
        Me.lblHirer.Appearance = Appearance41
        Me.lblHirer.Location = New System.Drawing.Point(5, 5)
        Me.lblHirer.Name = "lblHirer"
        Me.lblHirer.Size = New System.Drawing.Size(87, 18)
        Me.lblHirer.TabIndex = 122
        Me.lblHirer.Text = "Hirer"
        UltraToolTipInfo3.ToolTipTextFormatted = "Select the hirer."
        UltraToolTipInfo3.ToolTipTitle = "Hirer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblHirer, UltraToolTipInfo3)
        '
        'dtpSignedAgreement
        '
        Me.dtpSignedAgreement.DateTime = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtpSignedAgreement.Location = New System.Drawing.Point(822, 121)
        Me.dtpSignedAgreement.Name = "dtpSignedAgreement"
        Me.dtpSignedAgreement.Size = New System.Drawing.Size(87, 21)
        Me.dtpSignedAgreement.TabIndex = 98
        UltraToolTipInfo4.ToolTipTextFormatted = "Enter the date on which<br/>the hire agreement was<br/>signed.<br/>"
        UltraToolTipInfo4.ToolTipTitle = "Hire Agreement Signed"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpSignedAgreement, UltraToolTipInfo4)
        Me.dtpSignedAgreement.Value = Nothing
        '
        'lblBillingType
        '
        Appearance21.TextHAlignAsString = "Right"
        Me.lblBillingType.Appearance = Appearance21
        Me.lblBillingType.Location = New System.Drawing.Point(406, 41)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(90, 18)
        Me.lblBillingType.TabIndex = 124
        Me.lblBillingType.Text = "Billing Type:"
        UltraToolTipInfo5.ToolTipTextFormatted = "Select a billing <br/>type for this hire."
        UltraToolTipInfo5.ToolTipTitle = "Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblBillingType, UltraToolTipInfo5)
        '
        'lblNotes2
        '
        Appearance17.TextHAlignAsString = "Left"
        Me.lblNotes2.Appearance = Appearance17
        Me.lblNotes2.Location = New System.Drawing.Point(405, 187)
        Me.lblNotes2.Name = "lblNotes2"
        Me.lblNotes2.Size = New System.Drawing.Size(44, 18)
        Me.lblNotes2.TabIndex = 113
        Me.lblNotes2.Text = "Notes"
        '
        'pnlPupil
        '
        Me.pnlPupil.Controls.Add(Me.btnFindPupil)
        Me.pnlPupil.Controls.Add(Me.txtPupilAddress)
        Me.pnlPupil.Controls.Add(Me.txtPupilName)
        Me.pnlPupil.Location = New System.Drawing.Point(10, 186)
        Me.pnlPupil.Name = "pnlPupil"
        Me.pnlPupil.Size = New System.Drawing.Size(186, 149)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlPupil, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlPupil.TabIndex = 119
        '
        'btnFindPupil
        '
        Me.btnFindPupil.Location = New System.Drawing.Point(0, 4)
        Me.btnFindPupil.Name = "btnFindPupil"
        Me.btnFindPupil.Size = New System.Drawing.Size(183, 23)
        Me.btnFindPupil.TabIndex = 22
        Me.btnFindPupil.Text = "Find Pupil..."
        UltraToolTipInfo31.ToolTipTextFormatted = "Click this button to<br/>open the pupil<br/>search window.<br/>"
        UltraToolTipInfo31.ToolTipTitle = "Find Pupil..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPupil, UltraToolTipInfo31)
        '
        'txtPupilAddress
        '
        Appearance16.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Appearance = Appearance16
        Me.txtPupilAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Location = New System.Drawing.Point(0, 48)
        Me.txtPupilAddress.Multiline = True
        Me.txtPupilAddress.Name = "txtPupilAddress"
        Me.txtPupilAddress.ReadOnly = True
        Me.txtPupilAddress.Size = New System.Drawing.Size(184, 96)
        Me.txtPupilAddress.TabIndex = 21
        Me.txtPupilAddress.TabStop = False
        UltraToolTipInfo29.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo29.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilAddress, UltraToolTipInfo29)
        '
        'txtPupilName
        '
        Appearance10.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Appearance = Appearance10
        Me.txtPupilName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Location = New System.Drawing.Point(0, 27)
        Me.txtPupilName.Name = "txtPupilName"
        Me.txtPupilName.ReadOnly = True
        Me.txtPupilName.Size = New System.Drawing.Size(184, 21)
        Me.txtPupilName.TabIndex = 20
        Me.txtPupilName.TabStop = False
        UltraToolTipInfo30.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo30.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilName, UltraToolTipInfo30)
        '
        'tcMain
        '
        Me.tcMain.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl1)
        Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMain.Location = New System.Drawing.Point(0, 0)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcMain.Size = New System.Drawing.Size(943, 372)
        Me.tcMain.TabIndex = 131
        UltraTab1.Key = "NewRequirement"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Requirement Details"
        Me.tcMain.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(939, 346)
        '
        'frmResourceHireLoanRequirement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(943, 561)
        Me.Name = "frmResourceHireLoanRequirement"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Resource Requirement"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxHireType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxHireType.ResumeLayout(False)
        CType(Me.optHireType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPupil, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHireLoanNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQuantity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optIsHire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPrintedAgreement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPayer.ResumeLayout(False)
        Me.pnlPayer.PerformLayout()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpAgreementStarts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxHireDetails.ResumeLayout(False)
        Me.gbxHireDetails.PerformLayout()
        CType(Me.cbxSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTermination, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHirer.ResumeLayout(False)
        Me.pnlHirer.PerformLayout()
        CType(Me.cbxHirer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpSignedAgreement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPupil.ResumeLayout(False)
        Me.pnlPupil.PerformLayout()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtPayerAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPayerName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPupilAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPupilName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbxSubsidy As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxRemission As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblActivityRate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkSubsidy As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkRemission As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents optIsHire As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents dtpSignedAgreement As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpAgreementStarts As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpTermination As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblProvided As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTermination As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSignedAgreement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtHireLoanNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblNotes2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlPupil As System.Windows.Forms.Panel
    Friend WithEvents pnlPayer As System.Windows.Forms.Panel
    Friend WithEvents lblHirer As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxHirer As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents pnlHirer As System.Windows.Forms.Panel
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblBillingType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnFindPupil As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnFindPayer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents gbxHireDetails As System.Windows.Forms.Panel
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents tcMain As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dtpPrintedAgreement As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtQuantity As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkPupil As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents gbxHireType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optHireType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents cbxResourceGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
End Class
