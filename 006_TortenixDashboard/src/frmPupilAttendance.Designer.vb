<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPupilAttendance
    Inherits frmEditBase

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
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Activity Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblPupilAttendance", -1)
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiaryVenueId")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilTuitionDetail")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Offset")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Duration")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RegisterKey")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilAttendance")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrgDuration")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrgOffset")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryVenue")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilTuitionDetail")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRegisterKey")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AttendanceDate", 0)
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionNo", 1)
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionMakeupNo", 2)
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Time", 3)
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Table of sessions", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Pupil name, Activity Plan description, Venue description and Provision descrip" &
                "tion", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.cbxRegisterKey = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblActivityPlanDsc = New System.Windows.Forms.Label()
        Me.lblVenueDsc = New System.Windows.Forms.Label()
        Me.lblPupilName = New System.Windows.Forms.Label()
        Me.lblProvisionDsc = New System.Windows.Forms.Label()
        Me.dgAttendance = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsPupilAttendance = New System.Windows.Forms.BindingSource(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRegisterKey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgAttendance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsPupilAttendance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxRegisterKey)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(784, 258)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxRegisterKey
        '
        Me.cbxRegisterKey.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxRegisterKey.LimitToList = True
        Me.cbxRegisterKey.Location = New System.Drawing.Point(284, 128)
        Me.cbxRegisterKey.MaxDropDownItems = 10
        Me.cbxRegisterKey.Name = "cbxRegisterKey"
        Me.cbxRegisterKey.Size = New System.Drawing.Size(120, 22)
        Me.cbxRegisterKey.TabIndex = 182
        UltraToolTipInfo1.ToolTipTextFormatted = "Select the Activity Group that<br/> this Activity belongs to. Activity <br/>Group" &
    "s need to be set up before <br/>Activities."
        UltraToolTipInfo1.ToolTipTitle = "Activity Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxRegisterKey, UltraToolTipInfo1)
        Me.cbxRegisterKey.Visible = False
        '
        'lblActivityPlanDsc
        '
        Me.lblActivityPlanDsc.AutoSize = True
        Me.lblActivityPlanDsc.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActivityPlanDsc.Location = New System.Drawing.Point(12, 41)
        Me.lblActivityPlanDsc.Name = "lblActivityPlanDsc"
        Me.lblActivityPlanDsc.Size = New System.Drawing.Size(104, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.lblActivityPlanDsc, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lblActivityPlanDsc.TabIndex = 177
        Me.lblActivityPlanDsc.Text = "ActivityPlanDsc"
        '
        'lblVenueDsc
        '
        Me.lblVenueDsc.AutoSize = True
        Me.lblVenueDsc.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVenueDsc.Location = New System.Drawing.Point(12, 70)
        Me.lblVenueDsc.Name = "lblVenueDsc"
        Me.lblVenueDsc.Size = New System.Drawing.Size(73, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.lblVenueDsc, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lblVenueDsc.TabIndex = 178
        Me.lblVenueDsc.Text = "VenueDsc"
        '
        'lblPupilName
        '
        Me.lblPupilName.AutoSize = True
        Me.lblPupilName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPupilName.Location = New System.Drawing.Point(12, 13)
        Me.lblPupilName.Name = "lblPupilName"
        Me.lblPupilName.Size = New System.Drawing.Size(76, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.lblPupilName, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lblPupilName.TabIndex = 179
        Me.lblPupilName.Text = "PupilName"
        '
        'lblProvisionDsc
        '
        Me.lblProvisionDsc.AutoSize = True
        Me.lblProvisionDsc.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProvisionDsc.Location = New System.Drawing.Point(12, 97)
        Me.lblProvisionDsc.Name = "lblProvisionDsc"
        Me.lblProvisionDsc.Size = New System.Drawing.Size(90, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.lblProvisionDsc, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lblProvisionDsc.TabIndex = 180
        Me.lblProvisionDsc.Text = "ProvisionDsc"
        '
        'dgAttendance
        '
        Me.dgAttendance.DataSource = Me.bsPupilAttendance
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgAttendance.DisplayLayout.Appearance = Appearance12
        Me.dgAttendance.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn5.Header.VisiblePosition = 0
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.VisiblePosition = 3
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.Header.VisiblePosition = 8
        UltraGridColumn8.Header.VisiblePosition = 10
        UltraGridColumn8.Hidden = True
        UltraGridColumn9.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn9.Header.VisiblePosition = 6
        UltraGridColumn10.EditorComponent = Me.cbxRegisterKey
        UltraGridColumn10.Header.Caption = "Attendance"
        UltraGridColumn10.Header.VisiblePosition = 7
        UltraGridColumn10.Width = 125
        UltraGridColumn11.Header.VisiblePosition = 14
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.Header.VisiblePosition = 9
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.Header.VisiblePosition = 11
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.Header.VisiblePosition = 12
        UltraGridColumn14.Hidden = True
        UltraGridColumn15.Header.VisiblePosition = 13
        UltraGridColumn15.Hidden = True
        UltraGridColumn16.Header.VisiblePosition = 15
        UltraGridColumn16.Hidden = True
        UltraGridColumn17.Header.VisiblePosition = 16
        UltraGridColumn17.Hidden = True
        UltraGridColumn18.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn18.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn18.DataType = GetType(Date)
        UltraGridColumn18.Format = ""
        UltraGridColumn18.Header.Caption = "Date"
        UltraGridColumn18.Header.VisiblePosition = 4
        UltraGridColumn18.Width = 77
        UltraGridColumn19.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn19.DataType = GetType(Short)
        UltraGridColumn19.Header.Caption = "Session No"
        UltraGridColumn19.Header.VisiblePosition = 1
        UltraGridColumn19.Width = 76
        UltraGridColumn20.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn20.DataType = GetType(Short)
        UltraGridColumn20.Header.Caption = "Makeup No"
        UltraGridColumn20.Header.VisiblePosition = 2
        UltraGridColumn20.Width = 74
        UltraGridColumn4.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn4.DataType = GetType(Date)
        UltraGridColumn4.Header.VisiblePosition = 5
        UltraGridColumn4.MaskInput = "{time}"
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn4})
        Me.dgAttendance.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgAttendance.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgAttendance.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.dgAttendance.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgAttendance.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance2
        Me.dgAttendance.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgAttendance.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.dgAttendance.DisplayLayout.MaxColScrollRegions = 1
        Me.dgAttendance.DisplayLayout.MaxRowScrollRegions = 1
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgAttendance.DisplayLayout.Override.ActiveCellAppearance = Appearance7
        Appearance8.BackColor = System.Drawing.SystemColors.Highlight
        Appearance8.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgAttendance.DisplayLayout.Override.ActiveRowAppearance = Appearance8
        Me.dgAttendance.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgAttendance.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Me.dgAttendance.DisplayLayout.Override.CardAreaAppearance = Appearance10
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Appearance11.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgAttendance.DisplayLayout.Override.CellAppearance = Appearance11
        Me.dgAttendance.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgAttendance.DisplayLayout.Override.CellPadding = 0
        Appearance1.BackColor = System.Drawing.SystemColors.Control
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.dgAttendance.DisplayLayout.Override.GroupByRowAppearance = Appearance1
        Appearance6.TextHAlignAsString = "Left"
        Me.dgAttendance.DisplayLayout.Override.HeaderAppearance = Appearance6
        Me.dgAttendance.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgAttendance.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Me.dgAttendance.DisplayLayout.Override.RowAppearance = Appearance4
        Me.dgAttendance.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgAttendance.DisplayLayout.Override.TemplateAddRowAppearance = Appearance14
        Me.dgAttendance.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgAttendance.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgAttendance.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgAttendance.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAttendance.Location = New System.Drawing.Point(0, 0)
        Me.dgAttendance.Name = "dgAttendance"
        Me.dgAttendance.Size = New System.Drawing.Size(606, 258)
        Me.dgAttendance.TabIndex = 181
        Me.dgAttendance.Text = "UltraGrid1"
        UltraToolTipInfo2.ToolTipText = "Table of sessions"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgAttendance, UltraToolTipInfo2)
        '
        'bsPupilAttendance
        '
        Me.bsPupilAttendance.DataSource = GetType(Tortenix.DataObject.Models.tblPupilAttendance)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblPupilName)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblActivityPlanDsc)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblVenueDsc)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblProvisionDsc)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        UltraToolTipInfo3.ToolTipText = "Pupil name, Activity Plan description, Venue description and Provision description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.SplitContainer1.Panel1, UltraToolTipInfo3)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgAttendance)
        Me.SplitContainer1.Size = New System.Drawing.Size(784, 258)
        Me.SplitContainer1.SplitterDistance = 174
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.TabIndex = 183
        '
        'frmPupilAttendance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 445)
        Me.Name = "frmPupilAttendance"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Pupil Attendance"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRegisterKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgAttendance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPupilAttendance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPupilName As Label
    Friend WithEvents lblVenueDsc As Label
    Friend WithEvents lblActivityPlanDsc As Label
    Friend WithEvents lblProvisionDsc As Label
    Friend WithEvents dgAttendance As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsPupilAttendance As BindingSource
    Friend WithEvents cbxRegisterKey As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents SplitContainer1 As SplitContainer
End Class
