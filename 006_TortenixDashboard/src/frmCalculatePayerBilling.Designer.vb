<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalculatePayerBilling
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Include Previously Invoiced Items", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Item Types to include in report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Report Type", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Items to include in report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Calculate Resource Hire Items", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Calculate Tuition Items", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Calculate Tuition Items", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Calculate Resource Hire Items", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Calculate Group Membership Items", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Calculate Subscription Items", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Calculate Sponsorship Items", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Include Subscription Paid Items", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the date range for the billing", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkIncludePrevInv = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.gbxIndividual = New System.Windows.Forms.GroupBox()
        Me.rdoEvents = New System.Windows.Forms.RadioButton()
        Me.rdoResourceHire = New System.Windows.Forms.RadioButton()
        Me.rdoSubscriptions = New System.Windows.Forms.RadioButton()
        Me.rdoSponserships = New System.Windows.Forms.RadioButton()
        Me.rdoGroupMembership = New System.Windows.Forms.RadioButton()
        Me.rdoCentreTuition = New System.Windows.Forms.RadioButton()
        Me.rdoSchoolTuition = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optReportType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbxCombined = New System.Windows.Forms.GroupBox()
        Me.chkEvents = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSchool = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCentre = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkResourceHire = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkGroupMembership = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSubscriptions = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSponsorship = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkIncludeItemsPaidBySubscription = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TortenixBillingType1 = New Tortenix.Dashboard.TortenixBillingType()
        Me.lbWarnings = New System.Windows.Forms.ListBox()
        Me.frmBase_Fill_Panel.SuspendLayout
        CType(Me.InboxControlStyler1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkIncludePrevInv,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.SplitContainer1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SplitContainer1.Panel1.SuspendLayout
        Me.SplitContainer1.Panel2.SuspendLayout
        Me.SplitContainer1.SuspendLayout
        Me.gbxIndividual.SuspendLayout
        Me.GroupBox1.SuspendLayout
        CType(Me.optReportType,System.ComponentModel.ISupportInitialize).BeginInit
        Me.gbxCombined.SuspendLayout
        CType(Me.chkEvents,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkSchool,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkCentre,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkResourceHire,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkGroupMembership,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkSubscriptions,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkSponsorship,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkIncludeItemsPaidBySubscription,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 211)
        Me.frmBase_Fill_Panel.Margin = New System.Windows.Forms.Padding(6, 8, 6, 8)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1274, 522)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel,New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkIncludePrevInv
        '
        Me.chkIncludePrevInv.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePrevInv.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludePrevInv.Location = New System.Drawing.Point(213, 163)
        Me.chkIncludePrevInv.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkIncludePrevInv.Name = "chkIncludePrevInv"
        Me.chkIncludePrevInv.Size = New System.Drawing.Size(351, 23)
        Me.chkIncludePrevInv.TabIndex = 40
        Me.chkIncludePrevInv.Text = "Include Previously Invoiced Items in report"
        UltraToolTipInfo13.ToolTipTextFormatted = "Tick this box to include any previously invoiced items in the report."
        UltraToolTipInfo13.ToolTipTitle = "Include Previously Invoiced Items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludePrevInv, UltraToolTipInfo13)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.gbxIndividual)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.gbxCombined)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkIncludeItemsPaidBySubscription)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TortenixBillingType1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkIncludePrevInv)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel1,New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbWarnings)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel2,New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.Size = New System.Drawing.Size(1274, 522)
        Me.SplitContainer1.SplitterDistance = 275
        Me.SplitContainer1.SplitterWidth = 6
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1,New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.TabIndex = 52
        '
        'gbxIndividual
        '
        Me.gbxIndividual.Controls.Add(Me.rdoEvents)
        Me.gbxIndividual.Controls.Add(Me.rdoResourceHire)
        Me.gbxIndividual.Controls.Add(Me.rdoSubscriptions)
        Me.gbxIndividual.Controls.Add(Me.rdoSponserships)
        Me.gbxIndividual.Controls.Add(Me.rdoGroupMembership)
        Me.gbxIndividual.Controls.Add(Me.rdoCentreTuition)
        Me.gbxIndividual.Controls.Add(Me.rdoSchoolTuition)
        Me.gbxIndividual.Location = New System.Drawing.Point(1041, 14)
        Me.gbxIndividual.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gbxIndividual.Name = "gbxIndividual"
        Me.gbxIndividual.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gbxIndividual.Size = New System.Drawing.Size(231, 272)
        Me.InboxControlStyler1.SetStyleSettings(Me.gbxIndividual,New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.gbxIndividual.TabIndex = 67
        Me.gbxIndividual.TabStop = false
        Me.gbxIndividual.Text = "Select Item Type"
        UltraToolTipInfo9.ToolTipText = "Select Item Types to include in report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxIndividual, UltraToolTipInfo9)
        Me.gbxIndividual.Visible = false
        '
        'rdoEvents
        '
        Me.rdoEvents.AutoSize = true
        Me.rdoEvents.Location = New System.Drawing.Point(9, 231)
        Me.rdoEvents.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rdoEvents.Name = "rdoEvents"
        Me.rdoEvents.Size = New System.Drawing.Size(83, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoEvents,New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEvents.TabIndex = 6
        Me.rdoEvents.Text = "Events"
        Me.rdoEvents.UseVisualStyleBackColor = true
        '
        'rdoResourceHire
        '
        Me.rdoResourceHire.AutoSize = true
        Me.rdoResourceHire.Location = New System.Drawing.Point(9, 198)
        Me.rdoResourceHire.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rdoResourceHire.Name = "rdoResourceHire"
        Me.rdoResourceHire.Size = New System.Drawing.Size(136, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoResourceHire,New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoResourceHire.TabIndex = 5
        Me.rdoResourceHire.Text = "Resource Hire"
        Me.rdoResourceHire.UseVisualStyleBackColor = true
        '
        'rdoSubscriptions
        '
        Me.rdoSubscriptions.AutoSize = true
        Me.rdoSubscriptions.Location = New System.Drawing.Point(9, 163)
        Me.rdoSubscriptions.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rdoSubscriptions.Name = "rdoSubscriptions"
        Me.rdoSubscriptions.Size = New System.Drawing.Size(130, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSubscriptions,New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSubscriptions.TabIndex = 4
        Me.rdoSubscriptions.Text = "Subscriptions"
        Me.rdoSubscriptions.UseVisualStyleBackColor = true
        '
        'rdoSponserships
        '
        Me.rdoSponserships.AutoSize = true
        Me.rdoSponserships.Location = New System.Drawing.Point(9, 128)
        Me.rdoSponserships.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rdoSponserships.Name = "rdoSponserships"
        Me.rdoSponserships.Size = New System.Drawing.Size(131, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSponserships,New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSponserships.TabIndex = 3
        Me.rdoSponserships.Text = "Sponsorships"
        Me.rdoSponserships.UseVisualStyleBackColor = true
        '
        'rdoGroupMembership
        '
        Me.rdoGroupMembership.AutoSize = true
        Me.rdoGroupMembership.Location = New System.Drawing.Point(9, 95)
        Me.rdoGroupMembership.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rdoGroupMembership.Name = "rdoGroupMembership"
        Me.rdoGroupMembership.Size = New System.Drawing.Size(170, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoGroupMembership,New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroupMembership.TabIndex = 2
        Me.rdoGroupMembership.Text = "Group Membership"
        Me.rdoGroupMembership.UseVisualStyleBackColor = true
        '
        'rdoCentreTuition
        '
        Me.rdoCentreTuition.AutoSize = true
        Me.rdoCentreTuition.Location = New System.Drawing.Point(9, 62)
        Me.rdoCentreTuition.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rdoCentreTuition.Name = "rdoCentreTuition"
        Me.rdoCentreTuition.Size = New System.Drawing.Size(133, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentreTuition,New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentreTuition.TabIndex = 1
        Me.rdoCentreTuition.Text = "Centre Tuition"
        Me.rdoCentreTuition.UseVisualStyleBackColor = true
        '
        'rdoSchoolTuition
        '
        Me.rdoSchoolTuition.AutoSize = true
        Me.rdoSchoolTuition.Checked = true
        Me.rdoSchoolTuition.Location = New System.Drawing.Point(9, 26)
        Me.rdoSchoolTuition.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rdoSchoolTuition.Name = "rdoSchoolTuition"
        Me.rdoSchoolTuition.Size = New System.Drawing.Size(134, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSchoolTuition,New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSchoolTuition.TabIndex = 0
        Me.rdoSchoolTuition.TabStop = true
        Me.rdoSchoolTuition.Text = "School Tuition"
        Me.rdoSchoolTuition.UseVisualStyleBackColor = true
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optReportType)
        Me.GroupBox1.Location = New System.Drawing.Point(604, 14)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Size = New System.Drawing.Size(186, 154)
        Me.InboxControlStyler1.SetStyleSettings(Me.GroupBox1,New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.GroupBox1.TabIndex = 66
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Report Type"
        '
        'optReportType
        '
        Me.optReportType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optReportType.CheckedIndex = 0
        ValueListItem1.DataValue = "C"
        ValueListItem1.DisplayText = "Combined Report"
        ValueListItem2.DataValue = "I"
        ValueListItem2.DisplayText = "Individual Report"
        Me.optReportType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optReportType.ItemSpacingVertical = 5
        Me.optReportType.Location = New System.Drawing.Point(10, 31)
        Me.optReportType.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.optReportType.Name = "optReportType"
        Me.optReportType.Size = New System.Drawing.Size(166, 78)
        Me.optReportType.TabIndex = 0
        Me.optReportType.Text = "Combined Report"
        UltraToolTipInfo1.ToolTipText = "Select Report Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optReportType, UltraToolTipInfo1)
        '
        'gbxCombined
        '
        Me.gbxCombined.Controls.Add(Me.chkEvents)
        Me.gbxCombined.Controls.Add(Me.chkSchool)
        Me.gbxCombined.Controls.Add(Me.chkCentre)
        Me.gbxCombined.Controls.Add(Me.chkResourceHire)
        Me.gbxCombined.Controls.Add(Me.chkGroupMembership)
        Me.gbxCombined.Controls.Add(Me.chkSubscriptions)
        Me.gbxCombined.Controls.Add(Me.chkSponsorship)
        Me.gbxCombined.Location = New System.Drawing.Point(801, 14)
        Me.gbxCombined.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gbxCombined.Name = "gbxCombined"
        Me.gbxCombined.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gbxCombined.Size = New System.Drawing.Size(231, 272)
        Me.InboxControlStyler1.SetStyleSettings(Me.gbxCombined,New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.gbxCombined.TabIndex = 66
        Me.gbxCombined.TabStop = false
        Me.gbxCombined.Text = "Select Items to Include"
        UltraToolTipInfo3.ToolTipText = "Select Items to include in report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxCombined, UltraToolTipInfo3)
        '
        'chkEvents
        '
        Me.chkEvents.BackColor = System.Drawing.Color.Transparent
        Me.chkEvents.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEvents.Checked = true
        Me.chkEvents.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEvents.Location = New System.Drawing.Point(15, 232)
        Me.chkEvents.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkEvents.Name = "chkEvents"
        Me.chkEvents.Size = New System.Drawing.Size(188, 25)
        Me.chkEvents.TabIndex = 66
        Me.chkEvents.Text = "Events"
        UltraToolTipInfo5.ToolTipTextFormatted = "Tick this box it you want to calculate<br/>Resource Hires."
        UltraToolTipInfo5.ToolTipTitle = "Calculate Resource Hire Items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkEvents, UltraToolTipInfo5)
        '
        'chkSchool
        '
        Me.chkSchool.BackColor = System.Drawing.Color.Transparent
        Me.chkSchool.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSchool.Checked = true
        Me.chkSchool.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSchool.Location = New System.Drawing.Point(15, 29)
        Me.chkSchool.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkSchool.Name = "chkSchool"
        Me.chkSchool.Size = New System.Drawing.Size(188, 25)
        Me.chkSchool.TabIndex = 65
        Me.chkSchool.Text = "School Tuition"
        UltraToolTipInfo6.ToolTipTextFormatted = "Tick this box it you want to calculate<br/>the payer billed tuition."
        UltraToolTipInfo6.ToolTipTitle = "Calculate Tuition Items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchool, UltraToolTipInfo6)
        '
        'chkCentre
        '
        Me.chkCentre.BackColor = System.Drawing.Color.Transparent
        Me.chkCentre.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCentre.Checked = true
        Me.chkCentre.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCentre.Location = New System.Drawing.Point(15, 63)
        Me.chkCentre.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkCentre.Name = "chkCentre"
        Me.chkCentre.Size = New System.Drawing.Size(188, 25)
        Me.chkCentre.TabIndex = 60
        Me.chkCentre.Text = "Music Centre Tuition"
        UltraToolTipInfo7.ToolTipTextFormatted = "Tick this box it you want to calculate<br/>the payer billed tuition."
        UltraToolTipInfo7.ToolTipTitle = "Calculate Tuition Items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCentre, UltraToolTipInfo7)
        '
        'chkResourceHire
        '
        Me.chkResourceHire.BackColor = System.Drawing.Color.Transparent
        Me.chkResourceHire.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkResourceHire.Checked = true
        Me.chkResourceHire.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkResourceHire.Location = New System.Drawing.Point(15, 198)
        Me.chkResourceHire.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkResourceHire.Name = "chkResourceHire"
        Me.chkResourceHire.Size = New System.Drawing.Size(188, 25)
        Me.chkResourceHire.TabIndex = 64
        Me.chkResourceHire.Text = "Resource Hire"
        UltraToolTipInfo8.ToolTipTextFormatted = "Tick this box it you want to calculate<br/>Resource Hires."
        UltraToolTipInfo8.ToolTipTitle = "Calculate Resource Hire Items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkResourceHire, UltraToolTipInfo8)
        '
        'chkGroupMembership
        '
        Me.chkGroupMembership.BackColor = System.Drawing.Color.Transparent
        Me.chkGroupMembership.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkGroupMembership.Checked = true
        Me.chkGroupMembership.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGroupMembership.Location = New System.Drawing.Point(15, 97)
        Me.chkGroupMembership.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkGroupMembership.Name = "chkGroupMembership"
        Me.chkGroupMembership.Size = New System.Drawing.Size(188, 25)
        Me.chkGroupMembership.TabIndex = 61
        Me.chkGroupMembership.Text = "Group Membership"
        UltraToolTipInfo15.ToolTipTextFormatted = "Tick this box it you want to calculate<br/>Group Memberships."
        UltraToolTipInfo15.ToolTipTitle = "Calculate Group Membership Items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkGroupMembership, UltraToolTipInfo15)
        '
        'chkSubscriptions
        '
        Me.chkSubscriptions.BackColor = System.Drawing.Color.Transparent
        Me.chkSubscriptions.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSubscriptions.Checked = true
        Me.chkSubscriptions.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSubscriptions.Location = New System.Drawing.Point(15, 165)
        Me.chkSubscriptions.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkSubscriptions.Name = "chkSubscriptions"
        Me.chkSubscriptions.Size = New System.Drawing.Size(188, 25)
        Me.chkSubscriptions.TabIndex = 63
        Me.chkSubscriptions.Text = "Subscription"
        UltraToolTipInfo14.ToolTipTextFormatted = "Tick this box it you want to calculate<br/>Subscirption Items.<br/>"
        UltraToolTipInfo14.ToolTipTitle = "Calculate Subscription Items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSubscriptions, UltraToolTipInfo14)
        '
        'chkSponsorship
        '
        Me.chkSponsorship.BackColor = System.Drawing.Color.Transparent
        Me.chkSponsorship.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSponsorship.Checked = true
        Me.chkSponsorship.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSponsorship.Location = New System.Drawing.Point(15, 131)
        Me.chkSponsorship.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkSponsorship.Name = "chkSponsorship"
        Me.chkSponsorship.Size = New System.Drawing.Size(188, 25)
        Me.chkSponsorship.TabIndex = 62
        Me.chkSponsorship.Text = "Sponsorship"
        UltraToolTipInfo12.ToolTipTextFormatted = "Tick this box it you want to calculate<br/>Sponsorships.<br/>"
        UltraToolTipInfo12.ToolTipTitle = "Calculate Sponsorship Items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSponsorship, UltraToolTipInfo12)
        '
        'chkIncludeItemsPaidBySubscription
        '
        Me.chkIncludeItemsPaidBySubscription.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeItemsPaidBySubscription.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeItemsPaidBySubscription.Location = New System.Drawing.Point(213, 202)
        Me.chkIncludeItemsPaidBySubscription.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkIncludeItemsPaidBySubscription.Name = "chkIncludeItemsPaidBySubscription"
        Me.chkIncludeItemsPaidBySubscription.Size = New System.Drawing.Size(300, 25)
        Me.chkIncludeItemsPaidBySubscription.TabIndex = 58
        Me.chkIncludeItemsPaidBySubscription.Text = "Include Subscription Paid Items"
        UltraToolTipInfo4.ToolTipTextFormatted = "Tick this box it you want the report to include items<br/>whos fee is covered by a"& _ 
    " subscription i.e. their fee<br/>is zero.<br/>"
        UltraToolTipInfo4.ToolTipTitle = "Include Subscription Paid Items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeItemsPaidBySubscription, UltraToolTipInfo4)
        '
        'TortenixBillingType1
        '
        Me.TortenixBillingType1.ActivityPlan = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.AdhocActivityPlanRequired = true
        Me.TortenixBillingType1.AdhocDateRangeRequired = false
        Me.TortenixBillingType1.AdhocYear = 0
        Me.TortenixBillingType1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixBillingType1.BillingPeriod = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.BillingPeriodType = "T"
        Me.TortenixBillingType1.BillingType = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.Location = New System.Drawing.Point(27, 12)
        Me.TortenixBillingType1.Margin = New System.Windows.Forms.Padding(6, 8, 6, 8)
        Me.TortenixBillingType1.Name = "TortenixBillingType1"
        Me.TortenixBillingType1.PeriodYear = 0
        Me.TortenixBillingType1.Size = New System.Drawing.Size(470, 123)
        Me.TortenixBillingType1.TabIndex = 53
        UltraToolTipInfo2.ToolTipText = "Select the date range for the billing"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixBillingType1, UltraToolTipInfo2)
        '
        'lbWarnings
        '
        Me.lbWarnings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbWarnings.HorizontalScrollbar = true
        Me.lbWarnings.ItemHeight = 20
        Me.lbWarnings.Location = New System.Drawing.Point(0, 0)
        Me.lbWarnings.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.lbWarnings.Name = "lbWarnings"
        Me.lbWarnings.Size = New System.Drawing.Size(1274, 241)
        Me.InboxControlStyler1.SetStyleSettings(Me.lbWarnings,New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lbWarnings.TabIndex = 38
        Me.lbWarnings.Visible = false
        '
        'frmCalculatePayerBilling
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9!, 20!)
        Me.ClientSize = New System.Drawing.Size(1274, 771)
        Me.Margin = New System.Windows.Forms.Padding(9, 12, 9, 12)
        Me.Name = "frmCalculatePayerBilling"
        Me.InboxControlStyler1.SetStyleSettings(Me,New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Calculate Parental Billing"
        Me.frmBase_Fill_Panel.ResumeLayout(false)
        CType(Me.InboxControlStyler1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkIncludePrevInv,System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer1.Panel1.ResumeLayout(false)
        Me.SplitContainer1.Panel2.ResumeLayout(false)
        CType(Me.SplitContainer1,System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer1.ResumeLayout(false)
        Me.gbxIndividual.ResumeLayout(false)
        Me.gbxIndividual.PerformLayout
        Me.GroupBox1.ResumeLayout(false)
        CType(Me.optReportType,System.ComponentModel.ISupportInitialize).EndInit
        Me.gbxCombined.ResumeLayout(false)
        CType(Me.chkEvents,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkSchool,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkCentre,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkResourceHire,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkGroupMembership,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkSubscriptions,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkSponsorship,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkIncludeItemsPaidBySubscription,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents chkIncludePrevInv As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lbWarnings As System.Windows.Forms.ListBox
    Friend WithEvents TortenixBillingType1 As TortenixBillingType
    Friend WithEvents chkIncludeItemsPaidBySubscription As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkGroupMembership As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkCentre As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSubscriptions As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSponsorship As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkResourceHire As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSchool As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents gbxIndividual As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optReportType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents gbxCombined As System.Windows.Forms.GroupBox
    Friend WithEvents rdoResourceHire As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSubscriptions As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSponserships As System.Windows.Forms.RadioButton
    Friend WithEvents rdoGroupMembership As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCentreTuition As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSchoolTuition As System.Windows.Forms.RadioButton
    Friend WithEvents rdoEvents As System.Windows.Forms.RadioButton
    Friend WithEvents chkEvents As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
