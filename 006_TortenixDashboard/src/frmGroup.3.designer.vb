Partial Class frmGroup
    Inherits frmRecordCardBase

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Teacher ", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Genre", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Gift Aid Enabled", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Group's Address", Infragistics.Win.ToolTipImage.[Default], "Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Fax Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Telephone Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Group's fax number", Infragistics.Win.ToolTipImage.[Default], "Fax Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Group's telephone number", Infragistics.Win.ToolTipImage.[Default], "Telephone Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Teacher ", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Department", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Area", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Charge Category", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the teacher from the drop down menu", Infragistics.Win.ToolTipImage.[Default], "Genre", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Department", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Area", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select a ledger code from the menu", Infragistics.Win.ToolTipImage.[Default], "Ledger Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Gift Aid Enabled", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "VAT Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "VAT Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant billing type from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Chargeable Membership?", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Genre", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Genre", Infragistics.Win.DefaultableBoolean.[Default])
        '
        'TabDetails
        '
        Me.TabDetails.Controls.Add(Me.cbxBillingType)
        Me.TabDetails.Controls.Add(Me.chkChargeable)
        Me.TabDetails.Controls.Add(Me.lblGenre)
        Me.TabDetails.Controls.Add(Me.cbxGenre)
        Me.TabDetails.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabDetails.Name = "TabDetails"
        Me.TabDetails.Size = New System.Drawing.Size(1018, 395)
        '
        'chkDefaultActivityRate
        '
        Me.chkDefaultActivityRate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDefaultActivityRate.Location = New System.Drawing.Point(323, 152)
        Me.chkDefaultActivityRate.Name = "chkDefaultActivityRate"
        Me.chkDefaultActivityRate.Size = New System.Drawing.Size(100, 25)
        Me.chkDefaultActivityRate.TabIndex = 49
        Me.chkDefaultActivityRate.Text = "Default Charge:"
        UltraToolTipInfo2.ToolTipTitle = "Teacher "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDefaultActivityRate, UltraToolTipInfo2)
        '
        'cbxDefaultActivityRate
        '
        Me.cbxDefaultActivityRate.Location = New System.Drawing.Point(429, 152)
        Me.cbxDefaultActivityRate.Name = "cbxDefaultActivityRate"
        Me.cbxDefaultActivityRate.Size = New System.Drawing.Size(189, 22)
        Me.cbxDefaultActivityRate.TabIndex = 50
        UltraToolTipInfo39.ToolTipTextFormatted = "Select a Genre for<br/>this group.<br/>"
        UltraToolTipInfo39.ToolTipTitle = "Genre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDefaultActivityRate, UltraToolTipInfo39)
        Me.cbxDefaultActivityRate.Visible = False
        '
        'chkAvailableOnline
        '
        Me.chkAvailableOnline.Location = New System.Drawing.Point(710, 208)
        Me.chkAvailableOnline.Name = "chkAvailableOnline"
        Me.chkAvailableOnline.Size = New System.Drawing.Size(145, 20)
        Me.chkAvailableOnline.TabIndex = 48
        Me.chkAvailableOnline.Text = "Available Online"
        UltraToolTipInfo1.ToolTipTextFormatted = "Tick this box if you can claim <br/>gift aid for this group"
        UltraToolTipInfo1.ToolTipTitle = "Gift Aid Enabled"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAvailableOnline, UltraToolTipInfo1)
        '
        'txtGroupAddress
        '
        Me.txtGroupAddress.AddressLine1 = Nothing
        Me.txtGroupAddress.AddressLine2 = Nothing
        Me.txtGroupAddress.BackColor = System.Drawing.Color.Transparent
        Me.txtGroupAddress.Country = "United Kingdom"
        Me.txtGroupAddress.County = Nothing
        Me.txtGroupAddress.Location = New System.Drawing.Point(82, 34)
        Me.txtGroupAddress.Name = "txtGroupAddress"
        Me.txtGroupAddress.PostCode = Nothing
        Me.txtGroupAddress.Size = New System.Drawing.Size(248, 96)
        Me.txtGroupAddress.TabIndex = 42
        Me.txtGroupAddress.Town = Nothing
        UltraToolTipInfo18.ToolTipText = "Enter Group's Address"
        UltraToolTipInfo18.ToolTipTextFormatted = "Enter a contact address<br/>for this group.&edsp;&edsp;Use the&edsp;<br/>postcode lo" & _
    "okup (the<br/>magnifying glass to the<br/>right of the address box)<br/>to speed" & _
    " things up.<br/>"
        UltraToolTipInfo18.ToolTipTitle = "Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtGroupAddress, UltraToolTipInfo18)
        '
        'lblFaxNo
        '
        Appearance11.TextHAlignAsString = "Right"
        Me.lblFaxNo.Appearance = Appearance11
        Me.lblFaxNo.Location = New System.Drawing.Point(21, 166)
        Me.lblFaxNo.Name = "lblFaxNo"
        Me.lblFaxNo.Size = New System.Drawing.Size(54, 23)
        Me.lblFaxNo.TabIndex = 43
        Me.lblFaxNo.Text = "Fax No:"
        UltraToolTipInfo5.ToolTipTextFormatted = "Enter a fax number<br/>for this group.<br/>"
        UltraToolTipInfo5.ToolTipTitle = "Fax Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblFaxNo, UltraToolTipInfo5)
        '
        'lblTelNo
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.lblTelNo.Appearance = Appearance12
        Me.lblTelNo.Location = New System.Drawing.Point(21, 137)
        Me.lblTelNo.Name = "lblTelNo"
        Me.lblTelNo.Size = New System.Drawing.Size(54, 23)
        Me.lblTelNo.TabIndex = 44
        Me.lblTelNo.Text = "Tel No:"
        UltraToolTipInfo6.ToolTipTextFormatted = "Enter a contact telephone<br/>number for this group.<br/>"
        UltraToolTipInfo6.ToolTipTitle = "Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblTelNo, UltraToolTipInfo6)
        '
        'txtFaxNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtFaxNo, Tortenix.CoreV4.EnableType.EnabledRestricted)
        Me.txtFaxNo.Location = New System.Drawing.Point(82, 164)
        Me.txtFaxNo.Name = "txtFaxNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtFaxNo, 2)
        Me.txtFaxNo.Size = New System.Drawing.Size(158, 21)
        Me.txtFaxNo.TabIndex = 45
        UltraToolTipInfo21.ToolTipText = "Enter Group's fax number"
        UltraToolTipInfo21.ToolTipTextFormatted = "Enter a fax number<br/>for this group.<br/>"
        UltraToolTipInfo21.ToolTipTitle = "Fax Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFaxNo, UltraToolTipInfo21)
        '
        'txtTelNo
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtTelNo, Tortenix.CoreV4.EnableType.EnabledRestricted)
        Me.txtTelNo.Location = New System.Drawing.Point(82, 137)
        Me.txtTelNo.Name = "txtTelNo"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtTelNo, 2)
        Me.txtTelNo.Size = New System.Drawing.Size(158, 21)
        Me.txtTelNo.TabIndex = 46
        UltraToolTipInfo22.ToolTipText = "Enter Group's telephone number"
        UltraToolTipInfo22.ToolTipTextFormatted = "Enter a contact telephone<br/>number for this group.<br/>"
        UltraToolTipInfo22.ToolTipTitle = "Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTelNo, UltraToolTipInfo22)
        '
        'lblAddress
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.lblAddress.Appearance = Appearance3
        Me.lblAddress.Location = New System.Drawing.Point(21, 30)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(54, 23)
        Me.lblAddress.TabIndex = 47
        Me.lblAddress.Text = "Address:"
        UltraToolTipInfo31.ToolTipTextFormatted = "Enter a contact address<br/>for this group.&edsp;&edsp;Use the&edsp;<br/>postcode lo" & _
    "okup (the<br/>magnifying glass to the<br/>right of the address box)<br/>to speed" & _
    " things up.<br/>"
        UltraToolTipInfo31.ToolTipTitle = "Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblAddress, UltraToolTipInfo31)
        '
        'lblLedgerCode
        '
        Appearance5.TextHAlignAsString = "Right"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblLedgerCode.Appearance = Appearance5
        Me.lblLedgerCode.Location = New System.Drawing.Point(-18, 192)
        Me.lblLedgerCode.Name = "lblLedgerCode"
        Me.lblLedgerCode.Size = New System.Drawing.Size(93, 23)
        Me.lblLedgerCode.TabIndex = 41
        Me.lblLedgerCode.Text = "Ledger Code:"
        '
        'chkTeacher
        '
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Location = New System.Drawing.Point(356, 34)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.Size = New System.Drawing.Size(67, 25)
        Me.chkTeacher.TabIndex = 22
        Me.chkTeacher.Text = "Teacher"
        UltraToolTipInfo38.ToolTipTextFormatted = "Tick this if you want to assign <br/>a teacher to this group."
        UltraToolTipInfo38.ToolTipTitle = "Teacher "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo38)
        '
        'lblDepartment
        '
        Appearance58.TextHAlignAsString = "Right"
        Appearance58.TextVAlignAsString = "Middle"
        Me.lblDepartment.Appearance = Appearance58
        Me.lblDepartment.Location = New System.Drawing.Point(323, 64)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(100, 23)
        Me.lblDepartment.TabIndex = 40
        Me.lblDepartment.Text = "Department:"
        UltraToolTipInfo7.ToolTipTextFormatted = "Select a the department&edsp;<br/>that controls this group"
        UltraToolTipInfo7.ToolTipTitle = "Department"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDepartment, UltraToolTipInfo7)
        '
        'lblArea
        '
        Appearance15.TextHAlignAsString = "Right"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblArea.Appearance = Appearance15
        Me.lblArea.Location = New System.Drawing.Point(323, 94)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(100, 23)
        Me.lblArea.TabIndex = 39
        Me.lblArea.Text = "Area:"
        UltraToolTipInfo8.ToolTipTextFormatted = "Select the area that this group is in"
        UltraToolTipInfo8.ToolTipTitle = "Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblArea, UltraToolTipInfo8)
        '
        'lblFunding
        '
        Appearance14.TextHAlignAsString = "Right"
        Appearance14.TextVAlignAsString = "Middle"
        Me.lblFunding.Appearance = Appearance14
        Me.lblFunding.Location = New System.Drawing.Point(323, 124)
        Me.lblFunding.Name = "lblFunding"
        Me.lblFunding.Size = New System.Drawing.Size(100, 23)
        Me.lblFunding.TabIndex = 37
        Me.lblFunding.Text = "Charge Category:"
        UltraToolTipInfo23.ToolTipTextFormatted = "Select a Charge Category For this Group"
        UltraToolTipInfo23.ToolTipTitle = "Charge Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblFunding, UltraToolTipInfo23)
        '
        'cbxTeacher
        '
        Me.cbxTeacher.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxTeacher.Location = New System.Drawing.Point(429, 34)
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(189, 22)
        Me.cbxTeacher.TabIndex = 23
        UltraToolTipInfo9.ToolTipText = "Select the teacher from the drop down menu"
        UltraToolTipInfo9.ToolTipTextFormatted = "Select a Genre for<br/>this group.<br/>"
        UltraToolTipInfo9.ToolTipTitle = "Genre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo9)
        Me.cbxTeacher.Visible = False
        '
        'cbxDepartment
        '
        Me.cbxDepartment.Location = New System.Drawing.Point(429, 64)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(189, 22)
        Me.cbxDepartment.TabIndex = 24
        UltraToolTipInfo13.ToolTipTextFormatted = "Select a the department&edsp;<br/>that controls this group"
        UltraToolTipInfo13.ToolTipTitle = "Department"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDepartment, UltraToolTipInfo13)
        '
        'cbxArea
        '
        Me.cbxArea.Location = New System.Drawing.Point(429, 94)
        Me.cbxArea.Name = "cbxArea"
        Me.cbxArea.Size = New System.Drawing.Size(189, 22)
        Me.cbxArea.TabIndex = 25
        UltraToolTipInfo10.ToolTipTextFormatted = "Select the area that this group is in"
        UltraToolTipInfo10.ToolTipTitle = "Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxArea, UltraToolTipInfo10)
        '
        'cbxLedgerCode
        '
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxLedgerCode.DisplayLayout.Appearance = Appearance59
        Me.cbxLedgerCode.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxLedgerCode.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance60.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance60.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance60.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance60.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.Appearance = Appearance60
        Appearance61.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance61
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance62.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance62.BackColor2 = System.Drawing.SystemColors.Control
        Appearance62.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance62.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.PromptAppearance = Appearance62
        Me.cbxLedgerCode.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxLedgerCode.DisplayLayout.MaxRowScrollRegions = 1
        Appearance63.BackColor = System.Drawing.SystemColors.Window
        Appearance63.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveCellAppearance = Appearance63
        Appearance64.BackColor = System.Drawing.SystemColors.Highlight
        Appearance64.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveRowAppearance = Appearance64
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.CardAreaAppearance = Appearance65
        Appearance66.BorderColor = System.Drawing.Color.Silver
        Appearance66.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxLedgerCode.DisplayLayout.Override.CellAppearance = Appearance66
        Me.cbxLedgerCode.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxLedgerCode.DisplayLayout.Override.CellPadding = 0
        Appearance67.BackColor = System.Drawing.SystemColors.Control
        Appearance67.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance67.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance67.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance67.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.GroupByRowAppearance = Appearance67
        Appearance68.TextHAlignAsString = "Left"
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderAppearance = Appearance68
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance69.BackColor = System.Drawing.SystemColors.Window
        Appearance69.BorderColor = System.Drawing.Color.Silver
        Me.cbxLedgerCode.DisplayLayout.Override.RowAppearance = Appearance69
        Me.cbxLedgerCode.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance70.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxLedgerCode.DisplayLayout.Override.TemplateAddRowAppearance = Appearance70
        Me.cbxLedgerCode.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxLedgerCode.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxLedgerCode.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxLedgerCode.Location = New System.Drawing.Point(82, 192)
        Me.cbxLedgerCode.Name = "cbxLedgerCode"
        Me.cbxLedgerCode.Size = New System.Drawing.Size(197, 22)
        Me.cbxLedgerCode.TabIndex = 18
        UltraToolTipInfo30.ToolTipText = "Select a ledger code from the menu"
        UltraToolTipInfo30.ToolTipTextFormatted = "Select a ledger code for <br/>this group"
        UltraToolTipInfo30.ToolTipTitle = "Ledger Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxLedgerCode, UltraToolTipInfo30)
        '
        'chkGAEnabled
        '
        Me.chkGAEnabled.Location = New System.Drawing.Point(710, 182)
        Me.chkGAEnabled.Name = "chkGAEnabled"
        Me.chkGAEnabled.Size = New System.Drawing.Size(145, 20)
        Me.chkGAEnabled.TabIndex = 21
        Me.chkGAEnabled.Text = "Gift Aid Enabled"
        UltraToolTipInfo24.ToolTipTextFormatted = "Tick this box if you can claim <br/>gift aid for this group"
        UltraToolTipInfo24.ToolTipTitle = "Gift Aid Enabled"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkGAEnabled, UltraToolTipInfo24)
        '
        'lblVATCode
        '
        Appearance55.TextHAlignAsString = "Right"
        Appearance55.TextVAlignAsString = "Middle"
        Me.lblVATCode.Appearance = Appearance55
        Me.lblVATCode.Location = New System.Drawing.Point(599, 93)
        Me.lblVATCode.Name = "lblVATCode"
        Me.lblVATCode.Size = New System.Drawing.Size(104, 23)
        Me.lblVATCode.TabIndex = 28
        Me.lblVATCode.Text = "VAT Code:"
        UltraToolTipInfo3.ToolTipTextFormatted = "Select A VAT Code to apply to <br/>this Group"
        UltraToolTipInfo3.ToolTipTitle = "VAT Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblVATCode, UltraToolTipInfo3)
        '
        'cbxVATCode
        '
        Me.cbxVATCode.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxVATCode.LimitToList = True
        Me.cbxVATCode.Location = New System.Drawing.Point(710, 93)
        Me.cbxVATCode.MaxDropDownItems = 10
        Me.cbxVATCode.MaxLength = 30
        Me.cbxVATCode.Name = "cbxVATCode"
        Me.cbxVATCode.Size = New System.Drawing.Size(197, 22)
        Me.cbxVATCode.TabIndex = 19
        UltraToolTipInfo12.ToolTipTextFormatted = "Select A VAT Code to apply to <br/>this Group"
        UltraToolTipInfo12.ToolTipTitle = "VAT Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxVATCode, UltraToolTipInfo12)
        '
        'lblBillingType
        '
        Appearance54.TextHAlignAsString = "Right"
        Appearance54.TextVAlignAsString = "Middle"
        Me.lblBillingType.Appearance = Appearance54
        Me.lblBillingType.Location = New System.Drawing.Point(603, 64)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(100, 23)
        Me.lblBillingType.TabIndex = 27
        Me.lblBillingType.Text = "Billing Type:"
        '
        'cbxBillingType
        '
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Appearance71.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxBillingType.DisplayLayout.Appearance = Appearance71
        Me.cbxBillingType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxBillingType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance72.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance72.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance72.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance72.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.GroupByBox.Appearance = Appearance72
        Appearance73.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance73
        Me.cbxBillingType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance74.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance74.BackColor2 = System.Drawing.SystemColors.Control
        Appearance74.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance74.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingType.DisplayLayout.GroupByBox.PromptAppearance = Appearance74
        Me.cbxBillingType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxBillingType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance75.BackColor = System.Drawing.SystemColors.Window
        Appearance75.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxBillingType.DisplayLayout.Override.ActiveCellAppearance = Appearance75
        Appearance76.BackColor = System.Drawing.SystemColors.Highlight
        Appearance76.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxBillingType.DisplayLayout.Override.ActiveRowAppearance = Appearance76
        Me.cbxBillingType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxBillingType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance77.BackColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.Override.CardAreaAppearance = Appearance77
        Appearance78.BorderColor = System.Drawing.Color.Silver
        Appearance78.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxBillingType.DisplayLayout.Override.CellAppearance = Appearance78
        Me.cbxBillingType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxBillingType.DisplayLayout.Override.CellPadding = 0
        Appearance79.BackColor = System.Drawing.SystemColors.Control
        Appearance79.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance79.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance79.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance79.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.Override.GroupByRowAppearance = Appearance79
        Appearance80.TextHAlignAsString = "Left"
        Me.cbxBillingType.DisplayLayout.Override.HeaderAppearance = Appearance80
        Me.cbxBillingType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxBillingType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance81.BackColor = System.Drawing.SystemColors.Window
        Appearance81.BorderColor = System.Drawing.Color.Silver
        Me.cbxBillingType.DisplayLayout.Override.RowAppearance = Appearance81
        Me.cbxBillingType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance82.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxBillingType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance82
        Me.cbxBillingType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxBillingType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxBillingType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxBillingType.Location = New System.Drawing.Point(710, 64)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(197, 22)
        Me.cbxBillingType.TabIndex = 16
        UltraToolTipInfo4.ToolTipText = "Select the relevant billing type from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo4)
        '
        'chkChargeable
        '
        Me.chkChargeable.Location = New System.Drawing.Point(710, 156)
        Me.chkChargeable.Name = "chkChargeable"
        Me.chkChargeable.Size = New System.Drawing.Size(145, 20)
        Me.chkChargeable.TabIndex = 20
        Me.chkChargeable.Text = "Chargeable Membership"
        UltraToolTipInfo14.ToolTipTextFormatted = "Tick this box if you charge<br/> for membership to this group"
        UltraToolTipInfo14.ToolTipTitle = "Chargeable Membership?"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkChargeable, UltraToolTipInfo14)
        '
        'lblGenre
        '
        Appearance13.TextHAlignAsString = "Right"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblGenre.Appearance = Appearance13
        Me.lblGenre.Location = New System.Drawing.Point(618, 34)
        Me.lblGenre.Name = "lblGenre"
        Me.lblGenre.Size = New System.Drawing.Size(85, 23)
        Me.lblGenre.TabIndex = 0
        Me.lblGenre.Text = "Genre:"
        UltraToolTipInfo16.ToolTipTextFormatted = "Select a Genre for<br/>this group.<br/>"
        UltraToolTipInfo16.ToolTipTitle = "Genre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblGenre, UltraToolTipInfo16)
        '
        'cbxGenre
        '
        Me.cbxGenre.Location = New System.Drawing.Point(710, 34)
        Me.cbxGenre.Name = "cbxGenre"
        Me.cbxGenre.Size = New System.Drawing.Size(197, 22)
        Me.cbxGenre.TabIndex = 15
        UltraToolTipInfo17.ToolTipTextFormatted = "Select a Genre for<br/>this group.<br/>"
        UltraToolTipInfo17.ToolTipTitle = "Genre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxGenre, UltraToolTipInfo17)
        '
        'tabSchedule
        '
        Me.tabSchedule.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabSchedule.Name = "tabSchedule"
        Me.tabSchedule.Size = New System.Drawing.Size(1018, 395)
        '
        'TabCurrentMembers
        '
        Me.TabCurrentMembers.Controls.Add(Me.TabCurrentMembers_Fill_Panel)
        Me.TabCurrentMembers.Controls.Add(Me._TabCurrentMembers_Toolbars_Dock_Area_Left)
        Me.TabCurrentMembers.Controls.Add(Me._TabCurrentMembers_Toolbars_Dock_Area_Right)
        Me.TabCurrentMembers.Controls.Add(Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom)
        Me.TabCurrentMembers.Controls.Add(Me._TabCurrentMembers_Toolbars_Dock_Area_Top)
        Me.TabCurrentMembers.Location = New System.Drawing.Point(1, 23)
        Me.TabCurrentMembers.Name = "TabCurrentMembers"
        Me.TabCurrentMembers.Size = New System.Drawing.Size(1018, 395)
        '
        'TabCurrentMembers_Fill_Panel
        '
        Me.TabCurrentMembers_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.TabCurrentMembers_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabCurrentMembers_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCurrentMembers_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.TabCurrentMembers_Fill_Panel.Name = "TabCurrentMembers_Fill_Panel"
        Me.TabCurrentMembers_Fill_Panel.Size = New System.Drawing.Size(1018, 233)
        Me.InboxControlStyler1.SetStyleSettings(Me.TabCurrentMembers_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.TabCurrentMembers_Fill_Panel.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxCurrentMemberBillingType)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxSubject)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxCoachRouteStop)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxLeaveReason)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxCoachRoute)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxRemission)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxSponsor)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxActivityRate)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgMembers)
        Me.SplitContainer1.Panel1.Controls.Add(Me._Panel1_Toolbars_Dock_Area_Left)
        Me.SplitContainer1.Panel1.Controls.Add(Me._Panel1_Toolbars_Dock_Area_Right)
        Me.SplitContainer1.Panel1.Controls.Add(Me._Panel1_Toolbars_Dock_Area_Bottom)
        Me.SplitContainer1.Panel1.Controls.Add(Me._Panel1_Toolbars_Dock_Area_Top)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.cbxResourceGroup)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cbxWaitingListBillingType)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cbxWaitingListActivityRate)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cbxWaitingListSubject)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cbxWaitingListRemission)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgWaitingList)
        Me.SplitContainer1.Panel2.Controls.Add(Me._Panel2_Toolbars_Dock_Area_Left)
        Me.SplitContainer1.Panel2.Controls.Add(Me._Panel2_Toolbars_Dock_Area_Right)
        Me.SplitContainer1.Panel2.Controls.Add(Me._Panel2_Toolbars_Dock_Area_Bottom)
        Me.SplitContainer1.Panel2.Controls.Add(Me._Panel2_Toolbars_Dock_Area_Top)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.Size = New System.Drawing.Size(1018, 233)
        Me.SplitContainer1.SplitterDistance = 468
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.TabIndex = 5
        '
        'dgMembers
        '
        Me.dgMembers.AllowDrop = True
        Me.dgMembers.DataSource = Me.bsCurrentMembers
        Me.dgMembers.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
    End Sub

End Class
