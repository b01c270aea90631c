Partial Class frmExtractTeacher
    Inherits Tortenix.CoreV4.frmBase
    Implements Tortenix.CoreV4.IExtract

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractTeacher))
        Dim Home As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim File As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim Extract As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim cmdQuit As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Navigate As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Navigate")
        Dim cmdNavPrevious As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim cmdNavNext As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim btExtract As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim btClose As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim btPrevious As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim btNext As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Home.Caption = "Home"
        File.Caption = "File"
        Extract.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        cmdQuit.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        File.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Extract, cmdQuit})
        Navigate.Caption = "Navigate"
        cmdNavPrevious.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        cmdNavNext.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        Navigate.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {cmdNavPrevious, cmdNavNext})
        Home.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {File, Navigate})
        tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {Home})
        tbManager.Ribbon.Visible = True
        tbManager.ShowFullMenusDelay = 500
        Appearance9.Image = CType(resources.GetObject("Appearance147.Image"), Object)
        btExtract.SharedPropsInternal.AppearancesLarge.Appearance = Appearance9
        Appearance10.Image = CType(resources.GetObject("Appearance148.Image"), Object)
        btExtract.SharedPropsInternal.AppearancesSmall.Appearance = Appearance10
        btExtract.SharedPropsInternal.Caption = "Extract Data"
        Appearance13.Image = CType(resources.GetObject("Appearance149.Image"), Object)
        btClose.SharedPropsInternal.AppearancesLarge.Appearance = Appearance13
        Appearance14.Image = CType(resources.GetObject("Appearance150.Image"), Object)
        btClose.SharedPropsInternal.AppearancesSmall.Appearance = Appearance14
        btClose.SharedPropsInternal.Caption = "Quit"
        Appearance21.Image = CType(resources.GetObject("Appearance151.Image"), Object)
        btPrevious.SharedPropsInternal.AppearancesLarge.Appearance = Appearance21
        Appearance22.Image = CType(resources.GetObject("Appearance152.Image"), Object)
        btPrevious.SharedPropsInternal.AppearancesSmall.Appearance = Appearance22
        btPrevious.SharedPropsInternal.Caption = "Previous"
        Appearance25.Image = CType(resources.GetObject("Appearance153.Image"), Object)
        btNext.SharedPropsInternal.AppearancesLarge.Appearance = Appearance25
        Appearance26.Image = CType(resources.GetObject("Appearance154.Image"), Object)
        btNext.SharedPropsInternal.AppearancesSmall.Appearance = Appearance26
        btNext.SharedPropsInternal.Caption = "Next"
        tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {btExtract, btClose, btPrevious, btNext})
        Me._frmReportWizard_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmReportWizard_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(860, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Name = "_frmReportWizard_Toolbars_Dock_Area_Right"
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 493)
        Me._frmReportWizard_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        Me._frmReportWizard_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmReportWizard_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Name = "_frmReportWizard_Toolbars_Dock_Area_Top"
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(860, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 655)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Name = "_frmReportWizard_Toolbars_Dock_Area_Bottom"
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(860, 0)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        Appearance6.TextHAlignAsString = "Left"
        Me.chkIncludeUserFields.Appearance = Appearance6
        Me.chkIncludeUserFields.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeUserFields.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeUserFields.Location = New System.Drawing.Point(426, 368)
        Me.chkIncludeUserFields.Name = "chkIncludeUserFields"
        Me.chkIncludeUserFields.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludeUserFields.TabIndex = 71
        Me.chkIncludeUserFields.Text = "Include User Fields"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(860, 655)
        Me.Controls.Add(Me.frmReportWizard_Fill_Panel)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmExtractTeacher"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Extract Teachers"
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmReportWizard_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.chkIncludeNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxStatus.ResumeLayout(False)
        Me.gbxStatus.PerformLayout()
        CType(Me.dtpStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxActive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxActive.ResumeLayout(False)
        Me.gbxActive.PerformLayout()
        CType(Me.gbxQualified, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxQualified.ResumeLayout(False)
        Me.gbxQualified.PerformLayout()
        CType(Me.gbxEmploymentStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxEmploymentStatus.ResumeLayout(False)
        Me.gbxEmploymentStatus.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFaculty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPayscaleType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFaculty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPayscaleType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLessonDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLesson.ResumeLayout(False)
        Me.pnlLesson.PerformLayout()
        CType(Me.cbxSchoolDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchoolArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchoolDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchoolArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLessonActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLessonSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLessonActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLessonSchool, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.UltraTabPageControl8.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCentre.ResumeLayout(False)
        Me.pnlCentre.PerformLayout()
        CType(Me.cbxCentreActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCentreActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCentre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.UltraTabPageControl9.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGroup.ResumeLayout(False)
        CType(Me.lvSelectedGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvAvailableGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl13.ResumeLayout(False)
        Me.UltraTabPageControl13.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEvents.ResumeLayout(False)
        CType(Me.lvSelectedEvents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvAvailableEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl10.ResumeLayout(False)
        Me.UltraTabPageControl10.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlActivities.ResumeLayout(False)
        CType(Me.lvSelectedActivities, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvAvailableActivities, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl11.ResumeLayout(False)
        Me.UltraTabPageControl11.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDiary.ResumeLayout(False)
        Me.pnlDiary.PerformLayout()
        CType(Me.txtMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAvailableAtTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.calAvailableOnDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmReportWizard_Fill_Panel.ResumeLayout(False)
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcWizard.ResumeLayout(False)
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeUserFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
