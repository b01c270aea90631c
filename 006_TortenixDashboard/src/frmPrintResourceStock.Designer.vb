<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintResourceStock
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkResourceGroup As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents rdoResourcesinstock As System.Windows.Forms.RadioButton
    Friend WithEvents rdoResourcesbeingrepaired As System.Windows.Forms.RadioButton
    Friend WithEvents rdoResourcesonhiretoteachers As System.Windows.Forms.RadioButton
    Friend WithEvents rdoResourcesonhiretoschools As System.Windows.Forms.RadioButton
    Friend WithEvents rdoResourceonhiretoCentres As System.Windows.Forms.RadioButton
    Friend WithEvents rdoResourcesonhiretoGroups As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAllResources As System.Windows.Forms.RadioButton
    Friend WithEvents rdoResourcespupils As System.Windows.Forms.RadioButton
    Friend WithEvents rdoResourcespupilpaidbyschool As System.Windows.Forms.RadioButton
    Friend WithEvents cbxResourceGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxResourceCategory As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkResourceCategory As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to filter by Resource Group ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show Resources in Stock", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show Resources in Repair", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show Resources paid by a Pupil Payer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show Resources Loaned to Teachers", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show Resources on Loan to Schools", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show Resources on Loan to Groups", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show Resources on Loan to Music Centres", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show All Resources", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show Resources paid for by School", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Resource Group from menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Resource Category from menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to filter by Resource Categories", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Me.chkResourceGroup = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.rdoResourcesinstock = New System.Windows.Forms.RadioButton()
        Me.rdoResourcesbeingrepaired = New System.Windows.Forms.RadioButton()
        Me.rdoResourcespupils = New System.Windows.Forms.RadioButton()
        Me.rdoResourcesonhiretoteachers = New System.Windows.Forms.RadioButton()
        Me.rdoResourcesonhiretoschools = New System.Windows.Forms.RadioButton()
        Me.rdoResourcesonhiretoGroups = New System.Windows.Forms.RadioButton()
        Me.rdoResourceonhiretoCentres = New System.Windows.Forms.RadioButton()
        Me.rdoAllResources = New System.Windows.Forms.RadioButton()
        Me.rdoResourcespupilpaidbyschool = New System.Windows.Forms.RadioButton()
        Me.cbxResourceGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxResourceCategory = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkResourceCategory = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkByLocation = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.gbxFilterBy = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkRepairer = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxRepairer = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.gbxGroupBy = New Infragistics.Win.Misc.UltraGroupBox()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResourceCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkResourceCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkByLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxFilterBy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxFilterBy.SuspendLayout()
        CType(Me.chkRepairer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRepairer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxGroupBy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxGroupBy.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxGroupBy)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxFilterBy)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoResourcesinstock)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoAllResources)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoResourceonhiretoCentres)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoResourcesonhiretoGroups)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoResourcesonhiretoteachers)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoResourcesbeingrepaired)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoResourcespupils)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoResourcespupilpaidbyschool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoResourcesonhiretoschools)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(600, 493)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        '
        'chkResourceGroup
        '
        Me.chkResourceGroup.BackColor = System.Drawing.Color.Transparent
        Me.chkResourceGroup.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkResourceGroup.Location = New System.Drawing.Point(17, 50)
        Me.chkResourceGroup.Name = "chkResourceGroup"
        Me.chkResourceGroup.Size = New System.Drawing.Size(120, 24)
        Me.chkResourceGroup.TabIndex = 25
        Me.chkResourceGroup.Text = "Resource Group"
        UltraToolTipInfo1.ToolTipText = "Tick to filter by Resource Group "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkResourceGroup, UltraToolTipInfo1)
        '
        'rdoResourcesinstock
        '
        Me.rdoResourcesinstock.BackColor = System.Drawing.Color.Transparent
        Me.rdoResourcesinstock.Location = New System.Drawing.Point(74, 18)
        Me.rdoResourcesinstock.Name = "rdoResourcesinstock"
        Me.rdoResourcesinstock.Size = New System.Drawing.Size(144, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoResourcesinstock, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoResourcesinstock.TabIndex = 26
        Me.rdoResourcesinstock.Text = "Resources in stock"
        UltraToolTipInfo2.ToolTipText = "Tick to show Resources in Stock"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoResourcesinstock, UltraToolTipInfo2)
        Me.rdoResourcesinstock.UseVisualStyleBackColor = False
        '
        'rdoResourcesbeingrepaired
        '
        Me.rdoResourcesbeingrepaired.BackColor = System.Drawing.Color.Transparent
        Me.rdoResourcesbeingrepaired.Location = New System.Drawing.Point(74, 48)
        Me.rdoResourcesbeingrepaired.Name = "rdoResourcesbeingrepaired"
        Me.rdoResourcesbeingrepaired.Size = New System.Drawing.Size(167, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoResourcesbeingrepaired, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoResourcesbeingrepaired.TabIndex = 27
        Me.rdoResourcesbeingrepaired.Text = "Resources being repaired"
        UltraToolTipInfo3.ToolTipText = "Tick to show Resources in Repair"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoResourcesbeingrepaired, UltraToolTipInfo3)
        Me.rdoResourcesbeingrepaired.UseVisualStyleBackColor = False
        '
        'rdoResourcespupils
        '
        Me.rdoResourcespupils.BackColor = System.Drawing.Color.Transparent
        Me.rdoResourcespupils.Location = New System.Drawing.Point(74, 78)
        Me.rdoResourcespupils.Name = "rdoResourcespupils"
        Me.rdoResourcespupils.Size = New System.Drawing.Size(340, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoResourcespupils, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoResourcespupils.TabIndex = 28
        Me.rdoResourcespupils.Text = "Resources on hire/loan to Pupils and paid by a Pupil Payer"
        UltraToolTipInfo4.ToolTipText = "Tick to show Resources paid by a Pupil Payer"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoResourcespupils, UltraToolTipInfo4)
        Me.rdoResourcespupils.UseVisualStyleBackColor = False
        '
        'rdoResourcesonhiretoteachers
        '
        Me.rdoResourcesonhiretoteachers.BackColor = System.Drawing.Color.Transparent
        Me.rdoResourcesonhiretoteachers.Location = New System.Drawing.Point(74, 138)
        Me.rdoResourcesonhiretoteachers.Name = "rdoResourcesonhiretoteachers"
        Me.rdoResourcesonhiretoteachers.Size = New System.Drawing.Size(224, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoResourcesonhiretoteachers, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoResourcesonhiretoteachers.TabIndex = 29
        Me.rdoResourcesonhiretoteachers.Text = "Resources on loan to Teachers"
        UltraToolTipInfo5.ToolTipText = "Tick to show Resources Loaned to Teachers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoResourcesonhiretoteachers, UltraToolTipInfo5)
        Me.rdoResourcesonhiretoteachers.UseVisualStyleBackColor = False
        '
        'rdoResourcesonhiretoschools
        '
        Me.rdoResourcesonhiretoschools.BackColor = System.Drawing.Color.Transparent
        Me.rdoResourcesonhiretoschools.Location = New System.Drawing.Point(74, 168)
        Me.rdoResourcesonhiretoschools.Name = "rdoResourcesonhiretoschools"
        Me.rdoResourcesonhiretoschools.Size = New System.Drawing.Size(224, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoResourcesonhiretoschools, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoResourcesonhiretoschools.TabIndex = 30
        Me.rdoResourcesonhiretoschools.Text = "Resources on loan to Schools"
        UltraToolTipInfo6.ToolTipText = "Tick to show Resources on Loan to Schools"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoResourcesonhiretoschools, UltraToolTipInfo6)
        Me.rdoResourcesonhiretoschools.UseVisualStyleBackColor = False
        '
        'rdoResourcesonhiretoGroups
        '
        Me.rdoResourcesonhiretoGroups.BackColor = System.Drawing.Color.Transparent
        Me.rdoResourcesonhiretoGroups.Location = New System.Drawing.Point(74, 198)
        Me.rdoResourcesonhiretoGroups.Name = "rdoResourcesonhiretoGroups"
        Me.rdoResourcesonhiretoGroups.Size = New System.Drawing.Size(231, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoResourcesonhiretoGroups, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoResourcesonhiretoGroups.TabIndex = 31
        Me.rdoResourcesonhiretoGroups.Text = "Resources on loan to Groups"
        UltraToolTipInfo7.ToolTipText = "Tick to show Resources on Loan to Groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoResourcesonhiretoGroups, UltraToolTipInfo7)
        Me.rdoResourcesonhiretoGroups.UseVisualStyleBackColor = False
        '
        'rdoResourceonhiretoCentres
        '
        Me.rdoResourceonhiretoCentres.BackColor = System.Drawing.Color.Transparent
        Me.rdoResourceonhiretoCentres.Location = New System.Drawing.Point(74, 228)
        Me.rdoResourceonhiretoCentres.Name = "rdoResourceonhiretoCentres"
        Me.rdoResourceonhiretoCentres.Size = New System.Drawing.Size(247, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoResourceonhiretoCentres, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoResourceonhiretoCentres.TabIndex = 32
        Me.rdoResourceonhiretoCentres.Text = "Resources on loan to Music Centres"
        UltraToolTipInfo8.ToolTipText = "Tick to show Resources on Loan to Music Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoResourceonhiretoCentres, UltraToolTipInfo8)
        Me.rdoResourceonhiretoCentres.UseVisualStyleBackColor = False
        '
        'rdoAllResources
        '
        Me.rdoAllResources.BackColor = System.Drawing.Color.Transparent
        Me.rdoAllResources.Checked = True
        Me.rdoAllResources.Location = New System.Drawing.Point(74, 258)
        Me.rdoAllResources.Name = "rdoAllResources"
        Me.rdoAllResources.Size = New System.Drawing.Size(104, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoAllResources, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoAllResources.TabIndex = 33
        Me.rdoAllResources.TabStop = True
        Me.rdoAllResources.Text = "All Resources"
        UltraToolTipInfo9.ToolTipText = "Tick to show All Resources"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoAllResources, UltraToolTipInfo9)
        Me.rdoAllResources.UseVisualStyleBackColor = False
        '
        'rdoResourcespupilpaidbyschool
        '
        Me.rdoResourcespupilpaidbyschool.BackColor = System.Drawing.Color.Transparent
        Me.rdoResourcespupilpaidbyschool.Location = New System.Drawing.Point(74, 108)
        Me.rdoResourcespupilpaidbyschool.Name = "rdoResourcespupilpaidbyschool"
        Me.rdoResourcespupilpaidbyschool.Size = New System.Drawing.Size(306, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoResourcespupilpaidbyschool, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoResourcespupilpaidbyschool.TabIndex = 35
        Me.rdoResourcespupilpaidbyschool.Text = "Resources on hire/loan to Pupils and paid by a School"
        UltraToolTipInfo10.ToolTipText = "Tick to show Resources paid for by School"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoResourcespupilpaidbyschool, UltraToolTipInfo10)
        Me.rdoResourcespupilpaidbyschool.UseVisualStyleBackColor = False
        '
        'cbxResourceGroup
        '
        Me.cbxResourceGroup.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxResourceGroup.LimitToList = True
        Me.cbxResourceGroup.Location = New System.Drawing.Point(162, 53)
        Me.cbxResourceGroup.MaxDropDownItems = 10
        Me.cbxResourceGroup.Name = "cbxResourceGroup"
        Me.cbxResourceGroup.Size = New System.Drawing.Size(247, 22)
        Me.cbxResourceGroup.TabIndex = 36
        UltraToolTipInfo11.ToolTipText = "Select the relevant Resource Group from menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxResourceGroup, UltraToolTipInfo11)
        Me.cbxResourceGroup.Visible = False
        '
        'cbxResourceCategory
        '
        Me.cbxResourceCategory.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxResourceCategory.LimitToList = True
        Me.cbxResourceCategory.Location = New System.Drawing.Point(162, 24)
        Me.cbxResourceCategory.MaxDropDownItems = 10
        Me.cbxResourceCategory.Name = "cbxResourceCategory"
        Me.cbxResourceCategory.Size = New System.Drawing.Size(247, 22)
        Me.cbxResourceCategory.TabIndex = 38
        UltraToolTipInfo12.ToolTipText = "Select the relevant Resource Category from menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxResourceCategory, UltraToolTipInfo12)
        Me.cbxResourceCategory.Visible = False
        '
        'chkResourceCategory
        '
        Me.chkResourceCategory.BackColor = System.Drawing.Color.Transparent
        Me.chkResourceCategory.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkResourceCategory.Location = New System.Drawing.Point(17, 19)
        Me.chkResourceCategory.Name = "chkResourceCategory"
        Me.chkResourceCategory.Size = New System.Drawing.Size(129, 25)
        Me.chkResourceCategory.TabIndex = 37
        Me.chkResourceCategory.Text = "Resource Category"
        UltraToolTipInfo13.ToolTipText = "Tick to filter by Resource Categories"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkResourceCategory, UltraToolTipInfo13)
        '
        'chkByLocation
        '
        Me.chkByLocation.BackColor = System.Drawing.Color.Transparent
        Me.chkByLocation.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkByLocation.Location = New System.Drawing.Point(16, 19)
        Me.chkByLocation.Name = "chkByLocation"
        Me.chkByLocation.Size = New System.Drawing.Size(129, 25)
        Me.chkByLocation.TabIndex = 39
        Me.chkByLocation.Text = "By Location"
        '
        'gbxFilterBy
        '
        Me.gbxFilterBy.Controls.Add(Me.chkRepairer)
        Me.gbxFilterBy.Controls.Add(Me.cbxRepairer)
        Me.gbxFilterBy.Controls.Add(Me.chkResourceCategory)
        Me.gbxFilterBy.Controls.Add(Me.chkResourceGroup)
        Me.gbxFilterBy.Controls.Add(Me.cbxResourceGroup)
        Me.gbxFilterBy.Controls.Add(Me.cbxResourceCategory)
        Me.gbxFilterBy.Location = New System.Drawing.Point(74, 285)
        Me.gbxFilterBy.Name = "gbxFilterBy"
        Me.gbxFilterBy.Size = New System.Drawing.Size(424, 119)
        Me.gbxFilterBy.TabIndex = 40
        Me.gbxFilterBy.Text = "Filter By"
        '
        'chkRepairer
        '
        Me.chkRepairer.BackColor = System.Drawing.Color.Transparent
        Me.chkRepairer.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRepairer.Location = New System.Drawing.Point(16, 80)
        Me.chkRepairer.Name = "chkRepairer"
        Me.chkRepairer.Size = New System.Drawing.Size(120, 24)
        Me.chkRepairer.TabIndex = 39
        Me.chkRepairer.Text = "Repairer"
        Me.chkRepairer.Visible = False
        '
        'cbxRepairer
        '
        Me.cbxRepairer.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxRepairer.LimitToList = True
        Me.cbxRepairer.Location = New System.Drawing.Point(162, 82)
        Me.cbxRepairer.MaxDropDownItems = 10
        Me.cbxRepairer.Name = "cbxRepairer"
        Me.cbxRepairer.Size = New System.Drawing.Size(247, 22)
        Me.cbxRepairer.TabIndex = 40
        Me.cbxRepairer.Visible = False
        '
        'gbxGroupBy
        '
        Me.gbxGroupBy.Controls.Add(Me.chkByLocation)
        Me.gbxGroupBy.Location = New System.Drawing.Point(74, 410)
        Me.gbxGroupBy.Name = "gbxGroupBy"
        Me.gbxGroupBy.Size = New System.Drawing.Size(424, 50)
        Me.gbxGroupBy.TabIndex = 41
        Me.gbxGroupBy.Text = "Group By"
        '
        'frmPrintResourceStock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(600, 677)
        Me.Name = "frmPrintResourceStock"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.Text = "Print Resource Stock"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceCategory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkResourceCategory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkByLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxFilterBy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxFilterBy.ResumeLayout(False)
        Me.gbxFilterBy.PerformLayout()
        CType(Me.chkRepairer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRepairer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxGroupBy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxGroupBy.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkByLocation As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents gbxGroupBy As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbxFilterBy As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkRepairer As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxRepairer As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
