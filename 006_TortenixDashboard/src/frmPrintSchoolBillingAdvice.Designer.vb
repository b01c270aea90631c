<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintSchoolBillingAdvice
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents lblFinancialController As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtFinancialController As Infragistics.Win.UltraWinEditors.UltraTextEditor
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show a detailed version of this report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the name of the Finance Controller", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the date range for the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Title for the report", Infragistics.Win.ToolTipImage.[Default], "Period Text", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the name of the title specified by the user", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include previously invoiced items on the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to only show Internal Billed items on the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show both Billing Methods on the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to only show Invoiced Items on the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include Both Billing Sources on the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to only include Tuition Billing on the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to only include Resource Billing on the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkShowDetail = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblFinancialController = New Infragistics.Win.Misc.UltraLabel()
        Me.txtFinancialController = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TortenixBillingType1 = New Tortenix.Dashboard.TortenixBillingType()
        Me.gbPeriodText = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbPeriodText4 = New System.Windows.Forms.RadioButton()
        Me.rbPeriodText3 = New System.Windows.Forms.RadioButton()
        Me.rbPeriodText2 = New System.Windows.Forms.RadioButton()
        Me.rbPeriodText1 = New System.Windows.Forms.RadioButton()
        Me.txtUserSpec = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkIncludePrevInv = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.gbxInclude = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rdoBillingMethodInternal = New System.Windows.Forms.RadioButton()
        Me.rdoBillingMethodBoth = New System.Windows.Forms.RadioButton()
        Me.rdoBillingMethodInvoiced = New System.Windows.Forms.RadioButton()
        Me.gbxBillingSource = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rdoIncludeSourceAll = New System.Windows.Forms.RadioButton()
        Me.rdoIncludeSourceTuition = New System.Windows.Forms.RadioButton()
        Me.rdoIncludeSourceInstrument = New System.Windows.Forms.RadioButton()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFinancialController, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbPeriodText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPeriodText.SuspendLayout()
        CType(Me.txtUserSpec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePrevInv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxInclude.SuspendLayout()
        CType(Me.gbxBillingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxBillingSource.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxBillingSource)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxInclude)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkShowDetail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbPeriodText)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixBillingType1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludePrevInv)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFinancialController)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtFinancialController)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(751, 367)
        InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkShowDetail
        '
        Me.chkShowDetail.Location = New System.Drawing.Point(378, 43)
        Me.chkShowDetail.Name = "chkShowDetail"
        Me.chkShowDetail.Size = New System.Drawing.Size(88, 20)
        Me.chkShowDetail.TabIndex = 58
        Me.chkShowDetail.Text = "Show Detail"
        UltraToolTipInfo1.ToolTipText = "Tick to show a detailed version of this report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkShowDetail, UltraToolTipInfo1)
        '
        'lblFinancialController
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblFinancialController.Appearance = Appearance2
        Me.lblFinancialController.Location = New System.Drawing.Point(362, 74)
        Me.lblFinancialController.Name = "lblFinancialController"
        Me.lblFinancialController.Size = New System.Drawing.Size(110, 17)
        Me.lblFinancialController.TabIndex = 57
        Me.lblFinancialController.Text = "Financial Controller:"
        '
        'txtFinancialController
        '
        Me.txtFinancialController.Location = New System.Drawing.Point(478, 70)
        Me.txtFinancialController.Name = "txtFinancialController"
        Me.txtFinancialController.Size = New System.Drawing.Size(226, 21)
        Me.txtFinancialController.TabIndex = 2
        UltraToolTipInfo2.ToolTipText = "Enter the name of the Finance Controller"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFinancialController, UltraToolTipInfo2)
        '
        'TortenixBillingType1
        '
        Me.TortenixBillingType1.ActivityPlan = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.AdhocActivityPlanRequired = False
        Me.TortenixBillingType1.AdhocDateRangeRequired = False
        Me.TortenixBillingType1.AdhocYear = 0
        Me.TortenixBillingType1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixBillingType1.BillingPeriod = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.BillingPeriodType = "T"
        Me.TortenixBillingType1.BillingType = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.Location = New System.Drawing.Point(9, 17)
        Me.TortenixBillingType1.Name = "TortenixBillingType1"
        Me.TortenixBillingType1.PeriodYear = 0
        Me.TortenixBillingType1.Size = New System.Drawing.Size(313, 89)
        Me.TortenixBillingType1.TabIndex = 63
        UltraToolTipInfo3.ToolTipText = "Enter the date range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixBillingType1, UltraToolTipInfo3)
        '
        'gbPeriodText
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.gbPeriodText.Appearance = Appearance1
        Me.gbPeriodText.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbPeriodText.Controls.Add(Me.Label3)
        Me.gbPeriodText.Controls.Add(Me.Label2)
        Me.gbPeriodText.Controls.Add(Me.Label1)
        Me.gbPeriodText.Controls.Add(Me.rbPeriodText4)
        Me.gbPeriodText.Controls.Add(Me.rbPeriodText3)
        Me.gbPeriodText.Controls.Add(Me.rbPeriodText2)
        Me.gbPeriodText.Controls.Add(Me.rbPeriodText1)
        Me.gbPeriodText.Controls.Add(Me.txtUserSpec)
        Me.gbPeriodText.Location = New System.Drawing.Point(21, 229)
        Me.gbPeriodText.Name = "gbPeriodText"
        Me.gbPeriodText.Size = New System.Drawing.Size(683, 128)
        Me.gbPeriodText.TabIndex = 64
        Me.gbPeriodText.Text = "Title"
        UltraToolTipInfo4.ToolTipText = "Select the relevant Title for the report"
        UltraToolTipInfo4.ToolTipTextFormatted = "Select how the period<br/>text will appear on<br/>printed invoices."
        UltraToolTipInfo4.ToolTipTitle = "Period Text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbPeriodText, UltraToolTipInfo4)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(354, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(271, 13)
        InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 65
        Me.Label3.Text = " (eg School Billing Advice : 07-Jan-2010 to 04-Apr-2010)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(354, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(226, 13)
        InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 65
        Me.Label2.Text = " (eg School Billing Advice : 2010 Spring Term) "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(354, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(298, 13)
        InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 65
        Me.Label1.Text = " (eg School Billing Advice : Academic Year 2010 Spring Term)"
        '
        'rbPeriodText4
        '
        Me.rbPeriodText4.BackColor = System.Drawing.Color.Transparent
        Me.rbPeriodText4.Location = New System.Drawing.Point(16, 91)
        Me.rbPeriodText4.Name = "rbPeriodText4"
        Me.rbPeriodText4.Size = New System.Drawing.Size(96, 24)
        InboxControlStyler1.SetStyleSettings(Me.rbPeriodText4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbPeriodText4.TabIndex = 3
        Me.rbPeriodText4.Text = "User Specified"
        Me.rbPeriodText4.UseVisualStyleBackColor = False
        '
        'rbPeriodText3
        '
        Me.rbPeriodText3.BackColor = System.Drawing.Color.Transparent
        Me.rbPeriodText3.Location = New System.Drawing.Point(16, 43)
        Me.rbPeriodText3.Name = "rbPeriodText3"
        Me.rbPeriodText3.Size = New System.Drawing.Size(211, 24)
        InboxControlStyler1.SetStyleSettings(Me.rbPeriodText3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbPeriodText3.TabIndex = 2
        Me.rbPeriodText3.Text = "School Billing Advice : yyyy xxxxxxxx "
        Me.rbPeriodText3.UseVisualStyleBackColor = False
        '
        'rbPeriodText2
        '
        Me.rbPeriodText2.BackColor = System.Drawing.Color.Transparent
        Me.rbPeriodText2.Location = New System.Drawing.Point(16, 19)
        Me.rbPeriodText2.Name = "rbPeriodText2"
        Me.rbPeriodText2.Size = New System.Drawing.Size(343, 24)
        InboxControlStyler1.SetStyleSettings(Me.rbPeriodText2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbPeriodText2.TabIndex = 1
        Me.rbPeriodText2.Text = "School Billing Advice : Academic Year yyyy xxxxxxxx"
        Me.rbPeriodText2.UseVisualStyleBackColor = False
        '
        'rbPeriodText1
        '
        Me.rbPeriodText1.BackColor = System.Drawing.Color.Transparent
        Me.rbPeriodText1.Checked = True
        Me.rbPeriodText1.Location = New System.Drawing.Point(16, 67)
        Me.rbPeriodText1.Name = "rbPeriodText1"
        Me.rbPeriodText1.Size = New System.Drawing.Size(211, 24)
        InboxControlStyler1.SetStyleSettings(Me.rbPeriodText1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbPeriodText1.TabIndex = 0
        Me.rbPeriodText1.TabStop = True
        Me.rbPeriodText1.Text = "School Billing Advice : dd-mmm-yy "
        Me.rbPeriodText1.UseVisualStyleBackColor = False
        '
        'txtUserSpec
        '
        Me.txtUserSpec.Location = New System.Drawing.Point(112, 93)
        Me.txtUserSpec.MaxLength = 100
        Me.txtUserSpec.Name = "txtUserSpec"
        Me.txtUserSpec.Size = New System.Drawing.Size(408, 21)
        Me.txtUserSpec.TabIndex = 32
        UltraToolTipInfo5.ToolTipText = "Enter the name of the title specified by the user"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtUserSpec, UltraToolTipInfo5)
        Me.txtUserSpec.Visible = False
        '
        'chkIncludePrevInv
        '
        Me.chkIncludePrevInv.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePrevInv.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludePrevInv.Checked = True
        Me.chkIncludePrevInv.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludePrevInv.Location = New System.Drawing.Point(378, 17)
        Me.chkIncludePrevInv.Name = "chkIncludePrevInv"
        Me.chkIncludePrevInv.Size = New System.Drawing.Size(208, 20)
        Me.chkIncludePrevInv.TabIndex = 62
        Me.chkIncludePrevInv.Text = "Include Previously Invoiced Items"
        UltraToolTipInfo6.ToolTipText = "Tick to include previously invoiced items on the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludePrevInv, UltraToolTipInfo6)
        '
        'gbxInclude
        '
        Me.gbxInclude.Controls.Add(Me.rdoBillingMethodInternal)
        Me.gbxInclude.Controls.Add(Me.rdoBillingMethodBoth)
        Me.gbxInclude.Controls.Add(Me.rdoBillingMethodInvoiced)
        Me.gbxInclude.Location = New System.Drawing.Point(523, 123)
        Me.gbxInclude.Name = "gbxInclude"
        Me.gbxInclude.Size = New System.Drawing.Size(181, 100)
        Me.gbxInclude.TabIndex = 65
        Me.gbxInclude.Text = "Billing Method"
        '
        'rdoBillingMethodInternal
        '
        Me.rdoBillingMethodInternal.AutoSize = True
        Me.rdoBillingMethodInternal.Location = New System.Drawing.Point(6, 67)
        Me.rdoBillingMethodInternal.Name = "rdoBillingMethodInternal"
        Me.rdoBillingMethodInternal.Size = New System.Drawing.Size(60, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoBillingMethodInternal, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoBillingMethodInternal.TabIndex = 2
        Me.rdoBillingMethodInternal.Text = "Internal"
        UltraToolTipInfo7.ToolTipText = "Tick to only show Internal Billed items on the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoBillingMethodInternal, UltraToolTipInfo7)
        Me.rdoBillingMethodInternal.UseVisualStyleBackColor = True
        '
        'rdoBillingMethodBoth
        '
        Me.rdoBillingMethodBoth.AutoSize = True
        Me.rdoBillingMethodBoth.Checked = True
        Me.rdoBillingMethodBoth.Location = New System.Drawing.Point(6, 19)
        Me.rdoBillingMethodBoth.Name = "rdoBillingMethodBoth"
        Me.rdoBillingMethodBoth.Size = New System.Drawing.Size(47, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoBillingMethodBoth, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoBillingMethodBoth.TabIndex = 0
        Me.rdoBillingMethodBoth.TabStop = True
        Me.rdoBillingMethodBoth.Text = "Both"
        UltraToolTipInfo8.ToolTipText = "Tick to show both Billing Methods on the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoBillingMethodBoth, UltraToolTipInfo8)
        Me.rdoBillingMethodBoth.UseVisualStyleBackColor = True
        '
        'rdoBillingMethodInvoiced
        '
        Me.rdoBillingMethodInvoiced.AutoSize = True
        Me.rdoBillingMethodInvoiced.Location = New System.Drawing.Point(6, 43)
        Me.rdoBillingMethodInvoiced.Name = "rdoBillingMethodInvoiced"
        Me.rdoBillingMethodInvoiced.Size = New System.Drawing.Size(66, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoBillingMethodInvoiced, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoBillingMethodInvoiced.TabIndex = 1
        Me.rdoBillingMethodInvoiced.Text = "Invoiced"
        UltraToolTipInfo9.ToolTipText = "Tick to only show Invoiced Items on the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoBillingMethodInvoiced, UltraToolTipInfo9)
        Me.rdoBillingMethodInvoiced.UseVisualStyleBackColor = True
        '
        'gbxBillingSource
        '
        Me.gbxBillingSource.Controls.Add(Me.rdoIncludeSourceAll)
        Me.gbxBillingSource.Controls.Add(Me.rdoIncludeSourceTuition)
        Me.gbxBillingSource.Controls.Add(Me.rdoIncludeSourceInstrument)
        Me.gbxBillingSource.Location = New System.Drawing.Point(126, 123)
        Me.gbxBillingSource.Name = "gbxBillingSource"
        Me.gbxBillingSource.Size = New System.Drawing.Size(391, 100)
        Me.gbxBillingSource.TabIndex = 66
        Me.gbxBillingSource.Text = "Include Billing Source"
        '
        'rdoIncludeSourceAll
        '
        Me.rdoIncludeSourceAll.AutoSize = True
        Me.rdoIncludeSourceAll.Checked = True
        Me.rdoIncludeSourceAll.Location = New System.Drawing.Point(6, 19)
        Me.rdoIncludeSourceAll.Name = "rdoIncludeSourceAll"
        Me.rdoIncludeSourceAll.Size = New System.Drawing.Size(47, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoIncludeSourceAll, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoIncludeSourceAll.TabIndex = 2
        Me.rdoIncludeSourceAll.TabStop = True
        Me.rdoIncludeSourceAll.Text = "Both"
        UltraToolTipInfo10.ToolTipText = "Tick to include Both Billing Sources on the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoIncludeSourceAll, UltraToolTipInfo10)
        Me.rdoIncludeSourceAll.UseVisualStyleBackColor = True
        '
        'rdoIncludeSourceTuition
        '
        Me.rdoIncludeSourceTuition.AutoSize = True
        Me.rdoIncludeSourceTuition.Location = New System.Drawing.Point(6, 42)
        Me.rdoIncludeSourceTuition.Name = "rdoIncludeSourceTuition"
        Me.rdoIncludeSourceTuition.Size = New System.Drawing.Size(87, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoIncludeSourceTuition, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoIncludeSourceTuition.TabIndex = 0
        Me.rdoIncludeSourceTuition.Text = "Tuition Billing"
        UltraToolTipInfo11.ToolTipText = "Tick to only include Tuition Billing on the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoIncludeSourceTuition, UltraToolTipInfo11)
        Me.rdoIncludeSourceTuition.UseVisualStyleBackColor = True
        '
        'rdoIncludeSourceInstrument
        '
        Me.rdoIncludeSourceInstrument.AutoSize = True
        Me.rdoIncludeSourceInstrument.Location = New System.Drawing.Point(6, 67)
        Me.rdoIncludeSourceInstrument.Name = "rdoIncludeSourceInstrument"
        Me.rdoIncludeSourceInstrument.Size = New System.Drawing.Size(101, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoIncludeSourceInstrument, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoIncludeSourceInstrument.TabIndex = 1
        Me.rdoIncludeSourceInstrument.Text = "Resource Billing"
        UltraToolTipInfo12.ToolTipText = "Tick to only include Resource Billing on the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoIncludeSourceInstrument, UltraToolTipInfo12)
        Me.rdoIncludeSourceInstrument.UseVisualStyleBackColor = True
        '
        'frmPrintSchoolBillingAdvice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(751, 556)
        Me.Name = "frmPrintSchoolBillingAdvice"
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print School Billing Advice"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFinancialController, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbPeriodText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPeriodText.ResumeLayout(False)
        Me.gbPeriodText.PerformLayout()
        CType(Me.txtUserSpec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePrevInv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxInclude.ResumeLayout(False)
        Me.gbxInclude.PerformLayout()
        CType(Me.gbxBillingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxBillingSource.ResumeLayout(False)
        Me.gbxBillingSource.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TortenixBillingType1 As Tortenix.Dashboard.TortenixBillingType
    Friend WithEvents chkShowDetail As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents gbPeriodText As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rbPeriodText4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPeriodText3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPeriodText2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPeriodText1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtUserSpec As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkIncludePrevInv As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gbxInclude As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rdoBillingMethodInternal As RadioButton
    Friend WithEvents rdoBillingMethodBoth As RadioButton
    Friend WithEvents rdoBillingMethodInvoiced As RadioButton
    Friend WithEvents gbxBillingSource As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rdoIncludeSourceAll As RadioButton
    Friend WithEvents rdoIncludeSourceTuition As RadioButton
    Friend WithEvents rdoIncludeSourceInstrument As RadioButton
End Class
