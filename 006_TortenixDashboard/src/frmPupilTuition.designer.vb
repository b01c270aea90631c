<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPupilTuition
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkTuitionRemission As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtPayerAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPayerName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPupilAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPupilName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblActivityRate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblStartDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAssessment As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSubject As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAcademicYear As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblGroup As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxTuitionRemission As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxSubject As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxAssessment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxSubsidy As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkSubsidy As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblActivityPlan As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbxTuition As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cbxActivityPlan As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dtpStartDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblProvisionValue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAcademicYearValue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCustomer As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLessonType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optLessonType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents pnlPayer As System.Windows.Forms.Panel
    Friend WithEvents cbxCustomer As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblProvisionType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents btnFindPupil As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnFindPayer As Infragistics.Win.Misc.UltraButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Start Assessment", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Start Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Payer's name and address.", Infragistics.Win.ToolTipImage.[Default], "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Payer's name and address.", Infragistics.Win.ToolTipImage.[Default], "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Subject", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant group", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Subject", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Start Assessment", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Subsidy", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPupilTuition))
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Subsidy", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Activity Plan", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick box to include a coach route and enter coach route details through menus", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Start Assessment", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant tuition time", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick box to specify the time of tuition", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the duration of tuition in minutes", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Lesson Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Lesson Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Start Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Activity Plan", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Find Pupil", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if an audition is required", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter relevant course grade", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter relevant years in tuition on course", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblAssessment = New Infragistics.Win.Misc.UltraLabel()
        Me.lblActivityRate = New Infragistics.Win.Misc.UltraLabel()
        Me.chkTuitionRemission = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblStartDate = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPayerAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPayerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPupilAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPupilName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblSubject = New Infragistics.Win.Misc.UltraLabel()
        Me.lblAcademicYear = New Infragistics.Win.Misc.UltraLabel()
        Me.lblGroup = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxTuitionRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSubject = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxAssessment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSubsidy = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkSubsidy = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblActivityPlan = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxTuition = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TortenixCoachRoute1 = New TortenixCoachRoute()
        Me.lblDuration = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpStartTime = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkTime = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtDuration = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblProvisionValue = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblProvisionType = New Infragistics.Win.Misc.UltraLabel()
        Me.lblAcademicYearValue = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxCustomer = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.optLessonType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblLessonType = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCustomer = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpStartDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cbxActivityPlan = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.pnlPayer = New System.Windows.Forms.Panel()
        Me.btnFindPayer = New Infragistics.Win.Misc.UltraButton()
        Me.btnFindPupil = New Infragistics.Win.Misc.UltraButton()
        Me.gbxCourse = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkUnaccompaniedLeaver = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkAuditionRequired = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtStartGrade = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPrevYearsInTuition = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTuitionRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTuitionRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAssessment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxTuition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTuition.SuspendLayout()
        CType(Me.dtpStartTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optLessonType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPayer.SuspendLayout()
        CType(Me.gbxCourse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxCourse.SuspendLayout()
        CType(Me.chkUnaccompaniedLeaver, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAuditionRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartGrade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrevYearsInTuition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxCourse)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnFindPupil)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxTuition)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPupilName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlPayer)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPupilAddress)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(928, 467)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblAssessment
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblAssessment.Appearance = Appearance1
        Me.lblAssessment.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAssessment.Location = New System.Drawing.Point(18, 163)
        Me.lblAssessment.Name = "lblAssessment"
        Me.lblAssessment.Size = New System.Drawing.Size(99, 16)
        Me.lblAssessment.TabIndex = 56
        Me.lblAssessment.Text = "Start Assessment:"
        UltraToolTipInfo1.ToolTipTextFormatted = "The current assessment <br/>level of the pupil.<br/>"
        UltraToolTipInfo1.ToolTipTitle = "Start Assessment"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblAssessment, UltraToolTipInfo1)
        '
        'lblActivityRate
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblActivityRate.Appearance = Appearance2
        Me.lblActivityRate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblActivityRate.Location = New System.Drawing.Point(315, 135)
        Me.lblActivityRate.Name = "lblActivityRate"
        Me.lblActivityRate.Size = New System.Drawing.Size(87, 16)
        Me.lblActivityRate.TabIndex = 68
        Me.lblActivityRate.Text = "Charge:"
        UltraToolTipInfo2.ToolTipTextFormatted = "Select a charge."
        UltraToolTipInfo2.ToolTipTitle = "Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblActivityRate, UltraToolTipInfo2)
        '
        'chkTuitionRemission
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.chkTuitionRemission.Appearance = Appearance3
        Me.chkTuitionRemission.BackColor = System.Drawing.Color.Transparent
        Me.chkTuitionRemission.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTuitionRemission.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTuitionRemission.Location = New System.Drawing.Point(322, 162)
        Me.chkTuitionRemission.Name = "chkTuitionRemission"
        Me.chkTuitionRemission.Size = New System.Drawing.Size(80, 18)
        Me.chkTuitionRemission.TabIndex = 6
        Me.chkTuitionRemission.Text = "Remission"
        UltraToolTipInfo3.ToolTipTextFormatted = "If this pupil is to receive<br/>a remission, tick the box<br/>and select a remisison<br/>fromt the list.<br/>"
        UltraToolTipInfo3.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTuitionRemission, UltraToolTipInfo3)
        '
        'lblStartDate
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.lblStartDate.Appearance = Appearance4
        Me.lblStartDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblStartDate.Location = New System.Drawing.Point(44, 57)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(72, 16)
        Me.lblStartDate.TabIndex = 29
        Me.lblStartDate.Text = "Start Date:"
        UltraToolTipInfo4.ToolTipTextFormatted = "The date on which the<br/>pupil will begin lessons."
        UltraToolTipInfo4.ToolTipTitle = "Start Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblStartDate, UltraToolTipInfo4)
        '
        'txtPayerAddress
        '
        Appearance5.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Appearance = Appearance5
        Me.txtPayerAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Location = New System.Drawing.Point(14, 48)
        Me.txtPayerAddress.Multiline = True
        Me.txtPayerAddress.Name = "txtPayerAddress"
        Me.txtPayerAddress.ReadOnly = True
        Me.txtPayerAddress.Size = New System.Drawing.Size(184, 89)
        Me.txtPayerAddress.TabIndex = 23
        Me.txtPayerAddress.TabStop = False
        UltraToolTipInfo5.ToolTipText = "Payer's name and address."
        UltraToolTipInfo5.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerAddress, UltraToolTipInfo5)
        '
        'txtPayerName
        '
        Appearance6.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Appearance = Appearance6
        Me.txtPayerName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Location = New System.Drawing.Point(14, 28)
        Me.txtPayerName.Name = "txtPayerName"
        Me.txtPayerName.ReadOnly = True
        Me.txtPayerName.Size = New System.Drawing.Size(184, 21)
        Me.txtPayerName.TabIndex = 22
        Me.txtPayerName.TabStop = False
        UltraToolTipInfo6.ToolTipText = "Payer's name and address."
        UltraToolTipInfo6.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerName, UltraToolTipInfo6)
        '
        'txtPupilAddress
        '
        Appearance7.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Appearance = Appearance7
        Me.txtPupilAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Location = New System.Drawing.Point(17, 65)
        Me.txtPupilAddress.Multiline = True
        Me.txtPupilAddress.Name = "txtPupilAddress"
        Me.txtPupilAddress.ReadOnly = True
        Me.txtPupilAddress.Size = New System.Drawing.Size(184, 89)
        Me.txtPupilAddress.TabIndex = 21
        Me.txtPupilAddress.TabStop = False
        UltraToolTipInfo7.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo7.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilAddress, UltraToolTipInfo7)
        '
        'txtPupilName
        '
        Appearance8.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Appearance = Appearance8
        Me.txtPupilName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Location = New System.Drawing.Point(17, 45)
        Me.txtPupilName.Name = "txtPupilName"
        Me.txtPupilName.ReadOnly = True
        Me.txtPupilName.Size = New System.Drawing.Size(184, 21)
        Me.txtPupilName.TabIndex = 20
        Me.txtPupilName.TabStop = False
        UltraToolTipInfo8.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo8.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilName, UltraToolTipInfo8)
        '
        'lblSubject
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.lblSubject.Appearance = Appearance9
        Me.lblSubject.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSubject.Location = New System.Drawing.Point(43, 135)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(72, 16)
        Me.lblSubject.TabIndex = 53
        Me.lblSubject.Text = "Subject:"
        UltraToolTipInfo9.ToolTipTextFormatted = "The subject the pupil<br/>will be studying. (This<br/>is populated from your<br/>list of Subjects - under<br/>the Activities menu).<br/>"
        UltraToolTipInfo9.ToolTipTitle = "Subject"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblSubject, UltraToolTipInfo9)
        '
        'lblAcademicYear
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.lblAcademicYear.Appearance = Appearance10
        Me.lblAcademicYear.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAcademicYear.Location = New System.Drawing.Point(30, 109)
        Me.lblAcademicYear.Name = "lblAcademicYear"
        Me.lblAcademicYear.Size = New System.Drawing.Size(85, 16)
        Me.lblAcademicYear.TabIndex = 114
        Me.lblAcademicYear.Text = "Academic Year:"
        '
        'lblGroup
        '
        Appearance11.TextHAlignAsString = "Right"
        Me.lblGroup.Appearance = Appearance11
        Me.lblGroup.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblGroup.Location = New System.Drawing.Point(352, 81)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(48, 16)
        Me.lblGroup.TabIndex = 121
        Me.lblGroup.Text = "Group:"
        Me.lblGroup.Visible = False
        '
        'cbxGroup
        '
        Me.cbxGroup.LimitToList = True
        Me.cbxGroup.Location = New System.Drawing.Point(408, 75)
        Me.cbxGroup.Name = "cbxGroup"
        Me.cbxGroup.Size = New System.Drawing.Size(248, 22)
        Me.cbxGroup.TabIndex = 1
        UltraToolTipInfo10.ToolTipText = "Select the relevant group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxGroup, UltraToolTipInfo10)
        Me.cbxGroup.Visible = False
        '
        'cbxTuitionRemission
        '
        Me.cbxTuitionRemission.LimitToList = True
        Me.cbxTuitionRemission.Location = New System.Drawing.Point(408, 158)
        Me.cbxTuitionRemission.Name = "cbxTuitionRemission"
        Me.cbxTuitionRemission.Size = New System.Drawing.Size(248, 22)
        Me.cbxTuitionRemission.TabIndex = 7
        UltraToolTipInfo11.ToolTipTextFormatted = "If this pupil is to receive<br/>a remission, tick the box<br/>and select a remisison<br/>fromt the list.<br/>"
        UltraToolTipInfo11.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTuitionRemission, UltraToolTipInfo11)
        Me.cbxTuitionRemission.Visible = False
        '
        'cbxSubject
        '
        Me.cbxSubject.LimitToList = True
        Me.cbxSubject.Location = New System.Drawing.Point(121, 129)
        Me.cbxSubject.Name = "cbxSubject"
        Me.cbxSubject.Size = New System.Drawing.Size(184, 22)
        Me.cbxSubject.TabIndex = 8
        UltraToolTipInfo12.ToolTipTextFormatted = "The subject the pupil<br/>will be studying. (This<br/>is populated from your<br/>list of Subjects - under<br/>the Activities menu).<br/>"
        UltraToolTipInfo12.ToolTipTitle = "Subject"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSubject, UltraToolTipInfo12)
        '
        'cbxAssessment
        '
        Me.cbxAssessment.LimitToList = True
        Me.cbxAssessment.Location = New System.Drawing.Point(121, 157)
        Me.cbxAssessment.Name = "cbxAssessment"
        Me.cbxAssessment.Size = New System.Drawing.Size(184, 22)
        Me.cbxAssessment.TabIndex = 11
        UltraToolTipInfo13.ToolTipTextFormatted = "The current assessment <br/>level of the pupil.<br/>"
        UltraToolTipInfo13.ToolTipTitle = "Start Assessment"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxAssessment, UltraToolTipInfo13)
        '
        'cbxSubsidy
        '
        Me.cbxSubsidy.LimitToList = True
        Me.cbxSubsidy.Location = New System.Drawing.Point(408, 186)
        Me.cbxSubsidy.Name = "cbxSubsidy"
        Me.cbxSubsidy.Size = New System.Drawing.Size(248, 22)
        Me.cbxSubsidy.TabIndex = 10
        UltraToolTipInfo14.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo16.ToolTipTextFormatted")
        UltraToolTipInfo14.ToolTipTitle = "Subsidy"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSubsidy, UltraToolTipInfo14)
        Me.cbxSubsidy.Visible = False
        '
        'chkSubsidy
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.chkSubsidy.Appearance = Appearance12
        Me.chkSubsidy.BackColor = System.Drawing.Color.Transparent
        Me.chkSubsidy.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSubsidy.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSubsidy.Location = New System.Drawing.Point(322, 188)
        Me.chkSubsidy.Name = "chkSubsidy"
        Me.chkSubsidy.Size = New System.Drawing.Size(80, 20)
        Me.chkSubsidy.TabIndex = 9
        Me.chkSubsidy.Text = "Subsidy"
        UltraToolTipInfo15.ToolTipTitle = "Subsidy"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSubsidy, UltraToolTipInfo15)
        '
        'lblActivityPlan
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.lblActivityPlan.Appearance = Appearance13
        Me.lblActivityPlan.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblActivityPlan.Location = New System.Drawing.Point(44, 86)
        Me.lblActivityPlan.Name = "lblActivityPlan"
        Me.lblActivityPlan.Size = New System.Drawing.Size(73, 16)
        Me.lblActivityPlan.TabIndex = 124
        Me.lblActivityPlan.Text = "Activity Plan:"
        UltraToolTipInfo16.ToolTipTextFormatted = "The Activity Plan into which<br/>you are entering the pupil.<br/>"
        UltraToolTipInfo16.ToolTipTitle = "Activity Plan"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblActivityPlan, UltraToolTipInfo16)
        '
        'gbxTuition
        '
        Me.gbxTuition.Controls.Add(Me.TortenixCoachRoute1)
        Me.gbxTuition.Controls.Add(Me.lblDuration)
        Me.gbxTuition.Controls.Add(Me.dtpStartTime)
        Me.gbxTuition.Controls.Add(Me.chkTime)
        Me.gbxTuition.Controls.Add(Me.txtDuration)
        Me.gbxTuition.Controls.Add(Me.txtNotes)
        Me.gbxTuition.Controls.Add(Me.UltraLabel1)
        Me.gbxTuition.Controls.Add(Me.cbxTuitionRemission)
        Me.gbxTuition.Controls.Add(Me.cbxGroup)
        Me.gbxTuition.Controls.Add(Me.lblProvisionValue)
        Me.gbxTuition.Controls.Add(Me.chkTuitionRemission)
        Me.gbxTuition.Controls.Add(Me.lblAcademicYear)
        Me.gbxTuition.Controls.Add(Me.cbxBillingType)
        Me.gbxTuition.Controls.Add(Me.cbxSubsidy)
        Me.gbxTuition.Controls.Add(Me.chkSubsidy)
        Me.gbxTuition.Controls.Add(Me.lblActivityRate)
        Me.gbxTuition.Controls.Add(Me.lblGroup)
        Me.gbxTuition.Controls.Add(Me.lblProvisionType)
        Me.gbxTuition.Controls.Add(Me.lblAcademicYearValue)
        Me.gbxTuition.Controls.Add(Me.cbxCustomer)
        Me.gbxTuition.Controls.Add(Me.cbxActivityRate)
        Me.gbxTuition.Controls.Add(Me.optLessonType)
        Me.gbxTuition.Controls.Add(Me.lblLessonType)
        Me.gbxTuition.Controls.Add(Me.lblCustomer)
        Me.gbxTuition.Controls.Add(Me.lblAssessment)
        Me.gbxTuition.Controls.Add(Me.cbxAssessment)
        Me.gbxTuition.Controls.Add(Me.dtpStartDate)
        Me.gbxTuition.Controls.Add(Me.cbxActivityPlan)
        Me.gbxTuition.Controls.Add(Me.lblActivityPlan)
        Me.gbxTuition.Controls.Add(Me.lblStartDate)
        Me.gbxTuition.Controls.Add(Me.cbxSubject)
        Me.gbxTuition.Controls.Add(Me.lblSubject)
        Me.gbxTuition.Location = New System.Drawing.Point(220, 11)
        Me.gbxTuition.Name = "gbxTuition"
        Me.gbxTuition.Size = New System.Drawing.Size(692, 296)
        Me.gbxTuition.TabIndex = 130
        Me.gbxTuition.Text = "Tuition"
        '
        'TortenixCoachRoute1
        '
        Me.TortenixCoachRoute1.Location = New System.Drawing.Point(24, 239)
        Me.TortenixCoachRoute1.Name = "TortenixCoachRoute1"
        Me.TortenixCoachRoute1.Size = New System.Drawing.Size(281, 53)
        Me.TortenixCoachRoute1.TabIndex = 169
        UltraToolTipInfo17.ToolTipText = "Tick box to include a coach route and enter coach route details through menus"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixCoachRoute1, UltraToolTipInfo17)
        '
        'lblDuration
        '
        Appearance14.TextHAlignAsString = "Right"
        Me.lblDuration.Appearance = Appearance14
        Me.lblDuration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDuration.Location = New System.Drawing.Point(16, 217)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(99, 16)
        Me.lblDuration.TabIndex = 164
        Me.lblDuration.Text = "Duration:"
        UltraToolTipInfo18.ToolTipTextFormatted = "The current assessment <br/>level of the pupil.<br/>"
        UltraToolTipInfo18.ToolTipTitle = "Start Assessment"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDuration, UltraToolTipInfo18)
        '
        'dtpStartTime
        '
        Me.dtpStartTime.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
        Me.dtpStartTime.Location = New System.Drawing.Point(122, 185)
        Me.dtpStartTime.MaskInput = "{time}"
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.Size = New System.Drawing.Size(64, 21)
        Me.dtpStartTime.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.dtpStartTime.TabIndex = 161
        UltraToolTipInfo19.ToolTipText = "Enter the relevant tuition time"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpStartTime, UltraToolTipInfo19)
        '
        'chkTime
        '
        Appearance15.TextHAlignAsString = "Right"
        Me.chkTime.Appearance = Appearance15
        Me.chkTime.BackColor = System.Drawing.Color.Transparent
        Me.chkTime.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTime.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTime.Location = New System.Drawing.Point(11, 190)
        Me.chkTime.Name = "chkTime"
        Me.chkTime.Size = New System.Drawing.Size(105, 15)
        Me.chkTime.TabIndex = 163
        Me.chkTime.Text = "Time"
        UltraToolTipInfo20.ToolTipText = "Tick box to specify the time of tuition"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTime, UltraToolTipInfo20)
        '
        'txtDuration
        '
        Me.txtDuration.Location = New System.Drawing.Point(122, 212)
        Me.txtDuration.MaskInput = "nnn"
        Me.txtDuration.Name = "txtDuration"
        Me.txtDuration.Size = New System.Drawing.Size(36, 21)
        Me.txtDuration.TabIndex = 160
        UltraToolTipInfo21.ToolTipText = "Enter the duration of tuition in minutes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDuration, UltraToolTipInfo21)
        '
        'txtNotes
        '
        Me.txtNotes.Location = New System.Drawing.Point(408, 217)
        Me.txtNotes.MaxLength = 4000
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(248, 69)
        Me.txtNotes.TabIndex = 157
        UltraToolTipInfo22.ToolTipTextFormatted = "Enter any relevant notes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtNotes, UltraToolTipInfo22)
        '
        'UltraLabel1
        '
        Appearance16.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance16
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Location = New System.Drawing.Point(315, 220)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(87, 16)
        Me.UltraLabel1.TabIndex = 156
        Me.UltraLabel1.Text = "Notes:"
        UltraToolTipInfo23.ToolTipTextFormatted = "Select a Provision Type<br/>for this pupil's lesson.<br/>"
        UltraToolTipInfo23.ToolTipTitle = "Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo23)
        '
        'lblProvisionValue
        '
        Appearance17.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblProvisionValue.Appearance = Appearance17
        Me.lblProvisionValue.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblProvisionValue.Location = New System.Drawing.Point(484, 261)
        Me.lblProvisionValue.Name = "lblProvisionValue"
        Me.lblProvisionValue.Size = New System.Drawing.Size(172, 15)
        Me.lblProvisionValue.TabIndex = 135
        '
        'cbxBillingType
        '
        Me.cbxBillingType.LimitToList = True
        Me.cbxBillingType.Location = New System.Drawing.Point(408, 103)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(248, 22)
        Me.cbxBillingType.TabIndex = 148
        UltraToolTipInfo24.ToolTipTextFormatted = "Select a Billing Type<br/>for this pupil's tuition.<br/>"
        UltraToolTipInfo24.ToolTipTitle = "Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo24)
        '
        'lblProvisionType
        '
        Appearance18.TextHAlignAsString = "Right"
        Me.lblProvisionType.Appearance = Appearance18
        Me.lblProvisionType.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblProvisionType.Location = New System.Drawing.Point(313, 108)
        Me.lblProvisionType.Name = "lblProvisionType"
        Me.lblProvisionType.Size = New System.Drawing.Size(87, 16)
        Me.lblProvisionType.TabIndex = 149
        Me.lblProvisionType.Text = "Billing Type:"
        UltraToolTipInfo25.ToolTipTextFormatted = "Select a Provision Type<br/>for this pupil's lesson.<br/>"
        UltraToolTipInfo25.ToolTipTitle = "Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblProvisionType, UltraToolTipInfo25)
        '
        'lblAcademicYearValue
        '
        Appearance19.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblAcademicYearValue.Appearance = Appearance19
        Me.lblAcademicYearValue.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAcademicYearValue.Location = New System.Drawing.Point(122, 109)
        Me.lblAcademicYearValue.Name = "lblAcademicYearValue"
        Me.lblAcademicYearValue.Size = New System.Drawing.Size(172, 16)
        Me.lblAcademicYearValue.TabIndex = 142
        '
        'cbxCustomer
        '
        Me.cbxCustomer.Location = New System.Drawing.Point(122, 25)
        Me.cbxCustomer.Name = "cbxCustomer"
        Me.cbxCustomer.Size = New System.Drawing.Size(184, 22)
        Me.cbxCustomer.TabIndex = 145
        '
        'cbxActivityRate
        '
        Me.cbxActivityRate.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxActivityRate.LimitToList = True
        Me.cbxActivityRate.Location = New System.Drawing.Point(408, 130)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(248, 22)
        Me.cbxActivityRate.TabIndex = 150
        UltraToolTipInfo26.ToolTipTextFormatted = "Select a charge."
        UltraToolTipInfo26.ToolTipTitle = "Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityRate, UltraToolTipInfo26)
        '
        'optLessonType
        '
        Me.optLessonType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optLessonType.CheckedIndex = 0
        ValueListItem1.DataValue = "I"c
        ValueListItem1.DisplayText = "Individual"
        ValueListItem2.DataValue = "S"c
        ValueListItem2.DisplayText = "Shared"
        ValueListItem3.DataValue = "G"c
        ValueListItem3.DisplayText = "Group"
        ValueListItem4.DataValue = "O"c
        ValueListItem4.DisplayText = "Other"
        Me.optLessonType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.optLessonType.ItemSpacingHorizontal = 4
        Me.optLessonType.ItemSpacingVertical = 6
        Me.optLessonType.Location = New System.Drawing.Point(415, 28)
        Me.optLessonType.Name = "optLessonType"
        Me.optLessonType.Size = New System.Drawing.Size(160, 41)
        Me.optLessonType.TabIndex = 144
        Me.optLessonType.Text = "Individual"
        UltraToolTipInfo27.ToolTipTextFormatted = "Select the relevant lesson type"
        UltraToolTipInfo27.ToolTipTitle = "Lesson Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optLessonType, UltraToolTipInfo27)
        '
        'lblLessonType
        '
        Appearance20.TextHAlignAsString = "Right"
        Me.lblLessonType.Appearance = Appearance20
        Me.lblLessonType.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblLessonType.Location = New System.Drawing.Point(330, 31)
        Me.lblLessonType.Name = "lblLessonType"
        Me.lblLessonType.Size = New System.Drawing.Size(72, 16)
        Me.lblLessonType.TabIndex = 143
        Me.lblLessonType.Text = "Lesson Type:"
        UltraToolTipInfo28.ToolTipTextFormatted = "If this is a group lesson,<br/>select the pupil's group<br/>below.<br/>"
        UltraToolTipInfo28.ToolTipTitle = "Lesson Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLessonType, UltraToolTipInfo28)
        '
        'lblCustomer
        '
        Appearance21.ForeColor = System.Drawing.SystemColors.HotTrack
        Appearance21.TextHAlignAsString = "Right"
        Me.lblCustomer.Appearance = Appearance21
        Me.lblCustomer.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCustomer.Location = New System.Drawing.Point(44, 31)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(72, 16)
        Me.lblCustomer.TabIndex = 142
        '
        'dtpStartDate
        '
        Me.dtpStartDate.Location = New System.Drawing.Point(122, 53)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(184, 21)
        Me.dtpStartDate.TabIndex = 132
        UltraToolTipInfo29.ToolTipTextFormatted = "The date on which the<br/>pupil will begin lessons."
        UltraToolTipInfo29.ToolTipTitle = "Start Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpStartDate, UltraToolTipInfo29)
        '
        'cbxActivityPlan
        '
        Me.cbxActivityPlan.LimitToList = True
        Me.cbxActivityPlan.Location = New System.Drawing.Point(122, 80)
        Me.cbxActivityPlan.Name = "cbxActivityPlan"
        Me.cbxActivityPlan.Size = New System.Drawing.Size(184, 22)
        Me.cbxActivityPlan.TabIndex = 133
        UltraToolTipInfo30.ToolTipTextFormatted = "The Activity Plan into which<br/>you are entering the pupil.<br/>"
        UltraToolTipInfo30.ToolTipTitle = "Activity Plan"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityPlan, UltraToolTipInfo30)
        '
        'pnlPayer
        '
        Me.pnlPayer.Controls.Add(Me.btnFindPayer)
        Me.pnlPayer.Controls.Add(Me.txtPayerName)
        Me.pnlPayer.Controls.Add(Me.txtPayerAddress)
        Me.pnlPayer.Location = New System.Drawing.Point(3, 167)
        Me.pnlPayer.Name = "pnlPayer"
        Me.pnlPayer.Size = New System.Drawing.Size(211, 148)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlPayer, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlPayer.TabIndex = 131
        '
        'btnFindPayer
        '
        Me.btnFindPayer.Location = New System.Drawing.Point(13, 5)
        Me.btnFindPayer.Name = "btnFindPayer"
        Me.btnFindPayer.Size = New System.Drawing.Size(185, 23)
        Me.btnFindPayer.TabIndex = 133
        Me.btnFindPayer.Text = "Find Payer..."
        '
        'btnFindPupil
        '
        Me.btnFindPupil.Location = New System.Drawing.Point(17, 22)
        Me.btnFindPupil.Name = "btnFindPupil"
        Me.btnFindPupil.Size = New System.Drawing.Size(184, 23)
        Me.btnFindPupil.TabIndex = 132
        Me.btnFindPupil.Text = "Find Pupil..."
        UltraToolTipInfo31.ToolTipTitle = "Find Pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPupil, UltraToolTipInfo31)
        '
        'gbxCourse
        '
        Me.gbxCourse.Controls.Add(Me.chkUnaccompaniedLeaver)
        Me.gbxCourse.Controls.Add(Me.UltraLabel7)
        Me.gbxCourse.Controls.Add(Me.chkAuditionRequired)
        Me.gbxCourse.Controls.Add(Me.txtStartGrade)
        Me.gbxCourse.Controls.Add(Me.txtPrevYearsInTuition)
        Me.gbxCourse.Controls.Add(Me.UltraLabel6)
        Me.gbxCourse.Controls.Add(Me.UltraLabel5)
        Me.gbxCourse.Controls.Add(Me.UltraLabel4)
        Me.gbxCourse.Location = New System.Drawing.Point(220, 313)
        Me.gbxCourse.Name = "gbxCourse"
        Me.gbxCourse.Size = New System.Drawing.Size(370, 129)
        Me.gbxCourse.TabIndex = 133
        Me.gbxCourse.Text = "Course Details"
        '
        'chkUnaccompaniedLeaver
        '
        Me.chkUnaccompaniedLeaver.Location = New System.Drawing.Point(151, 97)
        Me.chkUnaccompaniedLeaver.Name = "chkUnaccompaniedLeaver"
        Me.chkUnaccompaniedLeaver.Size = New System.Drawing.Size(15, 20)
        Me.chkUnaccompaniedLeaver.TabIndex = 170
        '
        'UltraLabel7
        '
        Appearance22.TextHAlignAsString = "Right"
        Me.UltraLabel7.Appearance = Appearance22
        Me.UltraLabel7.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel7.Location = New System.Drawing.Point(17, 100)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(127, 17)
        Me.UltraLabel7.TabIndex = 169
        Me.UltraLabel7.Text = "Unaccompanied Leaver:"
        '
        'chkAuditionRequired
        '
        Me.chkAuditionRequired.Location = New System.Drawing.Point(151, 76)
        Me.chkAuditionRequired.Name = "chkAuditionRequired"
        Me.chkAuditionRequired.Size = New System.Drawing.Size(15, 20)
        Me.chkAuditionRequired.TabIndex = 159
        UltraToolTipInfo32.ToolTipText = "Tick if an audition is required"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAuditionRequired, UltraToolTipInfo32)
        '
        'txtStartGrade
        '
        Me.txtStartGrade.AutoSize = False
        Me.txtStartGrade.Location = New System.Drawing.Point(151, 49)
        Me.txtStartGrade.Multiline = True
        Me.txtStartGrade.Name = "txtStartGrade"
        Me.txtStartGrade.Size = New System.Drawing.Size(185, 21)
        Me.txtStartGrade.TabIndex = 158
        UltraToolTipInfo33.ToolTipText = "Enter relevant course grade"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtStartGrade, UltraToolTipInfo33)
        '
        'txtPrevYearsInTuition
        '
        Me.txtPrevYearsInTuition.Location = New System.Drawing.Point(151, 22)
        Me.txtPrevYearsInTuition.MaskInput = "nnn"
        Me.txtPrevYearsInTuition.Name = "txtPrevYearsInTuition"
        Me.txtPrevYearsInTuition.Size = New System.Drawing.Size(34, 21)
        Me.txtPrevYearsInTuition.TabIndex = 33
        UltraToolTipInfo34.ToolTipText = "Enter relevant years in tuition on course"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPrevYearsInTuition, UltraToolTipInfo34)
        '
        'UltraLabel6
        '
        Appearance23.TextHAlignAsString = "Right"
        Me.UltraLabel6.Appearance = Appearance23
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel6.Location = New System.Drawing.Point(39, 78)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(105, 17)
        Me.UltraLabel6.TabIndex = 32
        Me.UltraLabel6.Text = "Audition Required:"
        '
        'UltraLabel5
        '
        Appearance24.TextHAlignAsString = "Right"
        Me.UltraLabel5.Appearance = Appearance24
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Location = New System.Drawing.Point(39, 52)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(105, 17)
        Me.UltraLabel5.TabIndex = 31
        Me.UltraLabel5.Text = "Grade:"
        '
        'UltraLabel4
        '
        Appearance25.TextHAlignAsString = "Right"
        Me.UltraLabel4.Appearance = Appearance25
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Location = New System.Drawing.Point(39, 29)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(105, 17)
        Me.UltraLabel4.TabIndex = 30
        Me.UltraLabel4.Text = "Years in Tuition:"
        '
        'frmPupilTuition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(928, 656)
        Me.Name = "frmPupilTuition"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Pupil Tuition Detail"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTuitionRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTuitionRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAssessment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxTuition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTuition.ResumeLayout(False)
        Me.gbxTuition.PerformLayout()
        CType(Me.dtpStartTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optLessonType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityPlan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPayer.ResumeLayout(False)
        Me.pnlPayer.PerformLayout()
        CType(Me.gbxCourse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxCourse.ResumeLayout(False)
        Me.gbxCourse.PerformLayout()
        CType(Me.chkUnaccompaniedLeaver, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAuditionRequired, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartGrade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrevYearsInTuition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbxCourse As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkAuditionRequired As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtStartGrade As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPrevYearsInTuition As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkUnaccompaniedLeaver As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpStartTime As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents txtDuration As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents chkTime As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblDuration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TortenixCoachRoute1 As TortenixCoachRoute
End Class
