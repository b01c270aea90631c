<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixBillingType
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.tabPeriod = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkBillingPeriod = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblPeriodYear = New Infragistics.Win.Misc.UltraLabel()
        Me.chkPeriodYear = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxPeriodYear = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblBillingPeriod = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxBillingPeriod = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dtpAdhocToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dtpAdhocToDateRange = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpAdhocFromDateRange = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxAdhocYear = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblActivityPlan = New Infragistics.Win.Misc.UltraLabel()
        Me.chkActivityPlan = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxActivityPlan = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkBillingType = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.tcPeriodType = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.tabPeriod.SuspendLayout()
        CType(Me.chkBillingPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPeriodYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPeriodYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.dtpAdhocToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.dtpAdhocToDateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpAdhocFromDateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.cbxAdhocYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActivityPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcPeriodType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcPeriodType.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabPeriod
        '
        Me.tabPeriod.Controls.Add(Me.chkBillingPeriod)
        Me.tabPeriod.Controls.Add(Me.lblPeriodYear)
        Me.tabPeriod.Controls.Add(Me.chkPeriodYear)
        Me.tabPeriod.Controls.Add(Me.cbxPeriodYear)
        Me.tabPeriod.Controls.Add(Me.lblBillingPeriod)
        Me.tabPeriod.Controls.Add(Me.cbxBillingPeriod)
        Me.tabPeriod.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPeriod.Name = "tabPeriod"
        Me.tabPeriod.Size = New System.Drawing.Size(310, 53)
        '
        'chkBillingPeriod
        '
        Me.chkBillingPeriod.Checked = True
        Me.chkBillingPeriod.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBillingPeriod.Location = New System.Drawing.Point(93, 28)
        Me.chkBillingPeriod.Name = "chkBillingPeriod"
        Me.chkBillingPeriod.Size = New System.Drawing.Size(20, 20)
        Me.chkBillingPeriod.TabIndex = 8
        Me.chkBillingPeriod.Visible = False
        '
        'lblPeriodYear
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblPeriodYear.Appearance = Appearance1
        Me.lblPeriodYear.Location = New System.Drawing.Point(-3, 3)
        Me.lblPeriodYear.Name = "lblPeriodYear"
        Me.lblPeriodYear.Size = New System.Drawing.Size(97, 19)
        Me.lblPeriodYear.TabIndex = 2
        Me.lblPeriodYear.Text = "Billing Year:"
        '
        'chkPeriodYear
        '
        Me.chkPeriodYear.Checked = True
        Me.chkPeriodYear.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPeriodYear.Location = New System.Drawing.Point(93, -2)
        Me.chkPeriodYear.Name = "chkPeriodYear"
        Me.chkPeriodYear.Size = New System.Drawing.Size(20, 20)
        Me.chkPeriodYear.TabIndex = 7
        Me.chkPeriodYear.Visible = False
        '
        'cbxPeriodYear
        '
        Me.cbxPeriodYear.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxPeriodYear.Location = New System.Drawing.Point(119, 0)
        Me.cbxPeriodYear.Name = "cbxPeriodYear"
        Me.cbxPeriodYear.Size = New System.Drawing.Size(186, 22)
        Me.cbxPeriodYear.TabIndex = 3
        '
        'lblBillingPeriod
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblBillingPeriod.Appearance = Appearance2
        Me.lblBillingPeriod.Location = New System.Drawing.Point(-3, 29)
        Me.lblBillingPeriod.Name = "lblBillingPeriod"
        Me.lblBillingPeriod.Size = New System.Drawing.Size(97, 19)
        Me.lblBillingPeriod.TabIndex = 4
        Me.lblBillingPeriod.Text = "Billing Period:"
        '
        'cbxBillingPeriod
        '
        Me.cbxBillingPeriod.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxBillingPeriod.Location = New System.Drawing.Point(119, 28)
        Me.cbxBillingPeriod.Name = "cbxBillingPeriod"
        Me.cbxBillingPeriod.Size = New System.Drawing.Size(186, 22)
        Me.cbxBillingPeriod.TabIndex = 5
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.dtpAdhocToDate)
        Me.UltraTabPageControl2.Controls.Add(Me.lblToDate)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(310, 53)
        '
        'dtpAdhocToDate
        '
        Me.dtpAdhocToDate.Location = New System.Drawing.Point(119, 0)
        Me.dtpAdhocToDate.Name = "dtpAdhocToDate"
        Me.dtpAdhocToDate.Size = New System.Drawing.Size(95, 21)
        Me.dtpAdhocToDate.TabIndex = 2
        '
        'lblToDate
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.lblToDate.Appearance = Appearance3
        Me.lblToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblToDate.Location = New System.Drawing.Point(9, 3)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(85, 19)
        Me.lblToDate.TabIndex = 1
        Me.lblToDate.Text = "To Date:"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.dtpAdhocToDateRange)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraTabPageControl1.Controls.Add(Me.dtpAdhocFromDateRange)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(310, 53)
        '
        'dtpAdhocToDateRange
        '
        Me.dtpAdhocToDateRange.Location = New System.Drawing.Point(119, 29)
        Me.dtpAdhocToDateRange.Name = "dtpAdhocToDateRange"
        Me.dtpAdhocToDateRange.Size = New System.Drawing.Size(95, 21)
        Me.dtpAdhocToDateRange.TabIndex = 6
        '
        'UltraLabel2
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance4
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.UltraLabel2.Location = New System.Drawing.Point(9, 32)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(85, 19)
        Me.UltraLabel2.TabIndex = 5
        Me.UltraLabel2.Text = "To Date:"
        '
        'dtpAdhocFromDateRange
        '
        Me.dtpAdhocFromDateRange.Location = New System.Drawing.Point(119, 3)
        Me.dtpAdhocFromDateRange.Name = "dtpAdhocFromDateRange"
        Me.dtpAdhocFromDateRange.Size = New System.Drawing.Size(95, 21)
        Me.dtpAdhocFromDateRange.TabIndex = 4
        '
        'UltraLabel1
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance5
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.UltraLabel1.Location = New System.Drawing.Point(9, 6)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(85, 19)
        Me.UltraLabel1.TabIndex = 3
        Me.UltraLabel1.Text = "From Date:"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.UltraLabel3)
        Me.UltraTabPageControl3.Controls.Add(Me.cbxAdhocYear)
        Me.UltraTabPageControl3.Controls.Add(Me.lblActivityPlan)
        Me.UltraTabPageControl3.Controls.Add(Me.chkActivityPlan)
        Me.UltraTabPageControl3.Controls.Add(Me.cbxActivityPlan)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(310, 53)
        '
        'UltraLabel3
        '
        Appearance6.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance6
        Me.UltraLabel3.Location = New System.Drawing.Point(-3, 3)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(97, 19)
        Me.UltraLabel3.TabIndex = 12
        Me.UltraLabel3.Text = "Year:"
        '
        'cbxAdhocYear
        '
        Me.cbxAdhocYear.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxAdhocYear.Location = New System.Drawing.Point(119, 0)
        Me.cbxAdhocYear.Name = "cbxAdhocYear"
        Me.cbxAdhocYear.Size = New System.Drawing.Size(186, 22)
        Me.cbxAdhocYear.TabIndex = 11
        '
        'lblActivityPlan
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.lblActivityPlan.Appearance = Appearance7
        Me.lblActivityPlan.Location = New System.Drawing.Point(0, 31)
        Me.lblActivityPlan.Name = "lblActivityPlan"
        Me.lblActivityPlan.Size = New System.Drawing.Size(96, 19)
        Me.lblActivityPlan.TabIndex = 8
        Me.lblActivityPlan.Text = "Activity Plan:"
        '
        'chkActivityPlan
        '
        Me.chkActivityPlan.Checked = True
        Me.chkActivityPlan.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkActivityPlan.Location = New System.Drawing.Point(96, 28)
        Me.chkActivityPlan.Name = "chkActivityPlan"
        Me.chkActivityPlan.Size = New System.Drawing.Size(20, 20)
        Me.chkActivityPlan.TabIndex = 10
        '
        'cbxActivityPlan
        '
        Me.cbxActivityPlan.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxActivityPlan.Location = New System.Drawing.Point(119, 28)
        Me.cbxActivityPlan.Name = "cbxActivityPlan"
        Me.cbxActivityPlan.Size = New System.Drawing.Size(186, 22)
        Me.cbxActivityPlan.TabIndex = 9
        '
        'lblBillingType
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.lblBillingType.Appearance = Appearance8
        Me.lblBillingType.Location = New System.Drawing.Point(0, 4)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(97, 19)
        Me.lblBillingType.TabIndex = 0
        Me.lblBillingType.Text = "Billing Type:"
        '
        'cbxBillingType
        '
        Me.cbxBillingType.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxBillingType.Location = New System.Drawing.Point(122, 1)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(186, 22)
        Me.cbxBillingType.TabIndex = 1
        '
        'chkBillingType
        '
        Me.chkBillingType.Checked = True
        Me.chkBillingType.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBillingType.Location = New System.Drawing.Point(96, 1)
        Me.chkBillingType.Name = "chkBillingType"
        Me.chkBillingType.Size = New System.Drawing.Size(20, 20)
        Me.chkBillingType.TabIndex = 6
        Me.chkBillingType.Visible = False
        '
        'tcPeriodType
        '
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Me.tcPeriodType.Appearance = Appearance9
        Me.tcPeriodType.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcPeriodType.Controls.Add(Me.tabPeriod)
        Me.tcPeriodType.Controls.Add(Me.UltraTabPageControl2)
        Me.tcPeriodType.Controls.Add(Me.UltraTabPageControl1)
        Me.tcPeriodType.Controls.Add(Me.UltraTabPageControl3)
        Me.tcPeriodType.Location = New System.Drawing.Point(3, 27)
        Me.tcPeriodType.Name = "tcPeriodType"
        Me.tcPeriodType.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcPeriodType.Size = New System.Drawing.Size(310, 53)
        Me.tcPeriodType.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio2005
        Me.tcPeriodType.TabIndex = 9
        UltraTab1.TabPage = Me.tabPeriod
        UltraTab1.Text = "tab1"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "tab2"
        UltraTab3.TabPage = Me.UltraTabPageControl1
        UltraTab3.Text = "tab3"
        UltraTab4.TabPage = Me.UltraTabPageControl3
        UltraTab4.Text = "tab4"
        Me.tcPeriodType.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4})
        Me.tcPeriodType.UseAppStyling = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(310, 53)
        '
        'TortenixBillingType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.chkBillingType)
        Me.Controls.Add(Me.tcPeriodType)
        Me.Controls.Add(Me.cbxBillingType)
        Me.Controls.Add(Me.lblBillingType)
        Me.Name = "TortenixBillingType"
        Me.Size = New System.Drawing.Size(313, 80)
        Me.tabPeriod.ResumeLayout(False)
        Me.tabPeriod.PerformLayout()
        CType(Me.chkBillingPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPeriodYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPeriodYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.dtpAdhocToDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.dtpAdhocToDateRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpAdhocFromDateRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.cbxAdhocYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActivityPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcPeriodType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcPeriodType.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBillingType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxPeriodYear As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblPeriodYear As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxBillingPeriod As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblBillingPeriod As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkBillingType As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkPeriodYear As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkBillingPeriod As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents tcPeriodType As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPeriod As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblToDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpAdhocToDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dtpAdhocToDateRange As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpAdhocFromDateRange As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblActivityPlan As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkActivityPlan As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxActivityPlan As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxAdhocYear As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
