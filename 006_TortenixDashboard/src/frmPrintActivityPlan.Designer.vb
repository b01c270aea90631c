<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintActivityPlan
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Provision Type for relevant Activity Plan", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Year ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant school from drop down menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific School", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select for specific Centre", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select for specific Group", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a Summarised version of report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.cbxProvisionType = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxPeriodYear = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblProvisionType = New Infragistics.Win.Misc.UltraLabel
        Me.lblPeriodYear = New Infragistics.Win.Misc.UltraLabel
        Me.cbxActivityTypeID = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.rdoSchool = New System.Windows.Forms.RadioButton
        Me.rdoCentre = New System.Windows.Forms.RadioButton
        Me.rdoGroup = New System.Windows.Forms.RadioButton
        Me.pnlActivityType = New System.Windows.Forms.Panel
        Me.chkActivityTypeID = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkSummary = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPeriodYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityTypeID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlActivityType.SuspendLayout()
        CType(Me.chkActivityTypeID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSummary)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlActivityType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoCentre)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblPeriodYear)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProvisionType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxPeriodYear)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxProvisionType)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(526, 243)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxProvisionType
        '
        Me.cbxProvisionType.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxProvisionType.LimitToList = True
        Me.cbxProvisionType.Location = New System.Drawing.Point(185, 13)
        Me.cbxProvisionType.Name = "cbxProvisionType"
        Me.cbxProvisionType.Size = New System.Drawing.Size(255, 22)
        Me.cbxProvisionType.TabIndex = 0
        UltraToolTipInfo1.ToolTipText = "Select Provision Type for relevant Activity Plan"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxProvisionType, UltraToolTipInfo1)
        '
        'cbxPeriodYear
        '
        Me.cbxPeriodYear.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxPeriodYear.LimitToList = True
        Me.cbxPeriodYear.Location = New System.Drawing.Point(185, 41)
        Me.cbxPeriodYear.Name = "cbxPeriodYear"
        Me.cbxPeriodYear.Size = New System.Drawing.Size(255, 22)
        Me.cbxPeriodYear.TabIndex = 1
        UltraToolTipInfo2.ToolTipText = "Select Year "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxPeriodYear, UltraToolTipInfo2)
        '
        'lblProvisionType
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.lblProvisionType.Appearance = Appearance3
        Me.lblProvisionType.Location = New System.Drawing.Point(55, 18)
        Me.lblProvisionType.Name = "lblProvisionType"
        Me.lblProvisionType.Size = New System.Drawing.Size(100, 17)
        Me.lblProvisionType.TabIndex = 2
        Me.lblProvisionType.Text = "Provision Type:"
        '
        'lblPeriodYear
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.lblPeriodYear.Appearance = Appearance4
        Me.lblPeriodYear.Location = New System.Drawing.Point(55, 46)
        Me.lblPeriodYear.Name = "lblPeriodYear"
        Me.lblPeriodYear.Size = New System.Drawing.Size(100, 17)
        Me.lblPeriodYear.TabIndex = 3
        Me.lblPeriodYear.Text = "Provision Year:"
        '
        'cbxActivityTypeID
        '
        Me.cbxActivityTypeID.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxActivityTypeID.LimitToList = True
        Me.cbxActivityTypeID.Location = New System.Drawing.Point(24, 0)
        Me.cbxActivityTypeID.Name = "cbxActivityTypeID"
        Me.cbxActivityTypeID.Size = New System.Drawing.Size(255, 22)
        Me.cbxActivityTypeID.TabIndex = 6
        UltraToolTipInfo3.ToolTipText = "Select relevant school from drop down menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityTypeID, UltraToolTipInfo3)
        Me.cbxActivityTypeID.Visible = False
        '
        'rdoSchool
        '
        Me.rdoSchool.AutoSize = True
        Me.rdoSchool.Checked = True
        Me.rdoSchool.Location = New System.Drawing.Point(95, 77)
        Me.rdoSchool.Name = "rdoSchool"
        Me.rdoSchool.Size = New System.Drawing.Size(58, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSchool, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSchool.TabIndex = 7
        Me.rdoSchool.TabStop = True
        Me.rdoSchool.Text = "School"
        UltraToolTipInfo4.ToolTipText = "Tick for specific School"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSchool, UltraToolTipInfo4)
        Me.rdoSchool.UseVisualStyleBackColor = True
        '
        'rdoCentre
        '
        Me.rdoCentre.AutoSize = True
        Me.rdoCentre.Location = New System.Drawing.Point(95, 100)
        Me.rdoCentre.Name = "rdoCentre"
        Me.rdoCentre.Size = New System.Drawing.Size(56, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentre, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentre.TabIndex = 8
        Me.rdoCentre.Text = "Centre"
        UltraToolTipInfo5.ToolTipText = "Select for specific Centre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCentre, UltraToolTipInfo5)
        Me.rdoCentre.UseVisualStyleBackColor = True
        '
        'rdoGroup
        '
        Me.rdoGroup.AutoSize = True
        Me.rdoGroup.Location = New System.Drawing.Point(95, 123)
        Me.rdoGroup.Name = "rdoGroup"
        Me.rdoGroup.Size = New System.Drawing.Size(54, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoGroup, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroup.TabIndex = 9
        Me.rdoGroup.Text = "Group"
        UltraToolTipInfo6.ToolTipText = "Select for specific Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoGroup, UltraToolTipInfo6)
        Me.rdoGroup.UseVisualStyleBackColor = True
        '
        'pnlActivityType
        '
        Me.pnlActivityType.Controls.Add(Me.chkActivityTypeID)
        Me.pnlActivityType.Controls.Add(Me.cbxActivityTypeID)
        Me.pnlActivityType.Location = New System.Drawing.Point(159, 77)
        Me.pnlActivityType.Name = "pnlActivityType"
        Me.pnlActivityType.Size = New System.Drawing.Size(282, 23)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlActivityType, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlActivityType.TabIndex = 10
        '
        'chkActivityTypeID
        '
        Me.chkActivityTypeID.Location = New System.Drawing.Point(1, 1)
        Me.chkActivityTypeID.Name = "chkActivityTypeID"
        Me.chkActivityTypeID.Size = New System.Drawing.Size(17, 20)
        Me.chkActivityTypeID.TabIndex = 7
        '
        'chkSummary
        '
        Me.chkSummary.Location = New System.Drawing.Point(160, 150)
        Me.chkSummary.Name = "chkSummary"
        Me.chkSummary.Size = New System.Drawing.Size(120, 20)
        Me.chkSummary.TabIndex = 11
        Me.chkSummary.Text = "Summary"
        UltraToolTipInfo7.ToolTipText = "Tick for a Summarised version of report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSummary, UltraToolTipInfo7)
        '
        'frmPrintActivityPlan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(526, 432)
        Me.Name = "frmPrintActivityPlan"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Activity Plan"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPeriodYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityTypeID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlActivityType.ResumeLayout(False)
        Me.pnlActivityType.PerformLayout()
        CType(Me.chkActivityTypeID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPeriodYear As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblProvisionType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxPeriodYear As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxProvisionType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivityTypeID As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents rdoGroup As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCentre As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSchool As System.Windows.Forms.RadioButton
    Friend WithEvents pnlActivityType As System.Windows.Forms.Panel
    Friend WithEvents chkActivityTypeID As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSummary As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
