Partial Class frmResourceHireLoan
    Inherits frmInputBase

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("SelectResource")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectResource")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearResource")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ReplaceSingleResource")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectPupil")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectPayer")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SelectResource")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClearResource")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ReplaceSingleResource")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Hirer", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Hirer", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Hire Agreement Signed", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Hire Agreement Signed", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter any hire/loan relevant notes", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Hire Agreement Signed", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Date Provided", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo57 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Date Provided", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Hire Agreement Signed", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Termination Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Termination Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.tbResourceHireLoan = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.TortenixResourceRequirement1 = New Tortenix.Dashboard.TortenixResourceRequirement()
        Me.splitPupilPayerSearch = New System.Windows.Forms.SplitContainer()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.splitResourceRequirement = New System.Windows.Forms.SplitContainer()
        Me.pnlHireDetails = New Infragistics.Win.Misc.UltraPanel()
        Me.chkRequirementResourceType = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.pnlHirer = New System.Windows.Forms.Panel()
        Me.cbxHirer = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblHirer = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLastReturnDue = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxRequirementResourceType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblLastReturnDueLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.chkAgreementEndDate = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dtpAgreementEndDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkAgreementSigned = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dtpPrintedAgreement = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblHireType = New Infragistics.Win.Misc.UltraLabel()
        Me.txtHireLoanNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkAgreementPrinted = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dtpSignedAgreement = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblProvided = New Infragistics.Win.Misc.UltraLabel()
        Me.lblNotes2 = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpAgreementStarts = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.gbxHireDetails = New System.Windows.Forms.Panel()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblActivityRate = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.chkRemission = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.gbxPupilDetails = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtPupilSearch = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.gbxPayerDetails = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtPayerSearch = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnSelectPupil = New Infragistics.Win.Misc.UltraButton()
        Me.btnSelectPayer = New Infragistics.Win.Misc.UltraButton()
        Me.chkVAT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.pnlResourceDetails = New Infragistics.Win.Misc.UltraPanel()
        Me.gbxAssignmentDetails = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkReturnDue = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dtpProvided = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpDateReturned = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpReturnDue = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkDateReturned = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblDateProvided = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxResourceDetails = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtResourceType = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtResourceSerialNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtResourceRefID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblSerialNo = New Infragistics.Win.Misc.UltraLabel()
        Me.lblRefID = New Infragistics.Win.Misc.UltraLabel()
        Me.lblResourceType = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbResourceHireLoan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splitPupilPayerSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitPupilPayerSearch.SuspendLayout()
        CType(Me.splitResourceRequirement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitResourceRequirement.Panel1.SuspendLayout()
        Me.splitResourceRequirement.Panel2.SuspendLayout()
        Me.splitResourceRequirement.SuspendLayout()
        Me.pnlHireDetails.ClientArea.SuspendLayout()
        Me.pnlHireDetails.SuspendLayout()
        CType(Me.chkRequirementResourceType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHirer.SuspendLayout()
        CType(Me.cbxHirer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRequirementResourceType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAgreementEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpAgreementEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAgreementSigned, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPrintedAgreement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHireLoanNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAgreementPrinted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpSignedAgreement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpAgreementStarts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxHireDetails.SuspendLayout()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxPupilDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPupilDetails.SuspendLayout()
        CType(Me.txtPupilSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxPayerDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPayerDetails.SuspendLayout()
        CType(Me.txtPayerSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVAT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlResourceDetails.ClientArea.SuspendLayout()
        Me.pnlResourceDetails.SuspendLayout()
        CType(Me.gbxAssignmentDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxAssignmentDetails.SuspendLayout()
        CType(Me.chkReturnDue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpProvided, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDateReturned, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReturnDue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDateReturned, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxResourceDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxResourceDetails.SuspendLayout()
        CType(Me.txtResourceType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtResourceSerialNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtResourceRefID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.splitResourceRequirement)
        Me.frmBase_Fill_Panel.Controls.Add(Me.splitPupilPayerSearch)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1089, 657)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'tbResourceHireLoan
        '
        Me.tbResourceHireLoan.DesignerFlags = 1
        Me.tbResourceHireLoan.DockWithinContainer = Me.frmBase_Fill_Panel
        Me.tbResourceHireLoan.Office2007UICompatibility = False
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "Resource"
        ButtonTool3.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, ButtonTool5})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbResourceHireLoan.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbResourceHireLoan.ShowFullMenusDelay = 500
        Appearance1.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Pupil32
        ButtonTool1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1
        ButtonTool1.SharedPropsInternal.Caption = "Select Pupil"
        Appearance2.Image = Global.Tortenix.Dashboard.My.Resources.Resources.PupilPayerIndividual32
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance2
        ButtonTool2.SharedPropsInternal.Caption = "Select Payer"
        Appearance7.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Resource32
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance7
        ButtonTool7.SharedPropsInternal.Caption = "Select Resource"
        Appearance8.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Delete32
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance8
        ButtonTool8.SharedPropsInternal.Caption = "Clear Resource"
        Appearance9.Image = Global.Tortenix.Dashboard.My.Resources.Resources.ExtractResource32
        ButtonTool9.SharedPropsInternal.AppearancesLarge.Appearance = Appearance9
        Appearance98.Image = Global.Tortenix.Dashboard.My.Resources.Resources.ExtractResource16
        ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance98
        ButtonTool9.SharedPropsInternal.Caption = "Replace Resource"
        Me.tbResourceHireLoan.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool7, ButtonTool8, ButtonTool9})
        '
        'TortenixResourceRequirement1
        '
        Me.TortenixResourceRequirement1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixResourceRequirement1.IsMultiResourceHire = False
        Me.TortenixResourceRequirement1.LastReturnDueText = Nothing
        Me.TortenixResourceRequirement1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixResourceRequirement1.Name = "TortenixResourceRequirement1"
        Me.TortenixResourceRequirement1.Size = New System.Drawing.Size(1089, 439)
        Me.TortenixResourceRequirement1.TabIndex = 0
        '
        'splitPupilPayerSearch
        '
        Me.splitPupilPayerSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitPupilPayerSearch.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splitPupilPayerSearch.IsSplitterFixed = True
        Me.splitPupilPayerSearch.Location = New System.Drawing.Point(0, 0)
        Me.splitPupilPayerSearch.Name = "splitPupilPayerSearch"
        Me.InboxControlStyler1.SetStyleSettings(Me.splitPupilPayerSearch.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.InboxControlStyler1.SetStyleSettings(Me.splitPupilPayerSearch.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.splitPupilPayerSearch.Size = New System.Drawing.Size(1089, 657)
        Me.splitPupilPayerSearch.SplitterDistance = 100
        Me.InboxControlStyler1.SetStyleSettings(Me.splitPupilPayerSearch, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.splitPupilPayerSearch.TabIndex = 11
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 657)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbResourceHireLoan
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1089, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 657)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbResourceHireLoan
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1089, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbResourceHireLoan
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 657)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1089, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbResourceHireLoan
        '
        'splitResourceRequirement
        '
        Me.splitResourceRequirement.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitResourceRequirement.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splitResourceRequirement.IsSplitterFixed = True
        Me.splitResourceRequirement.Location = New System.Drawing.Point(0, 0)
        Me.splitResourceRequirement.Name = "splitResourceRequirement"
        Me.splitResourceRequirement.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitResourceRequirement.Panel1
        '
        Me.splitResourceRequirement.Panel1.Controls.Add(Me.pnlHireDetails)
        Me.splitResourceRequirement.Panel1.Controls.Add(Me.gbxPupilDetails)
        Me.splitResourceRequirement.Panel1.Controls.Add(Me.gbxPayerDetails)
        Me.splitResourceRequirement.Panel1.Controls.Add(Me.btnSelectPupil)
        Me.splitResourceRequirement.Panel1.Controls.Add(Me.btnSelectPayer)
        Me.InboxControlStyler1.SetStyleSettings(Me.splitResourceRequirement.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'splitResourceRequirement.Panel2
        '
        Me.splitResourceRequirement.Panel2.Controls.Add(Me.chkVAT)
        Me.splitResourceRequirement.Panel2.Controls.Add(Me.pnlResourceDetails)
        Me.splitResourceRequirement.Panel2.Controls.Add(Me.TortenixResourceRequirement1)
        Me.InboxControlStyler1.SetStyleSettings(Me.splitResourceRequirement.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.splitResourceRequirement.Size = New System.Drawing.Size(1089, 657)
        Me.splitResourceRequirement.SplitterDistance = 214
        Me.InboxControlStyler1.SetStyleSettings(Me.splitResourceRequirement, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.splitResourceRequirement.TabIndex = 3
        '
        'pnlHireDetails
        '
        '
        'pnlHireDetails.ClientArea
        '
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.chkRequirementResourceType)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.cbxTeacher)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.pnlHirer)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.lblLastReturnDue)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.cbxRequirementResourceType)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.lblLastReturnDueLabel)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.chkAgreementEndDate)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.dtpAgreementEndDate)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.chkAgreementSigned)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.dtpPrintedAgreement)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.lblHireType)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.txtHireLoanNotes)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.chkAgreementPrinted)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.dtpSignedAgreement)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.lblProvided)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.lblNotes2)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.dtpAgreementStarts)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.chkTeacher)
        Me.pnlHireDetails.ClientArea.Controls.Add(Me.gbxHireDetails)
        Me.pnlHireDetails.Location = New System.Drawing.Point(308, 0)
        Me.pnlHireDetails.Name = "pnlHireDetails"
        Me.pnlHireDetails.Size = New System.Drawing.Size(750, 212)
        Me.pnlHireDetails.TabIndex = 148
        '
        'chkRequirementResourceType
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.chkRequirementResourceType.Appearance = Appearance10
        Me.chkRequirementResourceType.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRequirementResourceType.Location = New System.Drawing.Point(8, 184)
        Me.chkRequirementResourceType.Name = "chkRequirementResourceType"
        Me.chkRequirementResourceType.Size = New System.Drawing.Size(173, 20)
        Me.chkRequirementResourceType.TabIndex = 126
        Me.chkRequirementResourceType.Text = "Requirement Resource Type:"
        UltraToolTipInfo32.ToolTipTextFormatted = "If this pupil receives a<br/>remisison, tick the box<br/>and select a remission<br/>" & _
    "from the list.<br/>"
        UltraToolTipInfo32.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRequirementResourceType, UltraToolTipInfo32)
        '
        'cbxTeacher
        '
        Appearance54.BackColor = System.Drawing.SystemColors.Window
        Appearance54.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxTeacher.DisplayLayout.Appearance = Appearance54
        Me.cbxTeacher.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxTeacher.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.GroupByBox.Appearance = Appearance4
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance5
        Me.cbxTeacher.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance13.BackColor2 = System.Drawing.SystemColors.Control
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance13.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.PromptAppearance = Appearance13
        Me.cbxTeacher.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxTeacher.DisplayLayout.MaxRowScrollRegions = 1
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Appearance55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxTeacher.DisplayLayout.Override.ActiveCellAppearance = Appearance55
        Appearance11.BackColor = System.Drawing.SystemColors.Highlight
        Appearance11.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxTeacher.DisplayLayout.Override.ActiveRowAppearance = Appearance11
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.CardAreaAppearance = Appearance12
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Appearance6.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxTeacher.DisplayLayout.Override.CellAppearance = Appearance6
        Me.cbxTeacher.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxTeacher.DisplayLayout.Override.CellPadding = 0
        Appearance56.BackColor = System.Drawing.SystemColors.Control
        Appearance56.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance56.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance56.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance56.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.GroupByRowAppearance = Appearance56
        Appearance101.TextHAlignAsString = "Left"
        Me.cbxTeacher.DisplayLayout.Override.HeaderAppearance = Appearance101
        Me.cbxTeacher.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxTeacher.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance57.BackColor = System.Drawing.SystemColors.Window
        Appearance57.BorderColor = System.Drawing.Color.Silver
        Me.cbxTeacher.DisplayLayout.Override.RowAppearance = Appearance57
        Me.cbxTeacher.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance102.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxTeacher.DisplayLayout.Override.TemplateAddRowAppearance = Appearance102
        Me.cbxTeacher.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxTeacher.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxTeacher.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxTeacher.Location = New System.Drawing.Point(168, 67)
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(211, 22)
        Me.cbxTeacher.TabIndex = 152
        '
        'pnlHirer
        '
        Me.pnlHirer.Controls.Add(Me.cbxHirer)
        Me.pnlHirer.Controls.Add(Me.lblHirer)
        Me.pnlHirer.Location = New System.Drawing.Point(69, 36)
        Me.pnlHirer.Name = "pnlHirer"
        Me.pnlHirer.Size = New System.Drawing.Size(322, 26)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlHirer, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlHirer.TabIndex = 123
        '
        'cbxHirer
        '
        Me.cbxHirer.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxHirer.Location = New System.Drawing.Point(99, 2)
        Me.cbxHirer.Name = "cbxHirer"
        Me.cbxHirer.Size = New System.Drawing.Size(211, 22)
        Me.cbxHirer.TabIndex = 118
        UltraToolTipInfo1.ToolTipTextFormatted = "Select the hirer."
        UltraToolTipInfo1.ToolTipTitle = "Hirer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxHirer, UltraToolTipInfo1)
        '
        'lblHirer
        '
        Appearance59.TextHAlignAsString = "Right"
        Me.lblHirer.Appearance = Appearance59
        Me.lblHirer.Location = New System.Drawing.Point(5, 6)
        Me.lblHirer.Name = "lblHirer"
        Me.lblHirer.Size = New System.Drawing.Size(87, 18)
        Me.lblHirer.TabIndex = 122
        Me.lblHirer.Text = "Hirer:"
        UltraToolTipInfo35.ToolTipTextFormatted = "Select the hirer."
        UltraToolTipInfo35.ToolTipTitle = "Hirer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblHirer, UltraToolTipInfo35)
        '
        'lblLastReturnDue
        '
        Me.lblLastReturnDue.Location = New System.Drawing.Point(508, 134)
        Me.lblLastReturnDue.Name = "lblLastReturnDue"
        Me.lblLastReturnDue.Size = New System.Drawing.Size(233, 18)
        Me.lblLastReturnDue.TabIndex = 144
        '
        'cbxRequirementResourceType
        '
        Appearance60.BackColor = System.Drawing.SystemColors.Window
        Appearance60.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxRequirementResourceType.DisplayLayout.Appearance = Appearance60
        Me.cbxRequirementResourceType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxRequirementResourceType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxRequirementResourceType.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxRequirementResourceType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.cbxRequirementResourceType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxRequirementResourceType.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.cbxRequirementResourceType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxRequirementResourceType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxRequirementResourceType.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxRequirementResourceType.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.cbxRequirementResourceType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxRequirementResourceType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Me.cbxRequirementResourceType.DisplayLayout.Override.CardAreaAppearance = Appearance28
        Appearance29.BorderColor = System.Drawing.Color.Silver
        Appearance29.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxRequirementResourceType.DisplayLayout.Override.CellAppearance = Appearance29
        Me.cbxRequirementResourceType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxRequirementResourceType.DisplayLayout.Override.CellPadding = 0
        Appearance22.BackColor = System.Drawing.SystemColors.Control
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxRequirementResourceType.DisplayLayout.Override.GroupByRowAppearance = Appearance22
        Appearance30.TextHAlignAsString = "Left"
        Me.cbxRequirementResourceType.DisplayLayout.Override.HeaderAppearance = Appearance30
        Me.cbxRequirementResourceType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxRequirementResourceType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.BorderColor = System.Drawing.Color.Silver
        Me.cbxRequirementResourceType.DisplayLayout.Override.RowAppearance = Appearance31
        Me.cbxRequirementResourceType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance32.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxRequirementResourceType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance32
        Me.cbxRequirementResourceType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxRequirementResourceType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxRequirementResourceType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxRequirementResourceType.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxRequirementResourceType.Location = New System.Drawing.Point(187, 184)
        Me.cbxRequirementResourceType.Name = "cbxRequirementResourceType"
        Me.cbxRequirementResourceType.Size = New System.Drawing.Size(192, 22)
        Me.cbxRequirementResourceType.TabIndex = 151
        '
        'lblLastReturnDueLabel
        '
        Appearance103.TextHAlignAsString = "Right"
        Me.lblLastReturnDueLabel.Appearance = Appearance103
        Me.lblLastReturnDueLabel.Location = New System.Drawing.Point(406, 134)
        Me.lblLastReturnDueLabel.Name = "lblLastReturnDueLabel"
        Me.lblLastReturnDueLabel.Size = New System.Drawing.Size(96, 16)
        Me.lblLastReturnDueLabel.TabIndex = 143
        Me.lblLastReturnDueLabel.Text = "Last Return Due:"
        '
        'chkAgreementEndDate
        '
        Appearance104.TextHAlignAsString = "Right"
        Me.chkAgreementEndDate.Appearance = Appearance104
        Me.chkAgreementEndDate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAgreementEndDate.Location = New System.Drawing.Point(406, 108)
        Me.chkAgreementEndDate.Name = "chkAgreementEndDate"
        Me.chkAgreementEndDate.Size = New System.Drawing.Size(120, 20)
        Me.chkAgreementEndDate.TabIndex = 139
        Me.chkAgreementEndDate.Text = "Agreement Ends:"
        UltraToolTipInfo52.ToolTipTextFormatted = "If there is a teacher<br/>associated with this hire " & _
    "<br/>or loan, tick the box and  <br/>select a teacher from <br/>the list.<br/>"
        UltraToolTipInfo52.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAgreementEndDate, UltraToolTipInfo52)
        '
        'dtpAgreementEndDate
        '
        Me.dtpAgreementEndDate.DateTime = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtpAgreementEndDate.Location = New System.Drawing.Point(535, 108)
        Me.dtpAgreementEndDate.Name = "dtpAgreementEndDate"
        Me.dtpAgreementEndDate.Size = New System.Drawing.Size(87, 21)
        Me.dtpAgreementEndDate.TabIndex = 138
        UltraToolTipInfo53.ToolTipTextFormatted = "Enter the date on which<br/>the hire agreement was<br/>signed.<br/>"
        UltraToolTipInfo53.ToolTipTitle = "Hire Agreement Signed"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpAgreementEndDate, UltraToolTipInfo53)
        Me.dtpAgreementEndDate.Value = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtpAgreementEndDate.Visible = False
        '
        'chkAgreementSigned
        '
        Appearance33.TextHAlignAsString = "Right"
        Me.chkAgreementSigned.Appearance = Appearance33
        Me.chkAgreementSigned.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAgreementSigned.Location = New System.Drawing.Point(406, 84)
        Me.chkAgreementSigned.Name = "chkAgreementSigned"
        Me.chkAgreementSigned.Size = New System.Drawing.Size(120, 20)
        Me.chkAgreementSigned.TabIndex = 137
        Me.chkAgreementSigned.Text = "Agreement Signed:"
        UltraToolTipInfo50.ToolTipTextFormatted = "If there is a teacher<br/>associated with this hire " & _
    "<br/>or loan, tick the box and  <br/>select a teacher from <br/>the list.<br/>"
        UltraToolTipInfo50.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAgreementSigned, UltraToolTipInfo50)
        '
        'dtpPrintedAgreement
        '
        Me.dtpPrintedAgreement.DateTime = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtpPrintedAgreement.Location = New System.Drawing.Point(535, 57)
        Me.dtpPrintedAgreement.Name = "dtpPrintedAgreement"
        Me.dtpPrintedAgreement.Size = New System.Drawing.Size(87, 21)
        Me.dtpPrintedAgreement.TabIndex = 129
        UltraToolTipInfo51.ToolTipTextFormatted = "Enter the date on which<br/>the hire agreement was<br/>signed.<br/>"
        UltraToolTipInfo51.ToolTipTitle = "Hire Agreement Signed"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpPrintedAgreement, UltraToolTipInfo51)
        Me.dtpPrintedAgreement.Value = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtpPrintedAgreement.Visible = False
        '
        'lblHireType
        '
        Me.lblHireType.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHireType.Location = New System.Drawing.Point(9, 5)
        Me.lblHireType.Name = "lblHireType"
        Me.lblHireType.Size = New System.Drawing.Size(440, 30)
        Me.lblHireType.TabIndex = 133
        Me.lblHireType.Text = "Hire Type"
        '
        'txtHireLoanNotes
        '
        Me.txtHireLoanNotes.Location = New System.Drawing.Point(456, 159)
        Me.txtHireLoanNotes.Multiline = True
        Me.txtHireLoanNotes.Name = "txtHireLoanNotes"
        Me.txtHireLoanNotes.Size = New System.Drawing.Size(285, 42)
        Me.txtHireLoanNotes.TabIndex = 1
        UltraToolTipInfo49.ToolTipText = "Enter any hire/loan relevant notes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtHireLoanNotes, UltraToolTipInfo49)
        '
        'chkAgreementPrinted
        '
        Appearance34.TextHAlignAsString = "Right"
        Me.chkAgreementPrinted.Appearance = Appearance34
        Me.chkAgreementPrinted.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAgreementPrinted.Location = New System.Drawing.Point(406, 59)
        Me.chkAgreementPrinted.Name = "chkAgreementPrinted"
        Me.chkAgreementPrinted.Size = New System.Drawing.Size(120, 20)
        Me.chkAgreementPrinted.TabIndex = 136
        Me.chkAgreementPrinted.Text = "Agreement Printed:"
        UltraToolTipInfo2.ToolTipTextFormatted = "If there is a teacher<br/>associated with this hire " & _
    "<br/>or loan, tick the box and  <br/>select a teacher from <br/>the list.<br/>"
        UltraToolTipInfo2.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAgreementPrinted, UltraToolTipInfo2)
        '
        'dtpSignedAgreement
        '
        Me.dtpSignedAgreement.DateTime = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtpSignedAgreement.Location = New System.Drawing.Point(535, 82)
        Me.dtpSignedAgreement.Name = "dtpSignedAgreement"
        Me.dtpSignedAgreement.Size = New System.Drawing.Size(87, 21)
        Me.dtpSignedAgreement.TabIndex = 98
        UltraToolTipInfo3.ToolTipTextFormatted = "Enter the date on which<br/>the hire agreement was<br/>signed.<br/>"
        UltraToolTipInfo3.ToolTipTitle = "Hire Agreement Signed"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpSignedAgreement, UltraToolTipInfo3)
        Me.dtpSignedAgreement.Value = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtpSignedAgreement.Visible = False
        '
        'lblProvided
        '
        Appearance35.TextHAlignAsString = "Right"
        Me.lblProvided.Appearance = Appearance35
        Me.lblProvided.Location = New System.Drawing.Point(425, 35)
        Me.lblProvided.Name = "lblProvided"
        Me.lblProvided.Size = New System.Drawing.Size(103, 18)
        Me.lblProvided.TabIndex = 104
        Me.lblProvided.Text = "Agreement Starts:"
        UltraToolTipInfo56.ToolTipTextFormatted = "Enter the date on <br/>which the instrument " & _
    "<br/>hire or loan was first <br/>provided."
        UltraToolTipInfo56.ToolTipTitle = "Date Provided"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblProvided, UltraToolTipInfo56)
        '
        'lblNotes2
        '
        Appearance61.TextHAlignAsString = "Right"
        Me.lblNotes2.Appearance = Appearance61
        Me.lblNotes2.Location = New System.Drawing.Point(406, 158)
        Me.lblNotes2.Name = "lblNotes2"
        Me.lblNotes2.Size = New System.Drawing.Size(44, 18)
        Me.lblNotes2.TabIndex = 113
        Me.lblNotes2.Text = "Notes:"
        '
        'dtpAgreementStarts
        '
        Me.dtpAgreementStarts.DateTime = New Date(2011, 7, 18, 0, 0, 0, 0)
        Me.dtpAgreementStarts.Location = New System.Drawing.Point(535, 32)
        Me.dtpAgreementStarts.Name = "dtpAgreementStarts"
        Me.dtpAgreementStarts.Nullable = False
        Me.dtpAgreementStarts.Size = New System.Drawing.Size(87, 21)
        Me.dtpAgreementStarts.TabIndex = 1
        UltraToolTipInfo57.ToolTipTextFormatted = "Enter the date on <br/>which the instrument " & _
    "<br/>hire or loan was first <br/>provided."
        UltraToolTipInfo57.ToolTipTitle = "Date Provided"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpAgreementStarts, UltraToolTipInfo57)
        Me.dtpAgreementStarts.Value = New Date(2011, 7, 18, 0, 0, 0, 0)
        '
        'chkTeacher
        '
        Appearance36.TextHAlignAsString = "Right"
        Me.chkTeacher.Appearance = Appearance36
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Location = New System.Drawing.Point(69, 68)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.Size = New System.Drawing.Size(92, 18)
        Me.chkTeacher.TabIndex = 124
        Me.chkTeacher.Text = "Teacher:"
        UltraToolTipInfo54.ToolTipTextFormatted = "If there is a teacher<br/>associated with this hire " & _
    "<br/>or loan, tick the box and  <br/>select a teacher from <br/>the list.<br/>"
        UltraToolTipInfo54.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo54)
        '
        'gbxHireDetails
        '
        Me.gbxHireDetails.Controls.Add(Me.cbxActivityRate)
        Me.gbxHireDetails.Controls.Add(Me.lblActivityRate)
        Me.gbxHireDetails.Controls.Add(Me.cbxRemission)
        Me.gbxHireDetails.Controls.Add(Me.lblBillingType)
        Me.gbxHireDetails.Controls.Add(Me.chkRemission)
        Me.gbxHireDetails.Controls.Add(Me.cbxBillingType)
        Me.gbxHireDetails.Location = New System.Drawing.Point(75, 92)
        Me.gbxHireDetails.Name = "gbxHireDetails"
        Me.gbxHireDetails.Size = New System.Drawing.Size(316, 89)
        Me.InboxControlStyler1.SetStyleSettings(Me.gbxHireDetails, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.gbxHireDetails.TabIndex = 126
        '
        'cbxActivityRate
        '
        Me.cbxActivityRate.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxActivityRate.Location = New System.Drawing.Point(93, 34)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(211, 22)
        Me.cbxActivityRate.TabIndex = 1
        UltraToolTipInfo6.ToolTipTextFormatted = "Select the rate at <br/>which this hire wlll <br/>be cha" & _
    "rged."
        UltraToolTipInfo6.ToolTipTitle = "Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityRate, UltraToolTipInfo6)
        '
        'lblActivityRate
        '
        Appearance37.TextHAlignAsString = "Right"
        Me.lblActivityRate.Appearance = Appearance37
        Me.lblActivityRate.Location = New System.Drawing.Point(9, 38)
        Me.lblActivityRate.Name = "lblActivityRate"
        Me.lblActivityRate.Size = New System.Drawing.Size(77, 18)
        Me.lblActivityRate.TabIndex = 8
        Me.lblActivityRate.Text = "Charge:"
        UltraToolTipInfo7.ToolTipTextFormatted = "Select the rate at <br/>which this hire wlll <br/>be cha" & _
    "rged."
        UltraToolTipInfo7.ToolTipTitle = "Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblActivityRate, UltraToolTipInfo7)
        '
        'cbxRemission
        '
        Me.cbxRemission.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxRemission.Location = New System.Drawing.Point(93, 62)
        Me.cbxRemission.Name = "cbxRemission"
        Me.cbxRemission.Size = New System.Drawing.Size(211, 22)
        Me.cbxRemission.TabIndex = 2
        UltraToolTipInfo4.ToolTipTextFormatted = "If this pupil receives a<br/>remisison, tick the box<br/>and select a remission<br/>" & _
    "from the list.<br/>"
        UltraToolTipInfo4.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxRemission, UltraToolTipInfo4)
        Me.cbxRemission.Visible = False
        '
        'lblBillingType
        '
        Appearance38.TextHAlignAsString = "Right"
        Me.lblBillingType.Appearance = Appearance38
        Me.lblBillingType.Location = New System.Drawing.Point(5, 10)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(81, 18)
        Me.lblBillingType.TabIndex = 124
        Me.lblBillingType.Text = "Billing Type:"
        UltraToolTipInfo33.ToolTipTextFormatted = "Select a billing <br/>type for this hire."
        UltraToolTipInfo33.ToolTipTitle = "Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblBillingType, UltraToolTipInfo33)
        '
        'chkRemission
        '
        Appearance58.TextHAlignAsString = "Right"
        Me.chkRemission.Appearance = Appearance58
        Me.chkRemission.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRemission.Location = New System.Drawing.Point(9, 61)
        Me.chkRemission.Name = "chkRemission"
        Me.chkRemission.Size = New System.Drawing.Size(77, 20)
        Me.chkRemission.TabIndex = 7
        Me.chkRemission.Text = "Remission:"
        UltraToolTipInfo55.ToolTipTextFormatted = "If this pupil receives a<br/>remisison, tick the box<br/>and select a remission<br/>" & _
    "from the list.<br/>"
        UltraToolTipInfo55.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRemission, UltraToolTipInfo55)
        '
        'cbxBillingType
        '
        Me.cbxBillingType.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxBillingType.Location = New System.Drawing.Point(93, 6)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(211, 22)
        Me.cbxBillingType.TabIndex = 125
        UltraToolTipInfo47.ToolTipTextFormatted = "Select a billing <br/>type for this hire."
        UltraToolTipInfo47.ToolTipTitle = "Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo47)
        '
        'gbxPupilDetails
        '
        Me.gbxPupilDetails.Controls.Add(Me.txtPupilSearch)
        Me.gbxPupilDetails.Location = New System.Drawing.Point(12, 42)
        Me.gbxPupilDetails.Name = "gbxPupilDetails"
        Me.gbxPupilDetails.Size = New System.Drawing.Size(142, 164)
        Me.gbxPupilDetails.TabIndex = 146
        Me.gbxPupilDetails.Text = "Pupil Details"
        '
        'txtPupilSearch
        '
        Me.txtPupilSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPupilSearch.Location = New System.Drawing.Point(3, 16)
        Me.txtPupilSearch.Multiline = True
        Me.txtPupilSearch.Name = "txtPupilSearch"
        Me.txtPupilSearch.ReadOnly = True
        Me.txtPupilSearch.Size = New System.Drawing.Size(136, 145)
        Me.txtPupilSearch.TabIndex = 2
        '
        'gbxPayerDetails
        '
        Me.gbxPayerDetails.Controls.Add(Me.txtPayerSearch)
        Me.gbxPayerDetails.Location = New System.Drawing.Point(160, 42)
        Me.gbxPayerDetails.Name = "gbxPayerDetails"
        Me.gbxPayerDetails.Size = New System.Drawing.Size(142, 164)
        Me.gbxPayerDetails.TabIndex = 145
        Me.gbxPayerDetails.Text = "Payer Details"
        '
        'txtPayerSearch
        '
        Me.txtPayerSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPayerSearch.Location = New System.Drawing.Point(3, 16)
        Me.txtPayerSearch.Multiline = True
        Me.txtPayerSearch.Name = "txtPayerSearch"
        Me.txtPayerSearch.ReadOnly = True
        Me.txtPayerSearch.Size = New System.Drawing.Size(136, 145)
        Me.txtPayerSearch.TabIndex = 2
        '
        'btnSelectPupil
        '
        Me.btnSelectPupil.Location = New System.Drawing.Point(12, 13)
        Me.btnSelectPupil.Name = "btnSelectPupil"
        Me.btnSelectPupil.Size = New System.Drawing.Size(142, 23)
        Me.btnSelectPupil.TabIndex = 147
        Me.btnSelectPupil.Text = "Select Pupil"
        '
        'btnSelectPayer
        '
        Me.btnSelectPayer.Location = New System.Drawing.Point(163, 13)
        Me.btnSelectPayer.Name = "btnSelectPayer"
        Me.btnSelectPayer.Size = New System.Drawing.Size(139, 23)
        Me.btnSelectPayer.TabIndex = 148
        Me.btnSelectPayer.Text = "Select Payer"
        '
        'chkVAT
        '
        Appearance39.TextHAlignAsString = "Right"
        Me.chkVAT.Appearance = Appearance39
        Me.chkVAT.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVAT.Location = New System.Drawing.Point(377, -3)
        Me.chkVAT.Name = "chkVAT"
        Me.chkVAT.Size = New System.Drawing.Size(92, 18)
        Me.chkVAT.TabIndex = 153
        Me.chkVAT.Text = "VAT"
        UltraToolTipInfo5.ToolTipTextFormatted = "If there is a teacher<br/>associated with this hire " & _
    "<br/>or loan, tick the box and  <br/>select a teacher from <br/>the list.<br/>"
        UltraToolTipInfo5.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkVAT, UltraToolTipInfo5)
        '
        'pnlResourceDetails
        '
        '
        'pnlResourceDetails.ClientArea
        '
        Me.pnlResourceDetails.ClientArea.Controls.Add(Me.gbxAssignmentDetails)
        Me.pnlResourceDetails.ClientArea.Controls.Add(Me.gbxResourceDetails)
        Me.pnlResourceDetails.Location = New System.Drawing.Point(0, 8)
        Me.pnlResourceDetails.Name = "pnlResourceDetails"
        Me.pnlResourceDetails.Size = New System.Drawing.Size(579, 154)
        Me.pnlResourceDetails.TabIndex = 147
        '
        'gbxAssignmentDetails
        '
        Me.gbxAssignmentDetails.Controls.Add(Me.chkReturnDue)
        Me.gbxAssignmentDetails.Controls.Add(Me.dtpProvided)
        Me.gbxAssignmentDetails.Controls.Add(Me.dtpDateReturned)
        Me.gbxAssignmentDetails.Controls.Add(Me.dtpReturnDue)
        Me.gbxAssignmentDetails.Controls.Add(Me.chkDateReturned)
        Me.gbxAssignmentDetails.Controls.Add(Me.lblDateProvided)
        Me.gbxAssignmentDetails.Location = New System.Drawing.Point(324, 13)
        Me.gbxAssignmentDetails.Name = "gbxAssignmentDetails"
        Me.gbxAssignmentDetails.Size = New System.Drawing.Size(212, 122)
        Me.gbxAssignmentDetails.TabIndex = 143
        Me.gbxAssignmentDetails.Text = "Single Resource Assignment Details"
        '
        'chkReturnDue
        '
        Appearance40.TextHAlignAsString = "Right"
        Me.chkReturnDue.Appearance = Appearance40
        Me.chkReturnDue.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkReturnDue.Location = New System.Drawing.Point(13, 54)
        Me.chkReturnDue.Name = "chkReturnDue"
        Me.chkReturnDue.Size = New System.Drawing.Size(93, 23)
        Me.chkReturnDue.TabIndex = 135
        Me.chkReturnDue.Text = "Return Due:"
        UltraToolTipInfo34.ToolTipTextFormatted = "If there is a teacher<br/>associated with this hire " & _
    "<br/>or loan, tick the box and  <br/>select a teacher from <br/>the list.<br/>"
        UltraToolTipInfo34.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkReturnDue, UltraToolTipInfo34)
        '
        'dtpProvided
        '
        Me.dtpProvided.DateTime = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtpProvided.Location = New System.Drawing.Point(112, 25)
        Me.dtpProvided.Name = "dtpProvided"
        Me.dtpProvided.Size = New System.Drawing.Size(87, 21)
        Me.dtpProvided.TabIndex = 131
        UltraToolTipInfo46.ToolTipTextFormatted = "Enter the date on which<br/>the hire agreement was<br/>signed.<br/>"
        UltraToolTipInfo46.ToolTipTitle = "Hire Agreement Signed"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpProvided, UltraToolTipInfo46)
        Me.dtpProvided.Value = Nothing
        '
        'dtpDateReturned
        '
        Me.dtpDateReturned.DateTime = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtpDateReturned.Location = New System.Drawing.Point(112, 83)
        Me.dtpDateReturned.Name = "dtpDateReturned"
        Me.dtpDateReturned.Size = New System.Drawing.Size(87, 21)
        Me.dtpDateReturned.TabIndex = 140
        UltraToolTipInfo17.ToolTipTextFormatted = "If the hire or loan will <br/>terminate on a specif" & _
    "ied<br/>date, enter the date here.<br/>"
        UltraToolTipInfo17.ToolTipTitle = "Termination Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDateReturned, UltraToolTipInfo17)
        Me.dtpDateReturned.Value = Nothing
        Me.dtpDateReturned.Visible = False
        '
        'dtpReturnDue
        '
        Me.dtpReturnDue.DateTime = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtpReturnDue.Location = New System.Drawing.Point(112, 54)
        Me.dtpReturnDue.Name = "dtpReturnDue"
        Me.dtpReturnDue.Size = New System.Drawing.Size(87, 21)
        Me.dtpReturnDue.TabIndex = 102
        UltraToolTipInfo18.ToolTipTextFormatted = "If the hire or loan will <br/>terminate on a specif" & _
    "ied<br/>date, enter the date here.<br/>"
        UltraToolTipInfo18.ToolTipTitle = "Termination Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpReturnDue, UltraToolTipInfo18)
        Me.dtpReturnDue.Value = Nothing
        Me.dtpReturnDue.Visible = False
        '
        'chkDateReturned
        '
        Appearance41.TextHAlignAsString = "Right"
        Me.chkDateReturned.Appearance = Appearance41
        Me.chkDateReturned.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDateReturned.Location = New System.Drawing.Point(13, 83)
        Me.chkDateReturned.Name = "chkDateReturned"
        Me.chkDateReturned.Size = New System.Drawing.Size(93, 23)
        Me.chkDateReturned.TabIndex = 141
        Me.chkDateReturned.Text = "Returned:"
        UltraToolTipInfo8.ToolTipTextFormatted = "If there is a teacher<br/>associated with this hire " & _
    "<br/>or loan, tick the box and  <br/>select a teacher from <br/>the list.<br/>"
        UltraToolTipInfo8.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDateReturned, UltraToolTipInfo8)
        '
        'lblDateProvided
        '
        Appearance42.TextHAlignAsString = "Right"
        Appearance42.TextVAlignAsString = "Middle"
        Me.lblDateProvided.Appearance = Appearance42
        Me.lblDateProvided.Location = New System.Drawing.Point(6, 25)
        Me.lblDateProvided.Name = "lblDateProvided"
        Me.lblDateProvided.Size = New System.Drawing.Size(100, 23)
        Me.lblDateProvided.TabIndex = 142
        Me.lblDateProvided.Text = "Provided:"
        '
        'gbxResourceDetails
        '
        Me.gbxResourceDetails.Controls.Add(Me.txtResourceType)
        Me.gbxResourceDetails.Controls.Add(Me.txtResourceSerialNo)
        Me.gbxResourceDetails.Controls.Add(Me.txtResourceRefID)
        Me.gbxResourceDetails.Controls.Add(Me.lblSerialNo)
        Me.gbxResourceDetails.Controls.Add(Me.lblRefID)
        Me.gbxResourceDetails.Controls.Add(Me.lblResourceType)
        Me.gbxResourceDetails.Location = New System.Drawing.Point(12, 13)
        Me.gbxResourceDetails.Name = "gbxResourceDetails"
        Me.gbxResourceDetails.Size = New System.Drawing.Size(293, 122)
        Me.gbxResourceDetails.TabIndex = 1
        Me.gbxResourceDetails.Text = "Resource Details"
        '
        'txtResourceType
        '
        Me.txtResourceType.Location = New System.Drawing.Point(108, 24)
        Me.txtResourceType.Name = "txtResourceType"
        Me.txtResourceType.ReadOnly = True
        Me.txtResourceType.Size = New System.Drawing.Size(169, 21)
        Me.txtResourceType.TabIndex = 153
        '
        'txtResourceSerialNo
        '
        Me.txtResourceSerialNo.Location = New System.Drawing.Point(108, 53)
        Me.txtResourceSerialNo.Name = "txtResourceSerialNo"
        Me.txtResourceSerialNo.ReadOnly = True
        Me.txtResourceSerialNo.Size = New System.Drawing.Size(169, 21)
        Me.txtResourceSerialNo.TabIndex = 149
        '
        'txtResourceRefID
        '
        Me.txtResourceRefID.Location = New System.Drawing.Point(108, 82)
        Me.txtResourceRefID.Name = "txtResourceRefID"
        Me.txtResourceRefID.ReadOnly = True
        Me.txtResourceRefID.Size = New System.Drawing.Size(169, 21)
        Me.txtResourceRefID.TabIndex = 150
        '
        'lblSerialNo
        '
        Appearance43.TextHAlignAsString = "Right"
        Me.lblSerialNo.Appearance = Appearance43
        Me.lblSerialNo.Location = New System.Drawing.Point(17, 57)
        Me.lblSerialNo.Name = "lblSerialNo"
        Me.lblSerialNo.Size = New System.Drawing.Size(85, 23)
        Me.lblSerialNo.TabIndex = 143
        Me.lblSerialNo.Text = "Serial No:"
        '
        'lblRefID
        '
        Appearance44.TextHAlignAsString = "Right"
        Me.lblRefID.Appearance = Appearance44
        Me.lblRefID.Location = New System.Drawing.Point(17, 86)
        Me.lblRefID.Name = "lblRefID"
        Me.lblRefID.Size = New System.Drawing.Size(85, 23)
        Me.lblRefID.TabIndex = 145
        Me.lblRefID.Text = "Ref ID:"
        '
        'lblResourceType
        '
        Appearance45.TextHAlignAsString = "Right"
        Me.lblResourceType.Appearance = Appearance45
        Me.lblResourceType.Location = New System.Drawing.Point(17, 28)
        Me.lblResourceType.Name = "lblResourceType"
        Me.lblResourceType.Size = New System.Drawing.Size(85, 23)
        Me.lblResourceType.TabIndex = 147
        Me.lblResourceType.Text = "Resource Type:"
        '
        'frmResourceHireLoan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1089, 846)
        Me.Name = "frmResourceHireLoan"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Resource Hire / Loan"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbResourceHireLoan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.splitPupilPayerSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitPupilPayerSearch.ResumeLayout(False)
        Me.splitResourceRequirement.Panel1.ResumeLayout(False)
        Me.splitResourceRequirement.Panel2.ResumeLayout(False)
        CType(Me.splitResourceRequirement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitResourceRequirement.ResumeLayout(False)
        Me.pnlHireDetails.ClientArea.ResumeLayout(False)
        Me.pnlHireDetails.ClientArea.PerformLayout()
        Me.pnlHireDetails.ResumeLayout(False)
        CType(Me.chkRequirementResourceType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHirer.ResumeLayout(False)
        Me.pnlHirer.PerformLayout()
        CType(Me.cbxHirer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRequirementResourceType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAgreementEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpAgreementEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAgreementSigned, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPrintedAgreement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHireLoanNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAgreementPrinted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpSignedAgreement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpAgreementStarts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxHireDetails.ResumeLayout(False)
        Me.gbxHireDetails.PerformLayout()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxPupilDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPupilDetails.ResumeLayout(False)
        Me.gbxPupilDetails.PerformLayout()
        CType(Me.txtPupilSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxPayerDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPayerDetails.ResumeLayout(False)
        Me.gbxPayerDetails.PerformLayout()
        CType(Me.txtPayerSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVAT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlResourceDetails.ClientArea.ResumeLayout(False)
        Me.pnlResourceDetails.ResumeLayout(False)
        CType(Me.gbxAssignmentDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxAssignmentDetails.ResumeLayout(False)
        Me.gbxAssignmentDetails.PerformLayout()
        CType(Me.chkReturnDue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpProvided, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDateReturned, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReturnDue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDateReturned, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxResourceDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxResourceDetails.ResumeLayout(False)
        Me.gbxResourceDetails.PerformLayout()
        CType(Me.txtResourceType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtResourceSerialNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtResourceRefID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
