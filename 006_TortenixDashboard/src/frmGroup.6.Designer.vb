Partial Class frmGroup
    Inherits frmRecordCardBase

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Group Name", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Group Name", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraTab24 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab25 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab26 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab27 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab28 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab29 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab30 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        '
        '_tabLeavers_Toolbars_Dock_Area_Top
        '
        Me._tabLeavers_Toolbars_Dock_Area_Top.Name = "_tabLeavers_Toolbars_Dock_Area_Top"
        Me._tabLeavers_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1018, 27)
        Me._tabLeavers_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbLeavers
        '
        'TabNotes
        '
        Me.TabNotes.Controls.Add(Me.txtNotes)
        Me.TabNotes.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabNotes.Name = "TabNotes"
        Me.TabNotes.Size = New System.Drawing.Size(1018, 395)
        '
        'txtNotes
        '
        Me.txtNotes.AutoFitPastedImages = False
        Me.txtNotes.DegradePastedImages = False
        Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotes.Location = New System.Drawing.Point(0, 0)
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.PlainText = ""
        Me.txtNotes.RTFText = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fswiss\fprq2\fcharset0 Calibri Western;" &
    "}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\sa200\sl276\slmult1\lang2057\f0\fs22\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txtNotes.Size = New System.Drawing.Size(1018, 395)
        Me.txtNotes.SpellCheckingMode = Infragistics.Win.UltraWinSpellChecker.SpellCheckingMode.AutoIncremental
        Me.txtNotes.TabIndex = 0
        Me.txtNotes.WordWrap = False
        '
        'TabCorrespondence
        '
        Me.TabCorrespondence.Controls.Add(Me.TortenixCustomerNotes1)
        Me.TabCorrespondence.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabCorrespondence.Name = "TabCorrespondence"
        Me.TabCorrespondence.Size = New System.Drawing.Size(1018, 395)
        '
        'TortenixCustomerNotes1
        '
        Me.TortenixCustomerNotes1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixCustomerNotes1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixCustomerNotes1.Name = "TortenixCustomerNotes1"
        Me.TortenixCustomerNotes1.Size = New System.Drawing.Size(1018, 395)
        Me.TortenixCustomerNotes1.TabIndex = 0
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.TortenixResourceHireLoan1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1018, 395)
        '
        'TortenixResourceHireLoan1
        '
        Me.TortenixResourceHireLoan1.CurrentHiresOnly = False
        Me.TortenixResourceHireLoan1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixResourceHireLoan1.HasChanges = False
        Me.TortenixResourceHireLoan1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixResourceHireLoan1.Name = "TortenixResourceHireLoan1"
        Me.TortenixResourceHireLoan1.Size = New System.Drawing.Size(1018, 395)
        Me.TortenixResourceHireLoan1.TabIndex = 0
        '
        'lblGroupName
        '
        Appearance22.TextHAlignAsString = "Right"
        Me.lblGroupName.Appearance = Appearance22
        Me.lblGroupName.Location = New System.Drawing.Point(15, 13)
        Me.lblGroupName.Name = "lblGroupName"
        Me.lblGroupName.Size = New System.Drawing.Size(100, 17)
        Me.lblGroupName.TabIndex = 0
        Me.lblGroupName.Text = "Group Name:"
        UltraToolTipInfo22.ToolTipTextFormatted = "Type a name for<br/>this group.<br/>"
        UltraToolTipInfo22.ToolTipTitle = "Group Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblGroupName, UltraToolTipInfo22)
        '
        'txtGroupName
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtGroupName, Tortenix.CoreV4.EnableType.[True])
        Me.txtGroupName.Location = New System.Drawing.Point(121, 9)
        Me.txtGroupName.Name = "txtGroupName"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtGroupName, 2)
        Me.txtGroupName.Size = New System.Drawing.Size(319, 21)
        Me.txtGroupName.TabIndex = 5
        UltraToolTipInfo24.ToolTipTextFormatted = "Type a name for<br/>this group.<br/>"
        UltraToolTipInfo24.ToolTipTitle = "Group Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtGroupName, UltraToolTipInfo24)
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabDetails)
        Me.TabControl1.Controls.Add(Me.TabCurrentMembers)
        Me.TabControl1.Controls.Add(Me.TabNotes)
        Me.TabControl1.Controls.Add(Me.TabCorrespondence)
        Me.TabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.TabControl1.Controls.Add(Me.tabLeavers)
        Me.TabControl1.Controls.Add(Me.tabSchedule)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.TabControl1.Location = New System.Drawing.Point(0, 44)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.TabControl1.Size = New System.Drawing.Size(1022, 421)
        Me.TabControl1.TabIndex = 0
        UltraTab24.Key = "Details"
        UltraTab24.TabPage = Me.TabDetails
        UltraTab24.Text = "Details"
        UltraTab25.Key = "Schedule"
        UltraTab25.TabPage = Me.tabSchedule
        UltraTab25.Text = "Schedule"
        UltraTab26.Key = "CurrentMembers"
        UltraTab26.TabPage = Me.TabCurrentMembers
        UltraTab26.Text = "Current Members"
        UltraTab27.Key = "Leavers"
        UltraTab27.TabPage = Me.tabLeavers
        UltraTab27.Text = "Leavers"
        UltraTab28.Key = "Notes"
        UltraTab28.TabPage = Me.TabNotes
        UltraTab28.Text = "Notes"
        UltraTab29.Key = "Correspondence"
        UltraTab29.TabPage = Me.TabCorrespondence
        UltraTab29.Text = "Correspondence"
        UltraTab30.Key = "HireLoan"
        UltraTab30.TabPage = Me.UltraTabPageControl1
        UltraTab30.Text = "Hire Details"
        Me.TabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab24, UltraTab25, UltraTab26, UltraTab27, UltraTab28, UltraTab29, UltraTab30})
        Me.TabControl1.TabStop = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1018, 395)
        '
        'frmGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1022, 654)
        Me.Name = "frmGroup"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Groups"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCoachRoute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCoachRouteStop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCurrentMemberBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSponsor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxWaitingListSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxWaitingListRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxWaitingListActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxWaitingListBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLeaveReason, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLeaversBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabDetails.ResumeLayout(False)
        Me.TabDetails.PerformLayout()
        CType(Me.chkDefaultActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDefaultActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAvailableOnline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFaxNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGAEnabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxVATCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChargeable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxGenre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCurrentMembers.ResumeLayout(False)
        Me.TabCurrentMembers_Fill_Panel.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgMembers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsCurrentMembers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCurrentMembers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgWaitingList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsGroupWaitingList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbWaitingList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLeavers.ResumeLayout(False)
        Me.tabLeavers.PerformLayout()
        CType(Me.dgLeavers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLeavers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbLeavers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabNotes.ResumeLayout(False)
        Me.TabCorrespondence.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.txtGroupName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        CType(Me.DataView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
