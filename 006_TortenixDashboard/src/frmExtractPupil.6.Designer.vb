Partial Class frmExtractPupil
    Inherits Tortenix.CoreV4.frmBase

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractPupil))
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab12 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab13 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab14 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab15 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab17 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab18 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab19 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab20 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab26 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonToolExtractReportWizard As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim ButtonToolQuitReportWizard As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Navigate")
        Dim ButtonToolPrevReportWizard As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim ButtonToolNextReportWizard As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim BtnExtractReportWizard As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim Appearance199 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance200 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim BtnQuitReportWizard As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance201 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance202 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim BtnPrevReportWizard As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance203 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance204 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim BtnNextReportWizard As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim Appearance205 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance206 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        '
        'tcWizard
        '
        Me.tcWizard.Style = CType(13, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
        Me.tcWizard.TabIndex = 0
        UltraTab10.Key = "Start"
        UltraTab10.TabPage = Me.UltraTabPageControl1
        UltraTab10.Text = "Start"
        UltraTab11.Key = "Pupils"
        UltraTab11.TabPage = Me.UltraTabPageControl2
        UltraTab11.Text = "Pupils"
        UltraTab12.Key = "Year"
        UltraTab12.TabPage = Me.UltraTabPageControl6
        UltraTab12.Text = "Year"
        UltraTab13.Key = "Lessons"
        UltraTab13.TabPage = Me.UltraTabPageControl9
        UltraTab13.Text = "School"
        UltraTab14.Key = "Centres"
        UltraTab14.TabPage = Me.UltraTabPageControl10
        UltraTab14.Text = "Centres"
        UltraTab15.Key = "Groups"
        UltraTab15.TabPage = Me.UltraTabPageControl11
        UltraTab15.Text = "Groups"
        UltraTab16.Key = "Subscriptions"
        UltraTab16.TabPage = Me.UltraTabPageControl15
        UltraTab16.Text = "Subscriptions"
        UltraTab17.Key = "Events"
        UltraTab17.TabPage = Me.UltraTabPageControl14
        UltraTab17.Text = "Events"
        UltraTab18.Key = "Hire"
        UltraTab18.TabPage = Me.UltraTabPageControl12
        UltraTab18.Text = "Hire"
        UltraTab19.Key = "Teacher"
        UltraTab19.TabPage = Me.UltraTabPageControl13
        UltraTab19.Text = "Teacher"
        UltraTab20.Key = "Courses"
        UltraTab20.TabPage = Me.UltraTabPageControl8
        UltraTab20.Text = "Courses"
        UltraTab26.Key = "Finish"
        UltraTab26.TabPage = Me.UltraTabPageControl4
        UltraTab26.Text = "Finish"
        Me.tcWizard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab10, UltraTab11, UltraTab12, UltraTab13, UltraTab14, UltraTab15, UltraTab16, UltraTab17, UltraTab18, UltraTab19, UltraTab20, UltraTab26})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(937, 459)
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 482)
        Me.StatusBar.Name = "StatusBar"
        UltraStatusPanel1.Key = "Message"
        UltraStatusPanel1.Width = 300
        UltraStatusPanel2.Key = "Progress"
        UltraStatusPanel2.SizingMode = CType(3, Infragistics.Win.UltraWinStatusBar.PanelSizingMode)
        UltraStatusPanel2.Style = CType(9, Infragistics.Win.UltraWinStatusBar.PanelStyle)
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2})
        Me.StatusBar.Size = New System.Drawing.Size(939, 23)
        Me.StatusBar.TabIndex = 2
        Me.StatusBar.Text = "UltraStatusBar1"
        '
        '_frmReportWizard_Toolbars_Dock_Area_Left
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmReportWizard_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Name = "_frmReportWizard_Toolbars_Dock_Area_Left"
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 505)
        Me._frmReportWizard_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.tbManager.IsGlassSupported = False
        Me.tbManager.Office2007UICompatibility = False
        Me.tbManager.Ribbon.ApplicationMenuButtonImage = CType(resources.GetObject("tbManager.Ribbon.ApplicationMenuButtonImage"), System.Drawing.Image)
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "File"
        ButtonToolExtractReportWizard.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonToolQuitReportWizard.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonToolExtractReportWizard, ButtonToolQuitReportWizard})
        RibbonGroup2.Caption = "Navigate"
        ButtonToolPrevReportWizard.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonToolNextReportWizard.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonToolPrevReportWizard, ButtonToolNextReportWizard})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance199.Image = CType(resources.GetObject("Appearance199.Image"), Object)
        BtnExtractReportWizard.SharedPropsInternal.AppearancesLarge.Appearance = Appearance199
        Appearance200.Image = CType(resources.GetObject("Appearance200.Image"), Object)
        BtnExtractReportWizard.SharedPropsInternal.AppearancesSmall.Appearance = Appearance200
        BtnExtractReportWizard.SharedPropsInternal.Caption = "Extract Data"
        Appearance201.Image = CType(resources.GetObject("Appearance201.Image"), Object)
        BtnQuitReportWizard.SharedPropsInternal.AppearancesLarge.Appearance = Appearance201
        Appearance202.Image = CType(resources.GetObject("Appearance202.Image"), Object)
        BtnQuitReportWizard.SharedPropsInternal.AppearancesSmall.Appearance = Appearance202
        BtnQuitReportWizard.SharedPropsInternal.Caption = "Quit"
        Appearance203.Image = CType(resources.GetObject("Appearance203.Image"), Object)
        BtnPrevReportWizard.SharedPropsInternal.AppearancesLarge.Appearance = Appearance203
        Appearance204.Image = CType(resources.GetObject("Appearance204.Image"), Object)
        BtnPrevReportWizard.SharedPropsInternal.AppearancesSmall.Appearance = Appearance204
        BtnPrevReportWizard.SharedPropsInternal.Caption = "Previous"
        Appearance205.Image = CType(resources.GetObject("Appearance205.Image"), Object)
        BtnNextReportWizard.SharedPropsInternal.AppearancesLarge.Appearance = Appearance205
        Appearance206.Image = CType(resources.GetObject("Appearance206.Image"), Object)
        BtnNextReportWizard.SharedPropsInternal.AppearancesSmall.Appearance = Appearance206
        BtnNextReportWizard.SharedPropsInternal.Caption = "Next"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {BtnExtractReportWizard, BtnQuitReportWizard, BtnPrevReportWizard, BtnNextReportWizard})
        '
        '_frmReportWizard_Toolbars_Dock_Area_Right
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmReportWizard_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(939, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Name = "_frmReportWizard_Toolbars_Dock_Area_Right"
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 505)
        Me._frmReportWizard_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_frmReportWizard_Toolbars_Dock_Area_Top
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmReportWizard_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Name = "_frmReportWizard_Toolbars_Dock_Area_Top"
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(939, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmReportWizard_Toolbars_Dock_Area_Bottom
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 667)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Name = "_frmReportWizard_Toolbars_Dock_Area_Bottom"
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(939, 0)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'frmExtractPupil
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(939, 667)
        Me.Controls.Add(Me.frmReportWizard_Fill_Panel)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmExtractPupil"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Extract Pupils"
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmReportWizard_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.chkIncludeUserFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxIncludeInResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxIncludeInResults.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgInclude, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsRecordSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxStarterLeaver, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxStarterLeaver.ResumeLayout(False)
        CType(Me.optStarterLeaver, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRecordperActivity.ResumeLayout(False)
        CType(Me.optRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSchool.ResumeLayout(False)
        Me.pnlSchool.PerformLayout()
        CType(Me.cbxSchoolType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        CType(Me.gbxYear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxYear.ResumeLayout(False)
        Me.gbxYear.PerformLayout()
        CType(Me.cbxAcademicYears, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSchoolYear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.UltraTabPageControl9.PerformLayout()
        CType(Me.cbxReceivesTuitionAtSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchoolActivityType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLessonSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLessonActivity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl10.ResumeLayout(False)
        Me.UltraTabPageControl10.PerformLayout()
        CType(Me.cbxCentreActivityType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCentreActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCentreSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl11.ResumeLayout(False)
        Me.UltraTabPageControl11.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGroup.ResumeLayout(False)
        CType(Me.lvSelectedGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvAvailableGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl15.ResumeLayout(False)
        Me.UltraTabPageControl15.PerformLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSubscription.ResumeLayout(False)
        CType(Me.lvSelectedSubscriptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvAvailableSubscriptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl14.ResumeLayout(False)
        Me.UltraTabPageControl14.PerformLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEvent.ResumeLayout(False)
        CType(Me.lvSelectedEvents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvAvailableEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl12.ResumeLayout(False)
        Me.UltraTabPageControl12.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl13.ResumeLayout(False)
        Me.UltraTabPageControl13.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.UltraTabPageControl8.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActivityPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkModule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCourse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxModule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCourse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmReportWizard_Fill_Panel.ResumeLayout(False)
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcWizard.ResumeLayout(False)
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
