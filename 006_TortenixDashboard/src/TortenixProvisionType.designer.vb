<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixProvisionType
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
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Tab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.tabPeriod = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkProvisionPeriod = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblPeriodYear = New Infragistics.Win.Misc.UltraLabel()
        Me.chkPeriodYear = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxPeriodYear = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblProvisionPeriod = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxProvisionPeriod = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dtpAdhocToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dtpAdhocToDateRange = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpAdhocFromDateRange = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblProvisionType = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxProvisionType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkProvisionType = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.tcPeriodType = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.tabPeriod.SuspendLayout()
        CType(Me.chkProvisionPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPeriodYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPeriodYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvisionPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.dtpAdhocToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.dtpAdhocToDateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpAdhocFromDateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProvisionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcPeriodType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcPeriodType.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabPeriod
        '
        Me.tabPeriod.Controls.Add(Me.chkProvisionPeriod)
        Me.tabPeriod.Controls.Add(Me.lblPeriodYear)
        Me.tabPeriod.Controls.Add(Me.chkPeriodYear)
        Me.tabPeriod.Controls.Add(Me.cbxPeriodYear)
        Me.tabPeriod.Controls.Add(Me.lblProvisionPeriod)
        Me.tabPeriod.Controls.Add(Me.cbxProvisionPeriod)
        Me.tabPeriod.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPeriod.Name = "tabPeriod"
        Me.tabPeriod.Size = New System.Drawing.Size(310, 53)
        '
        'chkProvisionPeriod
        '
        Me.chkProvisionPeriod.Checked = True
        Me.chkProvisionPeriod.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProvisionPeriod.Location = New System.Drawing.Point(93, 28)
        Me.chkProvisionPeriod.Name = "chkProvisionPeriod"
        Me.chkProvisionPeriod.Size = New System.Drawing.Size(20, 20)
        Me.chkProvisionPeriod.TabIndex = 8
        Me.chkProvisionPeriod.Visible = False
        '
        'lblPeriodYear
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblPeriodYear.Appearance = Appearance1
        Me.lblPeriodYear.Location = New System.Drawing.Point(-3, 3)
        Me.lblPeriodYear.Name = "lblPeriodYear"
        Me.lblPeriodYear.Size = New System.Drawing.Size(97, 19)
        Me.lblPeriodYear.TabIndex = 0
        Me.lblPeriodYear.Text = "Provision Year:"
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
        Me.cbxPeriodYear.CheckedListSettings.CheckStateMember = ""
        Me.cbxPeriodYear.Location = New System.Drawing.Point(119, 0)
        Me.cbxPeriodYear.Name = "cbxPeriodYear"
        Me.cbxPeriodYear.Size = New System.Drawing.Size(186, 22)
        Me.cbxPeriodYear.TabIndex = 10
        '
        'lblProvisionPeriod
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblProvisionPeriod.Appearance = Appearance2
        Me.lblProvisionPeriod.Location = New System.Drawing.Point(-3, 29)
        Me.lblProvisionPeriod.Name = "lblProvisionPeriod"
        Me.lblProvisionPeriod.Size = New System.Drawing.Size(97, 19)
        Me.lblProvisionPeriod.TabIndex = 0
        Me.lblProvisionPeriod.Text = "Provision Period:"
        '
        'cbxProvisionPeriod
        '
        Me.cbxProvisionPeriod.CheckedListSettings.CheckStateMember = ""
        Me.cbxProvisionPeriod.Location = New System.Drawing.Point(119, 28)
        Me.cbxProvisionPeriod.Name = "cbxProvisionPeriod"
        Me.cbxProvisionPeriod.Size = New System.Drawing.Size(186, 22)
        Me.cbxProvisionPeriod.TabIndex = 15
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
        Me.dtpAdhocToDate.TabIndex = 10
        '
        'lblToDate
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.lblToDate.Appearance = Appearance3
        Me.lblToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblToDate.Location = New System.Drawing.Point(9, 3)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(85, 19)
        Me.lblToDate.TabIndex = 0
        Me.lblToDate.Text = "To Date:"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.dtpAdhocToDateRange)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraTabPageControl1.Controls.Add(Me.dtpAdhocFromDateRange)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(310, 53)
        '
        'dtpAdhocToDateRange
        '
        Me.dtpAdhocToDateRange.Location = New System.Drawing.Point(119, 29)
        Me.dtpAdhocToDateRange.Name = "dtpAdhocToDateRange"
        Me.dtpAdhocToDateRange.Size = New System.Drawing.Size(95, 21)
        Me.dtpAdhocToDateRange.TabIndex = 15
        '
        'UltraLabel2
        '
        Appearance18.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance18
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.UltraLabel2.Location = New System.Drawing.Point(9, 32)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(85, 19)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "To Date:"
        '
        'dtpAdhocFromDateRange
        '
        Me.dtpAdhocFromDateRange.Location = New System.Drawing.Point(119, 3)
        Me.dtpAdhocFromDateRange.Name = "dtpAdhocFromDateRange"
        Me.dtpAdhocFromDateRange.Size = New System.Drawing.Size(95, 21)
        Me.dtpAdhocFromDateRange.TabIndex = 10
        '
        'UltraLabel1
        '
        Appearance19.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance19
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.UltraLabel1.Location = New System.Drawing.Point(9, 6)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(85, 19)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "From Date:"
        '
        'lblProvisionType
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.lblProvisionType.Appearance = Appearance12
        Me.lblProvisionType.Location = New System.Drawing.Point(0, 4)
        Me.lblProvisionType.Name = "lblProvisionType"
        Me.lblProvisionType.Size = New System.Drawing.Size(97, 19)
        Me.lblProvisionType.TabIndex = 0
        Me.lblProvisionType.Text = "Provision Type:"
        '
        'cbxProvisionType
        '
        Me.cbxProvisionType.CheckedListSettings.CheckStateMember = ""
        Me.cbxProvisionType.Location = New System.Drawing.Point(122, 1)
        Me.cbxProvisionType.Name = "cbxProvisionType"
        Me.cbxProvisionType.Size = New System.Drawing.Size(186, 22)
        Me.cbxProvisionType.TabIndex = 5
        '
        'chkProvisionType
        '
        Me.chkProvisionType.Checked = True
        Me.chkProvisionType.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProvisionType.Location = New System.Drawing.Point(96, 1)
        Me.chkProvisionType.Name = "chkProvisionType"
        Me.chkProvisionType.Size = New System.Drawing.Size(20, 20)
        Me.chkProvisionType.TabIndex = 6
        Me.chkProvisionType.Visible = False
        '
        'tcPeriodType
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Me.tcPeriodType.Appearance = Appearance4
        Me.tcPeriodType.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcPeriodType.Controls.Add(Me.tabPeriod)
        Me.tcPeriodType.Controls.Add(Me.UltraTabPageControl2)
        Me.tcPeriodType.Controls.Add(Me.UltraTabPageControl1)
        Me.tcPeriodType.Location = New System.Drawing.Point(3, 27)
        Me.tcPeriodType.Name = "tcPeriodType"
        Me.tcPeriodType.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcPeriodType.Size = New System.Drawing.Size(310, 53)
        Me.tcPeriodType.Style = CType(8, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
        Me.tcPeriodType.TabIndex = 9
        Tab1.TabPage = Me.tabPeriod
        Tab1.Text = "tab1"
        Tab2.TabPage = Me.UltraTabPageControl2
        Tab2.Text = "tab2"
        Tab3.TabPage = Me.UltraTabPageControl1
        Tab3.Text = "tab3"
        Me.tcPeriodType.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab1, Tab2, Tab3})
        Me.tcPeriodType.UseAppStyling = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(310, 53)
        '
        'TortenixProvisionType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.chkProvisionType)
        Me.Controls.Add(Me.tcPeriodType)
        Me.Controls.Add(Me.cbxProvisionType)
        Me.Controls.Add(Me.lblProvisionType)
        Me.Name = "TortenixProvisionType"
        Me.Size = New System.Drawing.Size(313, 80)
        Me.tabPeriod.ResumeLayout(False)
        Me.tabPeriod.PerformLayout()
        CType(Me.chkProvisionPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPeriodYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPeriodYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvisionPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.dtpAdhocToDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.dtpAdhocToDateRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpAdhocFromDateRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProvisionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcPeriodType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcPeriodType.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblProvisionType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxProvisionType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxPeriodYear As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblPeriodYear As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxProvisionPeriod As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblProvisionPeriod As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkProvisionType As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkPeriodYear As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkProvisionPeriod As Infragistics.Win.UltraWinEditors.UltraCheckEditor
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

End Class
