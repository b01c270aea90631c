<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEventGroupBooking
    Inherits Tortenix.Dashboard.frmInputBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Find Pupil", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEventGroupBooking))
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the number of pupil chase letters that can be sent", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Calculate Tuition Items", Infragistics.Win.DefaultableBoolean.[Default])
        Me.txtContactAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtContactName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnFindContact = New Infragistics.Win.Misc.UltraButton()
        Me.txtNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblEventCode = New Infragistics.Win.Misc.UltraLabel()
        Me.lblEventType = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblNoOfLetters = New Infragistics.Win.Misc.UltraLabel()
        Me.nudNoOfPupils = New System.Windows.Forms.NumericUpDown()
        Me.chkFSM = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContactAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContactName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNoOfPupils, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFSM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkFSM)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNoOfLetters)
        Me.frmBase_Fill_Panel.Controls.Add(Me.nudNoOfPupils)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblEventType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblEventCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnFindContact)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtContactName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtContactAddress)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(563, 179)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'txtContactAddress
        '
        Appearance1.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtContactAddress.Appearance = Appearance1
        Me.txtContactAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtContactAddress.Location = New System.Drawing.Point(367, 62)
        Me.txtContactAddress.Multiline = True
        Me.txtContactAddress.Name = "txtContactAddress"
        Me.txtContactAddress.ReadOnly = True
        Me.txtContactAddress.Size = New System.Drawing.Size(184, 89)
        Me.txtContactAddress.TabIndex = 21
        Me.txtContactAddress.TabStop = False
        UltraToolTipInfo1.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo1.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtContactAddress, UltraToolTipInfo1)
        '
        'txtContactName
        '
        Appearance5.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtContactName.Appearance = Appearance5
        Me.txtContactName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtContactName.Location = New System.Drawing.Point(367, 42)
        Me.txtContactName.Name = "txtContactName"
        Me.txtContactName.ReadOnly = True
        Me.txtContactName.Size = New System.Drawing.Size(184, 21)
        Me.txtContactName.TabIndex = 20
        Me.txtContactName.TabStop = False
        UltraToolTipInfo2.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo2.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtContactName, UltraToolTipInfo2)
        '
        'btnFindContact
        '
        Me.btnFindContact.Location = New System.Drawing.Point(367, 19)
        Me.btnFindContact.Name = "btnFindContact"
        Me.btnFindContact.Size = New System.Drawing.Size(184, 23)
        Me.btnFindContact.TabIndex = 132
        Me.btnFindContact.Text = "Find Contact..."
        UltraToolTipInfo3.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo3.ToolTipTextFormatted")
        UltraToolTipInfo3.ToolTipTitle = "Find Pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindContact, UltraToolTipInfo3)
        '
        'txtNotes
        '
        Me.txtNotes.Location = New System.Drawing.Point(107, 82)
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(224, 21)
        Me.txtNotes.TabIndex = 134
        '
        'lblEventCode
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.lblEventCode.Appearance = Appearance8
        Me.lblEventCode.Location = New System.Drawing.Point(3, 86)
        Me.lblEventCode.Name = "lblEventCode"
        Me.lblEventCode.Size = New System.Drawing.Size(73, 23)
        Me.lblEventCode.TabIndex = 133
        Me.lblEventCode.Text = "Notes:"
        '
        'lblEventType
        '
        Appearance6.TextHAlignAsString = "Right"
        Me.lblEventType.Appearance = Appearance6
        Me.lblEventType.Location = New System.Drawing.Point(12, 24)
        Me.lblEventType.Name = "lblEventType"
        Me.lblEventType.Size = New System.Drawing.Size(68, 23)
        Me.lblEventType.TabIndex = 136
        Me.lblEventType.Text = "School:"
        '
        'cbxSchool
        '
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSchool.DisplayLayout.Appearance = Appearance21
        Me.cbxSchool.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSchool.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance28.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance28.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance28.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchool.DisplayLayout.GroupByBox.Appearance = Appearance28
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchool.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance18
        Me.cbxSchool.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance29.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance29.BackColor2 = System.Drawing.SystemColors.Control
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchool.DisplayLayout.GroupByBox.PromptAppearance = Appearance29
        Me.cbxSchool.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSchool.DisplayLayout.MaxRowScrollRegions = 1
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Appearance34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSchool.DisplayLayout.Override.ActiveCellAppearance = Appearance34
        Appearance39.BackColor = System.Drawing.SystemColors.Highlight
        Appearance39.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSchool.DisplayLayout.Override.ActiveRowAppearance = Appearance39
        Me.cbxSchool.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSchool.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSchool.DisplayLayout.Override.CardAreaAppearance = Appearance14
        Appearance42.BorderColor = System.Drawing.Color.Silver
        Appearance42.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSchool.DisplayLayout.Override.CellAppearance = Appearance42
        Me.cbxSchool.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxSchool.DisplayLayout.Override.CellPadding = 0
        Appearance22.BackColor = System.Drawing.SystemColors.Control
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchool.DisplayLayout.Override.GroupByRowAppearance = Appearance22
        Appearance9.TextHAlignAsString = "Left"
        Me.cbxSchool.DisplayLayout.Override.HeaderAppearance = Appearance9
        Me.cbxSchool.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxSchool.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Me.cbxSchool.DisplayLayout.Override.RowAppearance = Appearance25
        Me.cbxSchool.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSchool.DisplayLayout.Override.TemplateAddRowAppearance = Appearance11
        Me.cbxSchool.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSchool.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSchool.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSchool.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxSchool.Location = New System.Drawing.Point(107, 24)
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(225, 22)
        Me.cbxSchool.TabIndex = 135
        '
        'lblNoOfLetters
        '
        Me.lblNoOfLetters.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblNoOfLetters.Location = New System.Drawing.Point(12, 54)
        Me.lblNoOfLetters.Name = "lblNoOfLetters"
        Me.lblNoOfLetters.Size = New System.Drawing.Size(89, 24)
        Me.lblNoOfLetters.TabIndex = 138
        Me.lblNoOfLetters.Text = "No of pupils:"
        '
        'nudNoOfPupils
        '
        Me.nudNoOfPupils.Location = New System.Drawing.Point(107, 52)
        Me.nudNoOfPupils.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.nudNoOfPupils.Name = "nudNoOfPupils"
        Me.nudNoOfPupils.Size = New System.Drawing.Size(56, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.nudNoOfPupils, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nudNoOfPupils.TabIndex = 137
        Me.nudNoOfPupils.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        UltraToolTipInfo4.ToolTipText = "Select the number of pupil chase letters that can be sent"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nudNoOfPupils, UltraToolTipInfo4)
        '
        'chkFSM
        '
        Me.chkFSM.BackColor = System.Drawing.Color.Transparent
        Me.chkFSM.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkFSM.Location = New System.Drawing.Point(107, 112)
        Me.chkFSM.Name = "chkFSM"
        Me.chkFSM.Size = New System.Drawing.Size(225, 24)
        Me.chkFSM.TabIndex = 139
        Me.chkFSM.Text = "Free School Meals"
        UltraToolTipInfo5.ToolTipTextFormatted = "Tick this box it you want to calculate<br/>the payer billed tuition."
        UltraToolTipInfo5.ToolTipTitle = "Calculate Tuition Items"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkFSM, UltraToolTipInfo5)
        '
        'frmEventGroupBooking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(563, 368)
        Me.Name = "frmEventGroupBooking"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "New Event Group Booking"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContactAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContactName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNoOfPupils, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFSM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnFindContact As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtContactName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtContactAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblEventCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblEventType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblNoOfLetters As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents nudNoOfPupils As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkFSM As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
