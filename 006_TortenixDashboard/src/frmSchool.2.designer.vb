Partial Class frmSchool
    Inherits Dashboard.frmRecordCardBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the SLA Agreed date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Pupil Count", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the number of pupils attending this school", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Prospectus", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Prospectus", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter School Account Number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter School Contact Details", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Edit")
        Dim EditorButton6 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Delete")
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter third contact details for this school", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Parent Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Edit")
        Dim EditorButton4 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Delete")
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the primary contact details for this school", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Edit")
        Dim EditorButton5 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Delete")
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Secondary contact details for this school", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Parent Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Parent Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the school's telephone number.", Infragistics.Win.ToolTipImage.Default, "Telephone Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the school's telephone number.", Infragistics.Win.ToolTipImage.Default, "Telephone Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Financial Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Choose a provision type upon which to base the scheduling at this school.", Infragistics.Win.ToolTipImage.Default, "Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Financial Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Default Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Minutes", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select a plan from the list.", Infragistics.Win.ToolTipImage.Default, "Plan", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Minutes", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select a plan from the list.", Infragistics.Win.ToolTipImage.Default, "Plan", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the school's telephone number.", Infragistics.Win.ToolTipImage.Default, "Telephone Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter School Address", Infragistics.Win.ToolTipImage.Default, "Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Allocated Hours Plan", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select a school type for this school.", Infragistics.Win.ToolTipImage.Default, "School Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Pupil Count", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select a school type for this school.", Infragistics.Win.ToolTipImage.Default, "School Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the charge category from the drop down menu", Infragistics.Win.ToolTipImage.Default, "Charge Category", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Charge Category", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Department of Children, Schools and Families Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the school's email address.", Infragistics.Win.ToolTipImage.Default, "School Email", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Department of Children, Schools and Families Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the school's email address.", Infragistics.Win.ToolTipImage.Default, "School Email", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the school's fax number.", Infragistics.Win.ToolTipImage.Default, "Fax Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the school's telephone number.", Infragistics.Win.ToolTipImage.Default, "Telephone Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the school's fax number.", Infragistics.Win.ToolTipImage.Default, "Fax Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Department", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Area", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Department", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Area", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select a Billing Type for this school.", Infragistics.Win.ToolTipImage.Default, "Billing Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoiced Billing", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant billing type for this school", Infragistics.Win.ToolTipImage.Default, "Internal Billing", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Prospectus", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1_1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter account fax number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1_2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter account landline number 1", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1_3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter account email", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance92_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1_4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter account address", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance89_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance90_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance91_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSchool))
        Dim UltraTab14 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab15 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab17 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab18 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab19 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab28 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab29 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab30 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab31 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab32 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab33 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab34 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab35 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab1_1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1_5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type a name for this school.", Infragistics.Win.ToolTipImage.Default, "School Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1_6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type a name for this school.", Infragistics.Win.ToolTipImage.Default, "School Name", Infragistics.Win.DefaultableBoolean.[Default])
        Me.tabDetail = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.dtpSLAAgreed = New Tortenix.Dashboard.TortenixDatePicker
        Me.lblSLAAgreed = New Infragistics.Win.Misc.UltraLabel
        Me.txtPupilCount = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.chkProspectus = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cbxProspectus = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblAccountNo = New Infragistics.Win.Misc.UltraLabel
        Me.txtAccountNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.gbxContactDetails = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtThirdContact = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblThirdContact = New Infragistics.Win.Misc.UltraLabel
        Me.txtPrimaryContact = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtSecondaryContact = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblSecondaryContact = New Infragistics.Win.Misc.UltraLabel
        Me.lblPrimaryContact = New Infragistics.Win.Misc.UltraLabel
        Me.txtWebSiteURL = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblWebsiteURL = New Infragistics.Win.Misc.UltraLabel
        Me.lblFinancialCode = New Infragistics.Win.Misc.UltraLabel
        Me.cbxProvisionType = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtFinancialCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblProvisionType = New Infragistics.Win.Misc.UltraLabel
        Me.pnlAllocatedHours = New System.Windows.Forms.Panel
        Me.txtAllocatedHours = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.cboAllocatedHoursPlan = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtTelNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtAddress = New Tortenix.Dashboard.TortenixAddress
        Me.chkAllocatedHoursPlan = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.lblAddress = New Infragistics.Win.Misc.UltraLabel
        Me.lblSchoolType = New Infragistics.Win.Misc.UltraLabel
        Me.lblPupilCount = New Infragistics.Win.Misc.UltraLabel
        Me.cbxSchoolType = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxFunding = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblFunding = New Infragistics.Win.Misc.UltraLabel
        Me.lblDfESNo = New Infragistics.Win.Misc.UltraLabel
        Me.lblEmailAddress = New Infragistics.Win.Misc.UltraLabel
        Me.txtDFENumber = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEmailAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblFaxNo = New Infragistics.Win.Misc.UltraLabel
        Me.lblTelNo = New Infragistics.Win.Misc.UltraLabel
        Me.txtFaxNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxArea = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblBusinessSector = New Infragistics.Win.Misc.UltraLabel
        Me.lblGeographicalArea = New Infragistics.Win.Misc.UltraLabel
        Me.gbxBillingType = New Infragistics.Win.Misc.UltraGroupBox
        Me.rdoInvoiced = New System.Windows.Forms.RadioButton
        Me.rdoInternal = New System.Windows.Forms.RadioButton
        Me.pnlGovStatus = New System.Windows.Forms.Panel
        Me.txtCurrentVacancies = New Infragistics.Win.Misc.UltraLabel
        Me.lblCurrentVacancies = New Infragistics.Win.Misc.UltraLabel
        Me.txtCurrentAppointment = New Infragistics.Win.Misc.UltraLabel
        Me.txtComposition = New Infragistics.Win.Misc.UltraLabel
        Me.lblComposition = New Infragistics.Win.Misc.UltraLabel
        Me.lblCurrentAppointments = New Infragistics.Win.Misc.UltraLabel
        Me.tabSchedule = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixSchedule1 = New Tortenix.Dashboard.TortenixSchedule
        Me.tabLedger = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabAdjustBilling = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixDebtorBillingAdjustment1 = New Tortenix.Dashboard.TortenixDebtorBillingAdjustment
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkUseDifferentInvoiceDetails = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.gbxInvoice = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtInvoiceFaxNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtInvoiceTelNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtInvoiceEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblInvoiceAddress = New Infragistics.Win.Misc.UltraLabel
        Me.TortenixAddressInvoice = New Tortenix.Dashboard.TortenixAddress
        Me.lblInvoiceEmail = New Infragistics.Win.Misc.UltraLabel
        Me.lblInvoiceTelephoneNo = New Infragistics.Win.Misc.UltraLabel
        Me.lblInvoiceFaxNo = New Infragistics.Win.Misc.UltraLabel
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixGovComposition1 = New Tortenix.Dashboard.TortenixGovComposition
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixGovAppointment1 = New Tortenix.Dashboard.TortenixGovAppointment
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixGovPosition1 = New Tortenix.Dashboard.TortenixGovPosition
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixGovMeeting1 = New Tortenix.Dashboard.TortenixGovMeeting
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixOfstedInspection1 = New Tortenix.Dashboard.TortenixOfstedInspection
        Me.tabCorrespondence = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixCorrespondence = New Tortenix.Dashboard.TortenixContactActivity
        Me.tabHireDetails = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixResourceHireLoan1 = New Tortenix.Dashboard.TortenixResourceHireLoan
        Me.tabContacts = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixContactList1 = New Tortenix.Dashboard.TortenixContactList
        Me.tabNotes = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixRichTextEditor1 = New Tortenix.CoreV4.TortenixRichTextEditor
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TortenixUserPublishProfile1 = New Tortenix.Dashboard.TortenixContactPublishProfile
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tabOtherInfo = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.cmContract = New System.Windows.Forms.ContextMenu
        Me.mnuNewContract = New System.Windows.Forms.MenuItem
        Me.mnuRemoveContract = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuNewPeriod = New System.Windows.Forms.MenuItem
        Me.mnuDeletePeriod = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuNewContractVariation = New System.Windows.Forms.MenuItem
        Me.mnuDeleteContractVariation = New System.Windows.Forms.MenuItem
        Me.cmPupils = New System.Windows.Forms.ContextMenu
        Me.mniViewPupil = New System.Windows.Forms.MenuItem
        Me.mniViewApplication = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mniNewApplication = New System.Windows.Forms.MenuItem
        Me.lblSchool = New Infragistics.Win.Misc.UltraLabel
        Me.txtSchoolName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDetail.SuspendLayout()
        CType(Me.txtPupilCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProspectus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProspectus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccountNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxContactDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxContactDetails.SuspendLayout()
        CType(Me.txtThirdContact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrimaryContact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSecondaryContact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWebSiteURL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFinancialCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAllocatedHours.SuspendLayout()
        CType(Me.txtAllocatedHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAllocatedHoursPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllocatedHoursPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchoolType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDFENumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmailAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFaxNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxBillingType.SuspendLayout()
        Me.pnlGovStatus.SuspendLayout()
        Me.tabSchedule.SuspendLayout()
        Me.tabAdjustBilling.SuspendLayout()
        Me.UltraTabPageControl8.SuspendLayout()
        CType(Me.chkUseDifferentInvoiceDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxInvoice.SuspendLayout()
        CType(Me.txtInvoiceFaxNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInvoiceTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInvoiceEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl7.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.UltraTabPageControl6.SuspendLayout()
        Me.tabCorrespondence.SuspendLayout()
        Me.tabHireDetails.SuspendLayout()
        Me.tabContacts.SuspendLayout()
        Me.tabNotes.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        CType(Me.txtSchoolName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.TabControl1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtSchoolName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblSchool)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(935, 474)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'tabDetail
        '
        Me.tabDetail.Controls.Add(Me.dtpSLAAgreed)
        Me.tabDetail.Controls.Add(Me.lblSLAAgreed)
        Me.tabDetail.Controls.Add(Me.txtPupilCount)
        Me.tabDetail.Controls.Add(Me.chkProspectus)
        Me.tabDetail.Controls.Add(Me.cbxProspectus)
        Me.tabDetail.Controls.Add(Me.lblAccountNo)
        Me.tabDetail.Controls.Add(Me.txtAccountNo)
        Me.tabDetail.Controls.Add(Me.gbxContactDetails)
        Me.tabDetail.Controls.Add(Me.txtWebSiteURL)
        Me.tabDetail.Controls.Add(Me.lblWebsiteURL)
        Me.tabDetail.Controls.Add(Me.lblFinancialCode)
        Me.tabDetail.Controls.Add(Me.cbxProvisionType)
        Me.tabDetail.Controls.Add(Me.txtFinancialCode)
        Me.tabDetail.Controls.Add(Me.lblProvisionType)
        Me.tabDetail.Controls.Add(Me.pnlAllocatedHours)
        Me.tabDetail.Controls.Add(Me.txtTelNo)
        Me.tabDetail.Controls.Add(Me.txtAddress)
        Me.tabDetail.Controls.Add(Me.chkAllocatedHoursPlan)
        Me.tabDetail.Controls.Add(Me.lblAddress)
        Me.tabDetail.Controls.Add(Me.lblSchoolType)
        Me.tabDetail.Controls.Add(Me.lblPupilCount)
        Me.tabDetail.Controls.Add(Me.cbxSchoolType)
        Me.tabDetail.Controls.Add(Me.cbxFunding)
        Me.tabDetail.Controls.Add(Me.lblFunding)
        Me.tabDetail.Controls.Add(Me.lblDfESNo)
        Me.tabDetail.Controls.Add(Me.lblEmailAddress)
        Me.tabDetail.Controls.Add(Me.txtDFENumber)
        Me.tabDetail.Controls.Add(Me.txtEmailAddress)
        Me.tabDetail.Controls.Add(Me.lblFaxNo)
        Me.tabDetail.Controls.Add(Me.lblTelNo)
        Me.tabDetail.Controls.Add(Me.txtFaxNo)
        Me.tabDetail.Controls.Add(Me.cbxDepartment)
        Me.tabDetail.Controls.Add(Me.cbxArea)
        Me.tabDetail.Controls.Add(Me.lblBusinessSector)
        Me.tabDetail.Controls.Add(Me.lblGeographicalArea)
        Me.tabDetail.Controls.Add(Me.gbxBillingType)
        Me.tabDetail.Controls.Add(Me.pnlGovStatus)
        Me.tabDetail.Location = New System.Drawing.Point(1, 23)
        Me.tabDetail.Name = "tabDetail"
        Me.tabDetail.Size = New System.Drawing.Size(931, 407)
        '
        'dtpSLAAgreed
        '
        Me.dtpSLAAgreed.BackColor = System.Drawing.Color.Transparent
        Me.dtpSLAAgreed.Checked = True
        Me.dtpSLAAgreed.Location = New System.Drawing.Point(714, 90)
        Me.dtpSLAAgreed.Name = "dtpSLAAgreed"
        Me.dtpSLAAgreed.Size = New System.Drawing.Size(126, 25)
        Me.dtpSLAAgreed.TabIndex = 91
        Me.dtpSLAAgreed.TabStop = False
        UltraToolTipInfo1.ToolTipText = "Enter the SLA Agreed date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpSLAAgreed, UltraToolTipInfo1)
        Me.dtpSLAAgreed.Value = New Date(2007, 7, 4, 14, 49, 59, 0)
        '
        'lblSLAAgreed
        '
        Appearance57.TextHAlignAsString = "Right"
        Appearance57.TextVAlignAsString = "Middle"
        Me.lblSLAAgreed.Appearance = Appearance57
        Me.lblSLAAgreed.Location = New System.Drawing.Point(608, 91)
        Me.lblSLAAgreed.Name = "lblSLAAgreed"
        Me.lblSLAAgreed.Size = New System.Drawing.Size(100, 23)
        Me.lblSLAAgreed.TabIndex = 90
        Me.lblSLAAgreed.Text = "SLA Agreed:"
        UltraToolTipInfo2.ToolTipTextFormatted = "Enter the number of pupils<br/>attending this school."
        UltraToolTipInfo2.ToolTipTitle = "Pupil Count"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblSLAAgreed, UltraToolTipInfo2)
        '
        'txtPupilCount
        '
        Me.txtPupilCount.Location = New System.Drawing.Point(482, 90)
        Me.txtPupilCount.Name = "txtPupilCount"
        Me.txtPupilCount.Size = New System.Drawing.Size(82, 21)
        Me.txtPupilCount.TabIndex = 89
        UltraToolTipInfo4.ToolTipText = "Enter the number of pupils attending this school"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilCount, UltraToolTipInfo4)
        '
        'chkProspectus
        '
        Me.chkProspectus.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkProspectus.Location = New System.Drawing.Point(35, 356)
        Me.chkProspectus.Name = "chkProspectus"
        Me.chkProspectus.Size = New System.Drawing.Size(87, 20)
        Me.chkProspectus.TabIndex = 88
        Me.chkProspectus.Text = "Prospectus"
        UltraToolTipInfo9.ToolTipTextFormatted = "Tick this box to apply a <br/>Prospectus to <br/>this school."
        UltraToolTipInfo9.ToolTipTitle = "Prospectus"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkProspectus, UltraToolTipInfo9)
        '
        'cbxProspectus
        '
        Me.cbxProspectus.Location = New System.Drawing.Point(128, 354)
        Me.cbxProspectus.Name = "cbxProspectus"
        Me.cbxProspectus.Size = New System.Drawing.Size(222, 22)
        Me.cbxProspectus.TabIndex = 87
        UltraToolTipInfo37.ToolTipTextFormatted = "Select the prospectus that this<br/> school offers (for Live Parent)."
        UltraToolTipInfo37.ToolTipTitle = "Prospectus"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxProspectus, UltraToolTipInfo37)
        '
        'lblAccountNo
        '
        Appearance83.TextHAlignAsString = "Right"
        Me.lblAccountNo.Appearance = Appearance83
        Me.lblAccountNo.Location = New System.Drawing.Point(401, 13)
        Me.lblAccountNo.Name = "lblAccountNo"
        Me.lblAccountNo.Size = New System.Drawing.Size(74, 23)
        Me.lblAccountNo.TabIndex = 85
        Me.lblAccountNo.Text = "Account No:"
        '
        'txtAccountNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtAccountNo, Tortenix.CoreV4.EnableType.[Default])
        Me.txtAccountNo.Location = New System.Drawing.Point(482, 10)
        Me.txtAccountNo.Name = "txtAccountNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtAccountNo, 2)
        Me.txtAccountNo.Size = New System.Drawing.Size(82, 21)
        Me.txtAccountNo.TabIndex = 84
        UltraToolTipInfo3.ToolTipText = "Enter School Account Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAccountNo, UltraToolTipInfo3)
        '
        'gbxContactDetails
        '
        Me.gbxContactDetails.Controls.Add(Me.txtThirdContact)
        Me.gbxContactDetails.Controls.Add(Me.lblThirdContact)
        Me.gbxContactDetails.Controls.Add(Me.txtPrimaryContact)
        Me.gbxContactDetails.Controls.Add(Me.txtSecondaryContact)
        Me.gbxContactDetails.Controls.Add(Me.lblSecondaryContact)
        Me.gbxContactDetails.Controls.Add(Me.lblPrimaryContact)
        Me.gbxContactDetails.Location = New System.Drawing.Point(418, 245)
        Me.gbxContactDetails.Name = "gbxContactDetails"
        Me.gbxContactDetails.Size = New System.Drawing.Size(370, 123)
        Me.gbxContactDetails.TabIndex = 83
        Me.gbxContactDetails.Text = "Contact Details"
        UltraToolTipInfo17.ToolTipText = "Enter School Contact Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxContactDetails, UltraToolTipInfo17)
        '
        'txtThirdContact
        '
        EditorButton3.Key = "Edit"
        Appearance86.Image = My.Resources.Resources.Delete16
        EditorButton6.Appearance = Appearance86
        EditorButton6.Key = "Delete"
        Me.txtThirdContact.ButtonsRight.Add(EditorButton3)
        Me.txtThirdContact.ButtonsRight.Add(EditorButton6)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtThirdContact, Tortenix.CoreV4.EnableType.[Default])
        Me.txtThirdContact.Location = New System.Drawing.Point(152, 84)
        Me.txtThirdContact.Name = "txtThirdContact"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtThirdContact, 2)
        Me.txtThirdContact.ReadOnly = True
        Me.txtThirdContact.Size = New System.Drawing.Size(195, 21)
        Me.txtThirdContact.TabIndex = 6
        Me.txtThirdContact.Text = "UltraTextEditor"
        UltraToolTipInfo14.ToolTipText = "Enter third contact details for this school"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtThirdContact, UltraToolTipInfo14)
        '
        'lblThirdContact
        '
        Appearance87.TextHAlignAsString = "Right"
        Me.lblThirdContact.Appearance = Appearance87
        Me.lblThirdContact.Location = New System.Drawing.Point(20, 86)
        Me.lblThirdContact.Name = "lblThirdContact"
        Me.lblThirdContact.Size = New System.Drawing.Size(126, 23)
        Me.lblThirdContact.TabIndex = 5
        Me.lblThirdContact.Text = "Third Contact:"
        UltraToolTipInfo16.ToolTipTextFormatted = "Type the name of the Schools Third Contact. You can add a&edsp;<br/>first name, m" & _
            "iddle name and last<br/>&edsp;name.&edsp;"
        UltraToolTipInfo16.ToolTipTitle = "Parent Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblThirdContact, UltraToolTipInfo16)
        '
        'txtPrimaryContact
        '
        EditorButton1.Key = "Edit"
        Appearance89.Image = My.Resources.Resources.Delete16
        EditorButton4.Appearance = Appearance89
        EditorButton4.Key = "Delete"
        Me.txtPrimaryContact.ButtonsRight.Add(EditorButton1)
        Me.txtPrimaryContact.ButtonsRight.Add(EditorButton4)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtPrimaryContact, Tortenix.CoreV4.EnableType.[Default])
        Me.txtPrimaryContact.Location = New System.Drawing.Point(152, 25)
        Me.txtPrimaryContact.Name = "txtPrimaryContact"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtPrimaryContact, 2)
        Me.txtPrimaryContact.ReadOnly = True
        Me.txtPrimaryContact.Size = New System.Drawing.Size(195, 21)
        Me.txtPrimaryContact.TabIndex = 4
        Me.txtPrimaryContact.Text = "UltraTextEditor1"
        UltraToolTipInfo15.ToolTipText = "Enter the primary contact details for this school"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPrimaryContact, UltraToolTipInfo15)
        '
        'txtSecondaryContact
        '
        EditorButton2.Key = "Edit"
        Appearance90.Image = My.Resources.Resources.Delete16
        EditorButton5.Appearance = Appearance90
        EditorButton5.Key = "Delete"
        Me.txtSecondaryContact.ButtonsRight.Add(EditorButton2)
        Me.txtSecondaryContact.ButtonsRight.Add(EditorButton5)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtSecondaryContact, Tortenix.CoreV4.EnableType.[Default])
        Me.txtSecondaryContact.Location = New System.Drawing.Point(152, 55)
        Me.txtSecondaryContact.Name = "txtSecondaryContact"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtSecondaryContact, 2)
        Me.txtSecondaryContact.ReadOnly = True
        Me.txtSecondaryContact.Size = New System.Drawing.Size(195, 21)
        Me.txtSecondaryContact.TabIndex = 3
        Me.txtSecondaryContact.Text = "UltraTextEditor1"
        UltraToolTipInfo18.ToolTipText = "Enter Secondary contact details for this school"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSecondaryContact, UltraToolTipInfo18)
        '
        'lblSecondaryContact
        '
        Appearance91.TextHAlignAsString = "Right"
        Me.lblSecondaryContact.Appearance = Appearance91
        Me.lblSecondaryContact.Location = New System.Drawing.Point(20, 57)
        Me.lblSecondaryContact.Name = "lblSecondaryContact"
        Me.lblSecondaryContact.Size = New System.Drawing.Size(126, 23)
        Me.lblSecondaryContact.TabIndex = 1
        Me.lblSecondaryContact.Text = "Secondary Contact:"
        UltraToolTipInfo19.ToolTipTextFormatted = "Type the name of the Schools Secondary Contact. You can add a&edsp;<br/>first name, " & _
            "middle name and last<br/>&edsp;name.&edsp;"
        UltraToolTipInfo19.ToolTipTitle = "Parent Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblSecondaryContact, UltraToolTipInfo19)
        '
        'lblPrimaryContact
        '
        Appearance88.TextHAlignAsString = "Right"
        Me.lblPrimaryContact.Appearance = Appearance88
        Me.lblPrimaryContact.Location = New System.Drawing.Point(20, 28)
        Me.lblPrimaryContact.Name = "lblPrimaryContact"
        Me.lblPrimaryContact.Size = New System.Drawing.Size(126, 23)
        Me.lblPrimaryContact.TabIndex = 0
        Me.lblPrimaryContact.Text = "Primary Contact:"
        UltraToolTipInfo51.ToolTipTextFormatted = "Type the name of the School Primary Contact. You can add a&edsp;<br/>first name, m" & _
            "iddle name and last<br/>&edsp;name."
        UltraToolTipInfo51.ToolTipTitle = "Parent Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblPrimaryContact, UltraToolTipInfo51)
        '
        'txtWebSiteURL
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtWebSiteURL, Tortenix.CoreV4.EnableType.[Default])
        Me.txtWebSiteURL.Location = New System.Drawing.Point(128, 191)
        Me.txtWebSiteURL.MaxLength = 256
        Me.txtWebSiteURL.Name = "txtWebSiteURL"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtWebSiteURL, 2)
        Me.txtWebSiteURL.Size = New System.Drawing.Size(222, 21)
        Me.txtWebSiteURL.TabIndex = 82
        UltraToolTipInfo5.ToolTipText = "Type the school's telephone number."
        UltraToolTipInfo5.ToolTipTitle = "Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtWebSiteURL, UltraToolTipInfo5)
        '
        'lblWebsiteURL
        '
        Appearance58.TextHAlignAsString = "Right"
        Me.lblWebsiteURL.Appearance = Appearance58
        Me.lblWebsiteURL.Location = New System.Drawing.Point(71, 193)
        Me.lblWebsiteURL.Name = "lblWebsiteURL"
        Me.lblWebsiteURL.Size = New System.Drawing.Size(51, 23)
        Me.lblWebsiteURL.TabIndex = 81
        Me.lblWebsiteURL.Text = "Website:"
        UltraToolTipInfo20.ToolTipText = "Type the school's telephone number."
        UltraToolTipInfo20.ToolTipTitle = "Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblWebsiteURL, UltraToolTipInfo20)
        '
        'lblFinancialCode
        '
        Appearance61.TextHAlignAsString = "Right"
        Me.lblFinancialCode.Appearance = Appearance61
        Me.lblFinancialCode.Location = New System.Drawing.Point(391, 67)
        Me.lblFinancialCode.Name = "lblFinancialCode"
        Me.lblFinancialCode.Size = New System.Drawing.Size(84, 17)
        Me.lblFinancialCode.TabIndex = 0
        Me.lblFinancialCode.Text = "Financial Code:"
        UltraToolTipInfo22.ToolTipTextFormatted = "Enter a financial code for this <br/>school (for internal billing)."
        UltraToolTipInfo22.ToolTipTitle = "Financial Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblFinancialCode, UltraToolTipInfo22)
        '
        'cbxProvisionType
        '
        Me.cbxProvisionType.Location = New System.Drawing.Point(128, 247)
        Me.cbxProvisionType.Name = "cbxProvisionType"
        Me.cbxProvisionType.Size = New System.Drawing.Size(222, 22)
        Me.cbxProvisionType.TabIndex = 35
        UltraToolTipInfo6.ToolTipText = "Choose a provision type upon which to base the scheduling at this school."
        UltraToolTipInfo6.ToolTipTitle = "Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxProvisionType, UltraToolTipInfo6)
        '
        'txtFinancialCode
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtFinancialCode, Tortenix.CoreV4.EnableType.[Default])
        Me.txtFinancialCode.Location = New System.Drawing.Point(482, 64)
        Me.txtFinancialCode.MaxLength = 50
        Me.txtFinancialCode.Name = "txtFinancialCode"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtFinancialCode, 2)
        Me.txtFinancialCode.Size = New System.Drawing.Size(132, 21)
        Me.txtFinancialCode.TabIndex = 65
        UltraToolTipInfo23.ToolTipTextFormatted = "Enter a financial code for this <br/>school (for internal billing)."
        UltraToolTipInfo23.ToolTipTitle = "Financial Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFinancialCode, UltraToolTipInfo23)
        '
        'lblProvisionType
        '
        Appearance60.TextHAlignAsString = "Right"
        Appearance60.TextVAlignAsString = "Middle"
        Me.lblProvisionType.Appearance = Appearance60
        Me.lblProvisionType.Location = New System.Drawing.Point(-10, 248)
        Me.lblProvisionType.Name = "lblProvisionType"
        Me.lblProvisionType.Size = New System.Drawing.Size(132, 18)
        Me.lblProvisionType.TabIndex = 0
        Me.lblProvisionType.Text = "Default Provision Type:"
        UltraToolTipInfo21.ToolTipTextFormatted = "Select  a Provision Type for this School"
        UltraToolTipInfo21.ToolTipTitle = "Default Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblProvisionType, UltraToolTipInfo21)
        '
        'pnlAllocatedHours
        '
        Me.pnlAllocatedHours.Controls.Add(Me.txtAllocatedHours)
        Me.pnlAllocatedHours.Controls.Add(Me.UltraLabel3)
        Me.pnlAllocatedHours.Controls.Add(Me.UltraLabel2)
        Me.pnlAllocatedHours.Controls.Add(Me.cboAllocatedHoursPlan)
        Me.pnlAllocatedHours.Location = New System.Drawing.Point(418, 156)
        Me.pnlAllocatedHours.Name = "pnlAllocatedHours"
        Me.pnlAllocatedHours.Size = New System.Drawing.Size(317, 69)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlAllocatedHours, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlAllocatedHours.TabIndex = 80
        '
        'txtAllocatedHours
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtAllocatedHours, Tortenix.CoreV4.EnableType.[Default])
        Me.txtAllocatedHours.Location = New System.Drawing.Point(64, 34)
        Me.txtAllocatedHours.MaxLength = 10
        Me.txtAllocatedHours.Name = "txtAllocatedHours"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtAllocatedHours, 2)
        Me.txtAllocatedHours.Size = New System.Drawing.Size(64, 21)
        Me.txtAllocatedHours.TabIndex = 82
        Me.txtAllocatedHours.Text = "0"
        UltraToolTipInfo10.ToolTipTextFormatted = "Enter how long this plan applies"
        UltraToolTipInfo10.ToolTipTitle = "Minutes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAllocatedHours, UltraToolTipInfo10)
        '
        'UltraLabel3
        '
        Appearance65.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance65
        Me.UltraLabel3.Location = New System.Drawing.Point(4, 12)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(54, 18)
        Me.UltraLabel3.TabIndex = 31
        Me.UltraLabel3.Text = "Plan:"
        UltraToolTipInfo11.ToolTipText = "Select a plan from the list."
        UltraToolTipInfo11.ToolTipTitle = "Plan"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel3, UltraToolTipInfo11)
        '
        'UltraLabel2
        '
        Appearance66.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance66
        Me.UltraLabel2.Location = New System.Drawing.Point(4, 38)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(54, 18)
        Me.UltraLabel2.TabIndex = 30
        Me.UltraLabel2.Text = "Minutes:"
        UltraToolTipInfo12.ToolTipTextFormatted = "Enter how long this plan applies"
        UltraToolTipInfo12.ToolTipTitle = "Minutes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel2, UltraToolTipInfo12)
        '
        'cboAllocatedHoursPlan
        '
        Me.cboAllocatedHoursPlan.LimitToList = True
        Me.cboAllocatedHoursPlan.Location = New System.Drawing.Point(64, 8)
        Me.cboAllocatedHoursPlan.Name = "cboAllocatedHoursPlan"
        Me.cboAllocatedHoursPlan.Size = New System.Drawing.Size(226, 22)
        Me.cboAllocatedHoursPlan.TabIndex = 81
        UltraToolTipInfo7.ToolTipText = "Select a plan from the list."
        UltraToolTipInfo7.ToolTipTitle = "Plan"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cboAllocatedHoursPlan, UltraToolTipInfo7)
        '
        'txtTelNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtTelNo, Tortenix.CoreV4.EnableType.[Default])
        Me.txtTelNo.Location = New System.Drawing.Point(128, 112)
        Me.txtTelNo.MaxLength = 20
        Me.txtTelNo.Name = "txtTelNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtTelNo, 2)
        Me.txtTelNo.Size = New System.Drawing.Size(222, 21)
        Me.txtTelNo.TabIndex = 15
        UltraToolTipInfo13.ToolTipText = "Type the school's telephone number."
        UltraToolTipInfo13.ToolTipTitle = "Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTelNo, UltraToolTipInfo13)
        '
        'txtAddress
        '
        Me.txtAddress.AddressLine1 = Nothing
        Me.txtAddress.AddressLine2 = Nothing
        Me.txtAddress.BackColor = System.Drawing.Color.Transparent
        Me.txtAddress.Country = "United Kingdom"
        Me.txtAddress.County = Nothing
        Me.txtAddress.Location = New System.Drawing.Point(128, 10)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.PostCode = Nothing
        Me.txtAddress.Size = New System.Drawing.Size(248, 96)
        Me.txtAddress.TabIndex = 10
        Me.txtAddress.Town = Nothing
        UltraToolTipInfo8.ToolTipText = "Enter School Address"
        UltraToolTipInfo8.ToolTipTextFormatted = "Enter the school's address."
        UltraToolTipInfo8.ToolTipTitle = "Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAddress, UltraToolTipInfo8)
        '
        'chkAllocatedHoursPlan
        '
        Me.chkAllocatedHoursPlan.Location = New System.Drawing.Point(481, 129)
        Me.chkAllocatedHoursPlan.Name = "chkAllocatedHoursPlan"
        Me.chkAllocatedHoursPlan.Size = New System.Drawing.Size(133, 20)
        Me.chkAllocatedHoursPlan.TabIndex = 75
        Me.chkAllocatedHoursPlan.Text = "Allocated Hours Plan"
        UltraToolTipInfo38.ToolTipTextFormatted = "Tick this box to apply an <br/>Allocated Hours Plan to <br/>this school."
        UltraToolTipInfo38.ToolTipTitle = "Allocated Hours Plan"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAllocatedHoursPlan, UltraToolTipInfo38)
        '
        'lblAddress
        '
        Appearance70.TextHAlignAsString = "Right"
        Me.lblAddress.Appearance = Appearance70
        Me.lblAddress.Location = New System.Drawing.Point(22, 10)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(100, 23)
        Me.lblAddress.TabIndex = 0
        Me.lblAddress.Text = "Address:"
        UltraToolTipInfo39.ToolTipTextFormatted = "Enter the school's address."
        UltraToolTipInfo39.ToolTipTitle = "Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblAddress, UltraToolTipInfo39)
        '
        'lblSchoolType
        '
        Appearance69.TextHAlignAsString = "Right"
        Appearance69.TextVAlignAsString = "Middle"
        Me.lblSchoolType.Appearance = Appearance69
        Me.lblSchoolType.Location = New System.Drawing.Point(22, 218)
        Me.lblSchoolType.Name = "lblSchoolType"
        Me.lblSchoolType.Size = New System.Drawing.Size(100, 22)
        Me.lblSchoolType.TabIndex = 0
        Me.lblSchoolType.Text = "School Type:"
        UltraToolTipInfo40.ToolTipText = "Select a school type for this school."
        UltraToolTipInfo40.ToolTipTitle = "School Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblSchoolType, UltraToolTipInfo40)
        '
        'lblPupilCount
        '
        Appearance72.TextHAlignAsString = "Right"
        Appearance72.TextVAlignAsString = "Middle"
        Me.lblPupilCount.Appearance = Appearance72
        Me.lblPupilCount.Location = New System.Drawing.Point(375, 90)
        Me.lblPupilCount.Name = "lblPupilCount"
        Me.lblPupilCount.Size = New System.Drawing.Size(100, 23)
        Me.lblPupilCount.TabIndex = 0
        Me.lblPupilCount.Text = "Pupil Count:"
        UltraToolTipInfo41.ToolTipTextFormatted = "Enter the number of pupils<br/>attending this school."
        UltraToolTipInfo41.ToolTipTitle = "Pupil Count"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblPupilCount, UltraToolTipInfo41)
        '
        'cbxSchoolType
        '
        Me.cbxSchoolType.Location = New System.Drawing.Point(128, 218)
        Me.cbxSchoolType.Name = "cbxSchoolType"
        Me.cbxSchoolType.Size = New System.Drawing.Size(222, 22)
        Me.cbxSchoolType.TabIndex = 30
        UltraToolTipInfo42.ToolTipText = "Select a school type for this school."
        UltraToolTipInfo42.ToolTipTitle = "School Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchoolType, UltraToolTipInfo42)
        '
        'cbxFunding
        '
        Me.cbxFunding.Location = New System.Drawing.Point(128, 274)
        Me.cbxFunding.Name = "cbxFunding"
        Me.cbxFunding.Size = New System.Drawing.Size(222, 22)
        Me.cbxFunding.TabIndex = 40
        UltraToolTipInfo43.ToolTipText = "Select the charge category from the drop down menu"
        UltraToolTipInfo43.ToolTipTextFormatted = "Select the charge category <br/>for activities at this school."
        UltraToolTipInfo43.ToolTipTitle = "Charge Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxFunding, UltraToolTipInfo43)
        '
        'lblFunding
        '
        Appearance71.TextHAlignAsString = "Right"
        Appearance71.TextVAlignAsString = "Middle"
        Me.lblFunding.Appearance = Appearance71
        Me.lblFunding.Location = New System.Drawing.Point(19, 274)
        Me.lblFunding.Name = "lblFunding"
        Me.lblFunding.Size = New System.Drawing.Size(103, 22)
        Me.lblFunding.TabIndex = 0
        Me.lblFunding.Text = "Charge Category:"
        UltraToolTipInfo44.ToolTipTextFormatted = "Select the charge category <br/>for activities at this school."
        UltraToolTipInfo44.ToolTipTitle = "Charge Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblFunding, UltraToolTipInfo44)
        '
        'lblDfESNo
        '
        Appearance53.TextHAlignAsString = "Right"
        Appearance53.TextVAlignAsString = "Middle"
        Me.lblDfESNo.Appearance = Appearance53
        Me.lblDfESNo.Location = New System.Drawing.Point(401, 35)
        Me.lblDfESNo.Name = "lblDfESNo"
        Me.lblDfESNo.Size = New System.Drawing.Size(74, 23)
        Me.lblDfESNo.TabIndex = 0
        Me.lblDfESNo.Text = "DCSF No:"
        UltraToolTipInfo45.ToolTipTextFormatted = "Department of Children, Schools and Families Number<br/>Type this school's DCSF num" & _
            "ber."
        UltraToolTipInfo45.ToolTipTitle = "Department of Children, Schools and Families Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDfESNo, UltraToolTipInfo45)
        '
        'lblEmailAddress
        '
        Appearance44.TextHAlignAsString = "Right"
        Me.lblEmailAddress.Appearance = Appearance44
        Me.lblEmailAddress.Location = New System.Drawing.Point(37, 167)
        Me.lblEmailAddress.Name = "lblEmailAddress"
        Me.lblEmailAddress.Size = New System.Drawing.Size(85, 21)
        Me.lblEmailAddress.TabIndex = 0
        Me.lblEmailAddress.Text = "School Email:"
        UltraToolTipInfo46.ToolTipText = "Type the school's email address."
        UltraToolTipInfo46.ToolTipTitle = "School Email"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblEmailAddress, UltraToolTipInfo46)
        '
        'txtDFENumber
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtDFENumber, Tortenix.CoreV4.EnableType.[Default])
        Me.txtDFENumber.Location = New System.Drawing.Point(482, 37)
        Me.txtDFENumber.MaxLength = 30
        Me.txtDFENumber.Name = "txtDFENumber"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtDFENumber, 2)
        Me.txtDFENumber.Size = New System.Drawing.Size(82, 21)
        Me.txtDFENumber.TabIndex = 60
        UltraToolTipInfo25.ToolTipTextFormatted = "Department of Children, Schools and Families Number<br/>Type this school's DCSF num" & _
            "ber."
        UltraToolTipInfo25.ToolTipTitle = "Department of Children, Schools and Families Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDFENumber, UltraToolTipInfo25)
        '
        'txtEmailAddress
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtEmailAddress, Tortenix.CoreV4.EnableType.[Default])
        Me.txtEmailAddress.Location = New System.Drawing.Point(128, 164)
        Me.txtEmailAddress.MaxLength = 150
        Me.txtEmailAddress.Name = "txtEmailAddress"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtEmailAddress, 2)
        Me.txtEmailAddress.Size = New System.Drawing.Size(222, 21)
        Me.txtEmailAddress.TabIndex = 25
        UltraToolTipInfo24.ToolTipText = "Type the school's email address."
        UltraToolTipInfo24.ToolTipTextFormatted = "Type the school's email address"
        UltraToolTipInfo24.ToolTipTitle = "School Email"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEmailAddress, UltraToolTipInfo24)
        '
        'lblFaxNo
        '
        Appearance55.TextHAlignAsString = "Right"
        Me.lblFaxNo.Appearance = Appearance55
        Me.lblFaxNo.Location = New System.Drawing.Point(35, 140)
        Me.lblFaxNo.Name = "lblFaxNo"
        Me.lblFaxNo.Size = New System.Drawing.Size(87, 23)
        Me.lblFaxNo.TabIndex = 0
        Me.lblFaxNo.Text = "Fax No:"
        UltraToolTipInfo26.ToolTipText = "Type the school's fax number."
        UltraToolTipInfo26.ToolTipTitle = "Fax Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblFaxNo, UltraToolTipInfo26)
        '
        'lblTelNo
        '
        Appearance62.TextHAlignAsString = "Right"
        Me.lblTelNo.Appearance = Appearance62
        Me.lblTelNo.Location = New System.Drawing.Point(37, 116)
        Me.lblTelNo.Name = "lblTelNo"
        Me.lblTelNo.Size = New System.Drawing.Size(85, 23)
        Me.lblTelNo.TabIndex = 0
        Me.lblTelNo.Text = "Tel No:"
        UltraToolTipInfo27.ToolTipText = "Type the school's telephone number."
        UltraToolTipInfo27.ToolTipTitle = "Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblTelNo, UltraToolTipInfo27)
        '
        'txtFaxNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtFaxNo, Tortenix.CoreV4.EnableType.[Default])
        Me.txtFaxNo.Location = New System.Drawing.Point(128, 138)
        Me.txtFaxNo.MaxLength = 20
        Me.txtFaxNo.Name = "txtFaxNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtFaxNo, 2)
        Me.txtFaxNo.Size = New System.Drawing.Size(222, 21)
        Me.txtFaxNo.TabIndex = 20
        UltraToolTipInfo28.ToolTipText = "Type the school's fax number."
        UltraToolTipInfo28.ToolTipTitle = "Fax Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFaxNo, UltraToolTipInfo28)
        '
        'cbxDepartment
        '
        Me.cbxDepartment.Location = New System.Drawing.Point(128, 328)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(222, 22)
        Me.cbxDepartment.TabIndex = 50
        UltraToolTipInfo29.ToolTipTextFormatted = "Select the department that this<br/> school falls into (for reporting)."
        UltraToolTipInfo29.ToolTipTitle = "Department"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDepartment, UltraToolTipInfo29)
        '
        'cbxArea
        '
        Me.cbxArea.Location = New System.Drawing.Point(128, 301)
        Me.cbxArea.Name = "cbxArea"
        Me.cbxArea.Size = New System.Drawing.Size(222, 22)
        Me.cbxArea.TabIndex = 45
        UltraToolTipInfo30.ToolTipTextFormatted = "Select the area which this school <br/>falls into (for reporting)."
        UltraToolTipInfo30.ToolTipTitle = "Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxArea, UltraToolTipInfo30)
        '
        'lblBusinessSector
        '
        Appearance54.TextHAlignAsString = "Right"
        Appearance54.TextVAlignAsString = "Middle"
        Me.lblBusinessSector.Appearance = Appearance54
        Me.lblBusinessSector.Location = New System.Drawing.Point(22, 330)
        Me.lblBusinessSector.Name = "lblBusinessSector"
        Me.lblBusinessSector.Size = New System.Drawing.Size(100, 20)
        Me.lblBusinessSector.TabIndex = 0
        Me.lblBusinessSector.Text = "Department:"
        UltraToolTipInfo31.ToolTipTextFormatted = "Select the department that this<br/> school falls into (for reporting)."
        UltraToolTipInfo31.ToolTipTitle = "Department"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblBusinessSector, UltraToolTipInfo31)
        '
        'lblGeographicalArea
        '
        Appearance56.TextHAlignAsString = "Right"
        Appearance56.TextVAlignAsString = "Middle"
        Me.lblGeographicalArea.Appearance = Appearance56
        Me.lblGeographicalArea.Location = New System.Drawing.Point(22, 301)
        Me.lblGeographicalArea.Name = "lblGeographicalArea"
        Me.lblGeographicalArea.Size = New System.Drawing.Size(100, 23)
        Me.lblGeographicalArea.TabIndex = 0
        Me.lblGeographicalArea.Text = "Area:"
        UltraToolTipInfo32.ToolTipTextFormatted = "Select the area which this school <br/>falls into (for reporting)."
        UltraToolTipInfo32.ToolTipTitle = "Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblGeographicalArea, UltraToolTipInfo32)
        '
        'gbxBillingType
        '
        Me.gbxBillingType.Controls.Add(Me.rdoInvoiced)
        Me.gbxBillingType.Controls.Add(Me.rdoInternal)
        Me.gbxBillingType.Location = New System.Drawing.Point(640, 4)
        Me.gbxBillingType.Name = "gbxBillingType"
        Me.gbxBillingType.Size = New System.Drawing.Size(200, 48)
        Me.gbxBillingType.TabIndex = 69
        Me.gbxBillingType.Text = "Billing Type"
        UltraToolTipInfo33.ToolTipText = "Select a Billing Type for this school."
        UltraToolTipInfo33.ToolTipTitle = "Billing Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxBillingType, UltraToolTipInfo33)
        '
        'rdoInvoiced
        '
        Me.rdoInvoiced.Location = New System.Drawing.Point(82, 19)
        Me.rdoInvoiced.Name = "rdoInvoiced"
        Me.rdoInvoiced.Size = New System.Drawing.Size(67, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoInvoiced, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoInvoiced.TabIndex = 80
        Me.rdoInvoiced.Text = "Invoiced"
        UltraToolTipInfo34.ToolTipTextFormatted = "Choose this option if you print<br/>and post invoices in-house."
        UltraToolTipInfo34.ToolTipTitle = "Invoiced Billing"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoInvoiced, UltraToolTipInfo34)
        '
        'rdoInternal
        '
        Me.rdoInternal.Location = New System.Drawing.Point(8, 19)
        Me.rdoInternal.Name = "rdoInternal"
        Me.rdoInternal.Size = New System.Drawing.Size(68, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoInternal, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoInternal.TabIndex = 70
        Me.rdoInternal.TabStop = True
        Me.rdoInternal.Text = "Internal"
        UltraToolTipInfo35.ToolTipText = "Select the relevant billing type for this school"
        UltraToolTipInfo35.ToolTipTextFormatted = "This means that you calculate how<br/> much the school has to pay and <br/>send bil" & _
            "ling information to another <br/> internal finance system that sends out invoice" & _
            "s."
        UltraToolTipInfo35.ToolTipTitle = "Internal Billing"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoInternal, UltraToolTipInfo35)
        '
        'pnlGovStatus
        '
        Me.pnlGovStatus.Controls.Add(Me.txtCurrentVacancies)
        Me.pnlGovStatus.Controls.Add(Me.lblCurrentVacancies)
        Me.pnlGovStatus.Controls.Add(Me.txtCurrentAppointment)
        Me.pnlGovStatus.Controls.Add(Me.txtComposition)
        Me.pnlGovStatus.Controls.Add(Me.lblComposition)
        Me.pnlGovStatus.Controls.Add(Me.lblCurrentAppointments)
        Me.pnlGovStatus.Location = New System.Drawing.Point(741, 156)
        Me.pnlGovStatus.Name = "pnlGovStatus"
        Me.pnlGovStatus.Size = New System.Drawing.Size(202, 84)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlGovStatus, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlGovStatus.TabIndex = 92
        '
        'txtCurrentVacancies
        '
        Appearance92.TextHAlignAsString = "Left"
        Me.txtCurrentVacancies.Appearance = Appearance92
        Me.txtCurrentVacancies.Location = New System.Drawing.Point(139, 59)
        Me.txtCurrentVacancies.Name = "txtCurrentVacancies"
        Me.txtCurrentVacancies.Size = New System.Drawing.Size(54, 18)
        Me.txtCurrentVacancies.TabIndex = 35
        Me.txtCurrentVacancies.Text = "txtCurrentVacancies"
        '
        'lblCurrentVacancies
        '
        Appearance42.TextHAlignAsString = "Right"
        Me.lblCurrentVacancies.Appearance = Appearance42
        Me.lblCurrentVacancies.Location = New System.Drawing.Point(4, 59)
        Me.lblCurrentVacancies.Name = "lblCurrentVacancies"
        Me.lblCurrentVacancies.Size = New System.Drawing.Size(129, 18)
        Me.lblCurrentVacancies.TabIndex = 34
        Me.lblCurrentVacancies.Text = "Current Vacancies:"
        '
        'txtCurrentAppointment
        '
        Appearance59.TextHAlignAsString = "Left"
        Me.txtCurrentAppointment.Appearance = Appearance59
        Me.txtCurrentAppointment.Location = New System.Drawing.Point(139, 35)
        Me.txtCurrentAppointment.Name = "txtCurrentAppointment"
        Me.txtCurrentAppointment.Size = New System.Drawing.Size(54, 18)
        Me.txtCurrentAppointment.TabIndex = 33
        Me.txtCurrentAppointment.Text = "txtCurrentAppointment"
        '
        'txtComposition
        '
        Appearance30.TextHAlignAsString = "Left"
        Me.txtComposition.Appearance = Appearance30
        Me.txtComposition.Location = New System.Drawing.Point(139, 11)
        Me.txtComposition.Name = "txtComposition"
        Me.txtComposition.Size = New System.Drawing.Size(54, 18)
        Me.txtComposition.TabIndex = 32
        Me.txtComposition.Text = "txtComposition"
        '
        'lblComposition
        '
        Appearance31.TextHAlignAsString = "Right"
        Me.lblComposition.Appearance = Appearance31
        Me.lblComposition.Location = New System.Drawing.Point(4, 11)
        Me.lblComposition.Name = "lblComposition"
        Me.lblComposition.Size = New System.Drawing.Size(129, 18)
        Me.lblComposition.TabIndex = 31
        Me.lblComposition.Text = "Composition:"
        '
        'lblCurrentAppointments
        '
        Appearance68.TextHAlignAsString = "Right"
        Me.lblCurrentAppointments.Appearance = Appearance68
        Me.lblCurrentAppointments.Location = New System.Drawing.Point(4, 35)
        Me.lblCurrentAppointments.Name = "lblCurrentAppointments"
        Me.lblCurrentAppointments.Size = New System.Drawing.Size(129, 18)
        Me.lblCurrentAppointments.TabIndex = 30
        Me.lblCurrentAppointments.Text = "Current Appointments:"
        '
        'tabSchedule
        '
        Me.tabSchedule.Controls.Add(Me.TortenixSchedule1)
        Me.tabSchedule.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabSchedule.Name = "tabSchedule"
        Me.tabSchedule.Size = New System.Drawing.Size(931, 407)
        Me.tabSchedule.Tag = "ACTIVITIES"
        '
        'TortenixSchedule1
        '
        Me.TortenixSchedule1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixSchedule1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixSchedule1.Name = "TortenixSchedule1"
        Me.TortenixSchedule1.Size = New System.Drawing.Size(931, 407)
        Me.TortenixSchedule1.TabIndex = 0
        '
        'tabLedger
        '
        Me.tabLedger.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabLedger.Name = "tabLedger"
        Me.tabLedger.Size = New System.Drawing.Size(931, 407)
        Me.tabLedger.Tag = "LEDGER"
        '
        'tabAdjustBilling
        '
        Me.tabAdjustBilling.Controls.Add(Me.TortenixDebtorBillingAdjustment1)
        Me.tabAdjustBilling.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabAdjustBilling.Name = "tabAdjustBilling"
        Me.tabAdjustBilling.Size = New System.Drawing.Size(931, 407)
        '
        'TortenixDebtorBillingAdjustment1
        '
        Me.TortenixDebtorBillingAdjustment1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixDebtorBillingAdjustment1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixDebtorBillingAdjustment1.Name = "TortenixDebtorBillingAdjustment1"
        Me.TortenixDebtorBillingAdjustment1.Size = New System.Drawing.Size(931, 407)
        Me.TortenixDebtorBillingAdjustment1.TabIndex = 0
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.chkUseDifferentInvoiceDetails)
        Me.UltraTabPageControl8.Controls.Add(Me.gbxInvoice)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(931, 407)
        '
        'chkUseDifferentInvoiceDetails
        '
        Me.chkUseDifferentInvoiceDetails.Location = New System.Drawing.Point(22, 14)
        Me.chkUseDifferentInvoiceDetails.Name = "chkUseDifferentInvoiceDetails"
        Me.chkUseDifferentInvoiceDetails.Size = New System.Drawing.Size(236, 20)
        Me.chkUseDifferentInvoiceDetails.TabIndex = 89
        Me.chkUseDifferentInvoiceDetails.Text = "Use Different Invoice Address"
        UltraToolTipInfo36.ToolTipTextFormatted = "Tick this box to apply a <br/>Prospectus to <br/>this school."
        UltraToolTipInfo36.ToolTipTitle = "Prospectus"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseDifferentInvoiceDetails, UltraToolTipInfo36)
        '
        'gbxInvoice
        '
        Me.gbxInvoice.Controls.Add(Me.txtInvoiceFaxNo)
        Me.gbxInvoice.Controls.Add(Me.txtInvoiceTelNo)
        Me.gbxInvoice.Controls.Add(Me.txtInvoiceEmail)
        Me.gbxInvoice.Controls.Add(Me.lblInvoiceAddress)
        Me.gbxInvoice.Controls.Add(Me.TortenixAddressInvoice)
        Me.gbxInvoice.Controls.Add(Me.lblInvoiceEmail)
        Me.gbxInvoice.Controls.Add(Me.lblInvoiceTelephoneNo)
        Me.gbxInvoice.Controls.Add(Me.lblInvoiceFaxNo)
        Me.gbxInvoice.Location = New System.Drawing.Point(22, 49)
        Me.gbxInvoice.Name = "gbxInvoice"
        Me.gbxInvoice.Size = New System.Drawing.Size(351, 223)
        Me.gbxInvoice.TabIndex = 78
        Me.gbxInvoice.Text = "Invoice Contact Details"
        '
        'txtInvoiceFaxNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtInvoiceFaxNo, Tortenix.CoreV4.EnableType.[Default])
        Me.txtInvoiceFaxNo.Location = New System.Drawing.Point(94, 181)
        Me.txtInvoiceFaxNo.MaxLength = 20
        Me.txtInvoiceFaxNo.Name = "txtInvoiceFaxNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtInvoiceFaxNo, 2)
        Me.txtInvoiceFaxNo.Size = New System.Drawing.Size(117, 21)
        Me.txtInvoiceFaxNo.TabIndex = 78
        UltraToolTipInfo1_1.ToolTipText = "Enter account fax number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtInvoiceFaxNo, UltraToolTipInfo1_1)
        '
        'txtInvoiceTelNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtInvoiceTelNo, Tortenix.CoreV4.EnableType.[Default])
        Me.txtInvoiceTelNo.Location = New System.Drawing.Point(94, 154)
        Me.txtInvoiceTelNo.MaxLength = 20
        Me.txtInvoiceTelNo.Name = "txtInvoiceTelNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtInvoiceTelNo, 2)
        Me.txtInvoiceTelNo.Size = New System.Drawing.Size(117, 21)
        Me.txtInvoiceTelNo.TabIndex = 78
        UltraToolTipInfo1_2.ToolTipText = "Enter account landline number 1"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtInvoiceTelNo, UltraToolTipInfo1_2)
        '
        'txtInvoiceEmail
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtInvoiceEmail, Tortenix.CoreV4.EnableType.[Default])
        Me.txtInvoiceEmail.Location = New System.Drawing.Point(94, 127)
        Me.txtInvoiceEmail.Name = "txtInvoiceEmail"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtInvoiceEmail, 2)
        Me.txtInvoiceEmail.Size = New System.Drawing.Size(223, 21)
        Me.txtInvoiceEmail.TabIndex = 78
        UltraToolTipInfo1_3.ToolTipText = "Enter account email"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtInvoiceEmail, UltraToolTipInfo1_3)
        '
        'lblInvoiceAddress
        '
        Appearance92_1.TextHAlignAsString = "Right"
        Me.lblInvoiceAddress.Appearance = Appearance92_1
        Me.lblInvoiceAddress.Location = New System.Drawing.Point(0, 29)
        Me.lblInvoiceAddress.Name = "lblInvoiceAddress"
        Me.lblInvoiceAddress.Size = New System.Drawing.Size(85, 23)
        Me.lblInvoiceAddress.TabIndex = 78
        Me.lblInvoiceAddress.Text = "Address :"
        '
        'TortenixAddressInvoice
        '
        Me.TortenixAddressInvoice.AddressLine1 = Nothing
        Me.TortenixAddressInvoice.AddressLine2 = Nothing
        Me.TortenixAddressInvoice.BackColor = System.Drawing.Color.Transparent
        Me.TortenixAddressInvoice.Country = Nothing
        Me.TortenixAddressInvoice.County = Nothing
        Me.TortenixAddressInvoice.Location = New System.Drawing.Point(94, 23)
        Me.TortenixAddressInvoice.Name = "TortenixAddressInvoice"
        Me.TortenixAddressInvoice.PostCode = Nothing
        Me.TortenixAddressInvoice.Size = New System.Drawing.Size(248, 96)
        Me.TortenixAddressInvoice.TabIndex = 78
        Me.TortenixAddressInvoice.Town = Nothing
        UltraToolTipInfo1_4.ToolTipText = "Enter account address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixAddressInvoice, UltraToolTipInfo1_4)
        '
        'lblInvoiceEmail
        '
        Appearance89_1.TextHAlignAsString = "Right"
        Me.lblInvoiceEmail.Appearance = Appearance89_1
        Me.lblInvoiceEmail.Location = New System.Drawing.Point(0, 129)
        Me.lblInvoiceEmail.Name = "lblInvoiceEmail"
        Me.lblInvoiceEmail.Size = New System.Drawing.Size(85, 23)
        Me.lblInvoiceEmail.TabIndex = 79
        Me.lblInvoiceEmail.Text = "Email :"
        '
        'lblInvoiceTelephoneNo
        '
        Appearance90_1.TextHAlignAsString = "Right"
        Me.lblInvoiceTelephoneNo.Appearance = Appearance90_1
        Me.lblInvoiceTelephoneNo.Location = New System.Drawing.Point(0, 159)
        Me.lblInvoiceTelephoneNo.Name = "lblInvoiceTelephoneNo"
        Me.lblInvoiceTelephoneNo.Size = New System.Drawing.Size(85, 23)
        Me.lblInvoiceTelephoneNo.TabIndex = 81
        Me.lblInvoiceTelephoneNo.Text = "Telephone No:"
        '
        'lblInvoiceFaxNo
        '
        Appearance91_1.TextHAlignAsString = "Right"
        Me.lblInvoiceFaxNo.Appearance = Appearance91_1
        Me.lblInvoiceFaxNo.Location = New System.Drawing.Point(0, 189)
        Me.lblInvoiceFaxNo.Name = "lblInvoiceFaxNo"
        Me.lblInvoiceFaxNo.Size = New System.Drawing.Size(85, 23)
        Me.lblInvoiceFaxNo.TabIndex = 80
        Me.lblInvoiceFaxNo.Text = "Fax No :"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.TortenixGovComposition1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(931, 407)
        '
        'TortenixGovComposition1
        '
        Me.TortenixGovComposition1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixGovComposition1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixGovComposition1.Name = "TortenixGovComposition1"
        Me.TortenixGovComposition1.Size = New System.Drawing.Size(931, 407)
        Me.TortenixGovComposition1.TabIndex = 0
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.TortenixGovAppointment1)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(931, 407)
        '
        'TortenixGovAppointment1
        '
        Me.TortenixGovAppointment1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixGovAppointment1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixGovAppointment1.Name = "TortenixGovAppointment1"
        Me.TortenixGovAppointment1.Size = New System.Drawing.Size(931, 407)
        Me.TortenixGovAppointment1.TabIndex = 5
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.TortenixGovPosition1)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(931, 407)
        '
        'TortenixGovPosition1
        '
        Me.TortenixGovPosition1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixGovPosition1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixGovPosition1.Name = "TortenixGovPosition1"
        Me.TortenixGovPosition1.Size = New System.Drawing.Size(931, 407)
        Me.TortenixGovPosition1.TabIndex = 0
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.TortenixGovMeeting1)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(931, 407)
        '
        'TortenixGovMeeting1
        '
        Me.TortenixGovMeeting1.CurrentSchoolAppointmentList = Nothing
        Me.TortenixGovMeeting1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixGovMeeting1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixGovMeeting1.Name = "TortenixGovMeeting1"
        Me.TortenixGovMeeting1.Size = New System.Drawing.Size(931, 407)
        Me.TortenixGovMeeting1.TabIndex = 0
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.TortenixOfstedInspection1)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(931, 407)
        '
        'TortenixOfstedInspection1
        '
        Me.TortenixOfstedInspection1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixOfstedInspection1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixOfstedInspection1.Name = "TortenixOfstedInspection1"
        Me.TortenixOfstedInspection1.Size = New System.Drawing.Size(931, 407)
        Me.TortenixOfstedInspection1.TabIndex = 0
        '
        'tabCorrespondence
        '
        Me.tabCorrespondence.Controls.Add(Me.TortenixCorrespondence)
        Me.tabCorrespondence.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabCorrespondence.Name = "tabCorrespondence"
        Me.tabCorrespondence.Size = New System.Drawing.Size(931, 407)
        '
        'TortenixCorrespondence
        '
        Me.TortenixCorrespondence.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixCorrespondence.Location = New System.Drawing.Point(0, 0)
        Me.TortenixCorrespondence.Name = "TortenixCorrespondence"
        Me.TortenixCorrespondence.Size = New System.Drawing.Size(931, 407)
        Me.TortenixCorrespondence.TabIndex = 0
        '
        'tabHireDetails
        '
        Me.tabHireDetails.Controls.Add(Me.TortenixResourceHireLoan1)
        Me.tabHireDetails.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabHireDetails.Name = "tabHireDetails"
        Me.tabHireDetails.Size = New System.Drawing.Size(931, 407)
        '
        'TortenixResourceHireLoan1
        '
        Me.TortenixResourceHireLoan1.CurrentHiresOnly = False
        Me.TortenixResourceHireLoan1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixResourceHireLoan1.HasChanges = False
        Me.TortenixResourceHireLoan1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixResourceHireLoan1.Name = "TortenixResourceHireLoan1"
        Me.TortenixResourceHireLoan1.Size = New System.Drawing.Size(931, 407)
        Me.TortenixResourceHireLoan1.TabIndex = 0
        '
        'tabContacts
        '
        Me.tabContacts.Controls.Add(Me.TortenixContactList1)
        Me.tabContacts.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabContacts.Name = "tabContacts"
        Me.tabContacts.Size = New System.Drawing.Size(931, 407)
        '
        'TortenixContactList1
        '
        Me.TortenixContactList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixContactList1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixContactList1.Name = "TortenixContactList1"
        Me.TortenixContactList1.Size = New System.Drawing.Size(931, 407)
        Me.TortenixContactList1.TabIndex = 0
        '
        'tabNotes
        '
        Me.tabNotes.Controls.Add(Me.TortenixRichTextEditor1)
        Me.tabNotes.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabNotes.Name = "tabNotes"
        Me.tabNotes.Size = New System.Drawing.Size(931, 407)
        '
        'TortenixRichTextEditor1
        '
        Me.TortenixRichTextEditor1.AutoFitPastedImages = False
        Me.TortenixRichTextEditor1.DegradePastedImages = False
        Me.TortenixRichTextEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixRichTextEditor1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixRichTextEditor1.Name = "TortenixRichTextEditor1"
        Me.TortenixRichTextEditor1.PlainText = ""
        Me.TortenixRichTextEditor1.RTFText = "{\rtf1\ansi\ansicpg1252\deff0\deflang2057{\fonttbl{\f0\fnil\fcharset0 Microsoft San" & _
            "s Serif;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\f0\fs17\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.TortenixRichTextEditor1.Size = New System.Drawing.Size(931, 407)
        Me.TortenixRichTextEditor1.SpellChecker = False
        Me.TortenixRichTextEditor1.SpellCheckingMode = Infragistics.Win.UltraWinSpellChecker.SpellCheckingMode.Dialog
        Me.TortenixRichTextEditor1.TabIndex = 0
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.TortenixUserPublishProfile1)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(931, 407)
        '
        'TortenixUserPublishProfile1
        '
        Me.TortenixUserPublishProfile1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixUserPublishProfile1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixUserPublishProfile1.Name = "TortenixUserPublishProfile1"
        Me.TortenixUserPublishProfile1.Size = New System.Drawing.Size(931, 407)
        Me.TortenixUserPublishProfile1.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "New16.png")
        Me.ImageList1.Images.SetKeyName(1, "Delete16.png")
        '
        'tabOtherInfo
        '
        Me.tabOtherInfo.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabOtherInfo.Name = "tabOtherInfo"
        Me.tabOtherInfo.Size = New System.Drawing.Size(776, 399)
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tabDetail)
        Me.TabControl1.Controls.Add(Me.tabSchedule)
        Me.TabControl1.Controls.Add(Me.tabLedger)
        Me.TabControl1.Controls.Add(Me.tabAdjustBilling)
        Me.TabControl1.Controls.Add(Me.tabNotes)
        Me.TabControl1.Controls.Add(Me.tabCorrespondence)
        Me.TabControl1.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.TabControl1.Controls.Add(Me.tabHireDetails)
        Me.TabControl1.Controls.Add(Me.tabContacts)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl5)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl6)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl7)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl8)
        Me.TabControl1.Location = New System.Drawing.Point(0, 38)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.TabControl1.Size = New System.Drawing.Size(935, 433)
        Me.TabControl1.TabIndex = 0
        UltraTab14.Key = "Detail"
        UltraTab14.TabPage = Me.tabDetail
        UltraTab14.Text = "Detail"
        UltraTab15.Key = "SchoolScheduleTab"
        UltraTab15.TabPage = Me.tabSchedule
        UltraTab15.Text = "Schedule"
        UltraTab16.Key = "SchoolLedgerTab"
        UltraTab16.TabPage = Me.tabLedger
        UltraTab16.Text = "Ledger"
        UltraTab17.Key = "SchoolBillingAdjustmentTab"
        UltraTab17.TabPage = Me.tabAdjustBilling
        UltraTab17.Text = "Billing Adjustment"
        UltraTab18.Key = "InvoiceDetails"
        UltraTab18.TabPage = Me.UltraTabPageControl8
        UltraTab18.Text = "Invoice Details"
        UltraTab19.Key = "GovCompositionTab"
        UltraTab19.TabPage = Me.UltraTabPageControl1
        UltraTab19.Text = "Composition"
        UltraTab28.Key = "GovAppointmentTab"
        UltraTab28.TabPage = Me.UltraTabPageControl4
        UltraTab28.Text = "Appointment"
        UltraTab29.Key = "GovPositionTab"
        UltraTab29.TabPage = Me.UltraTabPageControl7
        UltraTab29.Text = "Position"
        UltraTab30.Key = "GovMeetingTab"
        UltraTab30.TabPage = Me.UltraTabPageControl5
        UltraTab30.Text = "Meetings"
        UltraTab31.Key = "GovOfstedTab"
        UltraTab31.TabPage = Me.UltraTabPageControl6
        UltraTab31.Text = "Ofsted"
        UltraTab32.Key = "Correspondence"
        UltraTab32.TabPage = Me.tabCorrespondence
        UltraTab32.Text = "Correspondence"
        UltraTab33.Key = "HireLoan"
        UltraTab33.TabPage = Me.tabHireDetails
        UltraTab33.Text = "Hire Details"
        UltraTab34.Key = "SchoolContactsTab"
        UltraTab34.TabPage = Me.tabContacts
        UltraTab34.Text = "Other Contacts"
        UltraTab35.Key = "Notes"
        UltraTab35.TabPage = Me.tabNotes
        UltraTab35.Text = "Notes"
        UltraTab1_1.Key = "Profile"
        UltraTab1_1.TabPage = Me.UltraTabPageControl2
        UltraTab1_1.Text = "Profile"
        Me.TabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab14, UltraTab15, UltraTab16, UltraTab17, UltraTab18, UltraTab19, UltraTab28, UltraTab29, UltraTab30, UltraTab31, UltraTab32, UltraTab33, UltraTab34, UltraTab35, UltraTab1_1})
        Me.TabControl1.TabStop = False
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(931, 407)
        '
        'mnuNewContract
        '
        Me.mnuNewContract.Index = -1
        Me.mnuNewContract.Text = ""
        '
        'mnuRemoveContract
        '
        Me.mnuRemoveContract.Index = -1
        Me.mnuRemoveContract.Text = ""
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = -1
        Me.MenuItem1.Text = ""
        '
        'mnuNewPeriod
        '
        Me.mnuNewPeriod.Index = -1
        Me.mnuNewPeriod.Text = ""
        '
        'mnuDeletePeriod
        '
        Me.mnuDeletePeriod.Index = -1
        Me.mnuDeletePeriod.Text = ""
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = -1
        Me.MenuItem4.Text = ""
        '
        'mnuNewContractVariation
        '
        Me.mnuNewContractVariation.Index = -1
        Me.mnuNewContractVariation.Text = ""
        '
        'mnuDeleteContractVariation
        '
        Me.mnuDeleteContractVariation.Index = -1
        Me.mnuDeleteContractVariation.Text = ""
        '
        'mniViewPupil
        '
        Me.mniViewPupil.Index = -1
        Me.mniViewPupil.Text = ""
        '
        'mniViewApplication
        '
        Me.mniViewApplication.Index = -1
        Me.mniViewApplication.Text = ""
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = -1
        Me.MenuItem2.Text = ""
        '
        'mniNewApplication
        '
        Me.mniNewApplication.Index = -1
        Me.mniNewApplication.Text = ""
        '
        'lblSchool
        '
        Appearance52.TextVAlignAsString = "Middle"
        Me.lblSchool.Appearance = Appearance52
        Me.lblSchool.Location = New System.Drawing.Point(38, 8)
        Me.lblSchool.Name = "lblSchool"
        Me.lblSchool.Size = New System.Drawing.Size(76, 23)
        Me.lblSchool.TabIndex = 12
        Me.lblSchool.Text = "School Name:"
        UltraToolTipInfo1_5.ToolTipText = "Type a name for this school."
        UltraToolTipInfo1_5.ToolTipTitle = "School Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblSchool, UltraToolTipInfo1_5)
        '
        'txtSchoolName
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtSchoolName, Tortenix.CoreV4.EnableType.[Default])
        Me.txtSchoolName.Location = New System.Drawing.Point(120, 9)
        Me.txtSchoolName.Name = "txtSchoolName"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtSchoolName, 2)
        Me.txtSchoolName.Size = New System.Drawing.Size(254, 21)
        Me.txtSchoolName.TabIndex = 5
        UltraToolTipInfo1_6.ToolTipText = "Type a name for this school."
        UltraToolTipInfo1_6.ToolTipTitle = "School Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSchoolName, UltraToolTipInfo1_6)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(785, 326)
        '
        'frmSchool
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(935, 663)
        Me.Name = "frmSchool"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Schools"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDetail.ResumeLayout(False)
        Me.tabDetail.PerformLayout()
        CType(Me.txtPupilCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProspectus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProspectus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccountNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxContactDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxContactDetails.ResumeLayout(False)
        Me.gbxContactDetails.PerformLayout()
        CType(Me.txtThirdContact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrimaryContact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSecondaryContact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWebSiteURL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFinancialCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAllocatedHours.ResumeLayout(False)
        Me.pnlAllocatedHours.PerformLayout()
        CType(Me.txtAllocatedHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAllocatedHoursPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllocatedHoursPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchoolType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDFENumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmailAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFaxNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxBillingType.ResumeLayout(False)
        Me.pnlGovStatus.ResumeLayout(False)
        Me.tabSchedule.ResumeLayout(False)
        Me.tabAdjustBilling.ResumeLayout(False)
        Me.UltraTabPageControl8.ResumeLayout(False)
        CType(Me.chkUseDifferentInvoiceDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxInvoice.ResumeLayout(False)
        Me.gbxInvoice.PerformLayout()
        CType(Me.txtInvoiceFaxNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInvoiceTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInvoiceEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl7.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.tabCorrespondence.ResumeLayout(False)
        Me.tabHireDetails.ResumeLayout(False)
        Me.tabContacts.ResumeLayout(False)
        Me.tabNotes.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        CType(Me.txtSchoolName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
