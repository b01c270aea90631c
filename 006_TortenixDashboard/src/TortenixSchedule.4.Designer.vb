Partial Class TortenixSchedule
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(448372162)
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueList3 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(448977024)
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblSchedule", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Schedule")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Provision")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreateDateTime")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Duration")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FirstLessonTime")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FirstLessonDay", -1, 1664921)
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NoOfSessions")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryVenues")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProvision")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacherContractLineDetails")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StatusIndicator", 0, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Hours", 1)
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblDiaryVenues", 0)
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ConflictingDiaryVenueList")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EndDateTime")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiaryVenueId")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDateTime")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Duration")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionNo")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionMakeUpNo")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingStatus")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Schedule")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TaskResult")
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueRoom")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ExtraSession")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Modified")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrgDuration")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrgStartDateTime")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrgVenueRoom")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryTeacherActivities")
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryUsers")
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchedule")
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTaskResult")
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblVenueRoomByVenueRoom")
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblVenueRoomByOrgVenueRoom")
        Dim UltraGridColumn59 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilAttendances")
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblTeacherContractLineDetails", 0)
        Dim UltraGridColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherContractLineDetail")
        Dim UltraGridColumn62 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Schedule")
        Dim UltraGridColumn63 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherId")
        Dim UltraGridColumn64 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherDuration")
        Dim UltraGridColumn65 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Offset")
        Dim UltraGridColumn66 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BreakTime")
        Dim UltraGridColumn67 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TravelTime")
        Dim UltraGridColumn68 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TravelMileage")
        Dim UltraGridColumn69 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherPaymentType", -1, 23079646)
        Dim UltraGridColumn70 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScalePoint")
        Dim UltraGridColumn71 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AdhocPayment")
        Dim UltraGridColumn72 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale")
        Dim UltraGridColumn73 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryTeacherActivities")
        Dim UltraGridColumn74 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryUsers")
        Dim UltraGridColumn75 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchedule")
        Dim UltraGridColumn76 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn77 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPayScale")
        Dim UltraGridColumn78 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn79 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StatusIndicator", 0)
        Dim UltraGridColumn184 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartTime", 1)
        Dim ValueList5 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(1664921)
        Dim ValueListItem68 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem69 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem70 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem71 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem72 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem73 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem74 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem75 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueList6 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(23608459)
        Dim ValueListItem76 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem77 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem78 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem79 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem80 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueList7 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(286091326)
        Dim ValueListItem81 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem82 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueList8 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(23079646)
        Dim ValueListItem83 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem84 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem85 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Appearance31.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance31.BackColor2 = System.Drawing.SystemColors.Control
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgProvision.DisplayLayout.GroupByBox.PromptAppearance = Appearance31
        Me.dgProvision.DisplayLayout.InterBandSpacing = 2
        Me.dgProvision.DisplayLayout.MaxBandDepth = 1
        Me.dgProvision.DisplayLayout.MaxColScrollRegions = 1
        Me.dgProvision.DisplayLayout.MaxRowScrollRegions = 1
        Me.dgProvision.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.dgProvision.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        Me.dgProvision.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgProvision.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgProvision.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Me.dgProvision.DisplayLayout.Override.CardAreaAppearance = Appearance33
        Appearance34.BorderColor = System.Drawing.Color.Silver
        Appearance34.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgProvision.DisplayLayout.Override.CellAppearance = Appearance34
        Me.dgProvision.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgProvision.DisplayLayout.Override.CellPadding = 0
        Appearance35.BackColor = System.Drawing.SystemColors.Control
        Appearance35.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance35.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance35.BorderColor = System.Drawing.SystemColors.Window
        Me.dgProvision.DisplayLayout.Override.GroupByRowAppearance = Appearance35
        Appearance36.TextHAlignAsString = "Left"
        Me.dgProvision.DisplayLayout.Override.HeaderAppearance = Appearance36
        Me.dgProvision.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.Color.Silver
        Me.dgProvision.DisplayLayout.Override.RowAppearance = Appearance37
        Me.dgProvision.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance38.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgProvision.DisplayLayout.Override.TemplateAddRowAppearance = Appearance38
        Me.dgProvision.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgProvision.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        ValueList2.DisplayStyle = Infragistics.Win.ValueListDisplayStyle.DisplayTextAndPicture
        ValueList2.Key = "vlStatus"
        ValueListItem6.DataValue = CType(1, Byte)
        ValueListItem6.DisplayText = "Provisional"
        ValueListItem7.DataValue = CType(2, Byte)
        ValueListItem7.DisplayText = "Draft"
        ValueListItem8.DataValue = CType(3, Byte)
        ValueListItem8.DisplayText = "Pending"
        ValueListItem9.DataValue = CType(4, Byte)
        ValueListItem9.DisplayText = "Contract Sent"
        ValueListItem10.DataValue = CType(6, Byte)
        ValueListItem10.DisplayText = "Confirmed"
        ValueListItem11.DataValue = CType(7, Byte)
        ValueListItem11.DisplayText = "Invoiced"
        ValueList2.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10, ValueListItem11})
        ValueList3.DisplayStyle = Infragistics.Win.ValueListDisplayStyle.DataValueAndPicture
        ValueList3.Key = "vlTeachingStatus"
        Me.dgProvision.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList2, ValueList3})
        Me.dgProvision.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgProvision.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Horizontal
        Me.dgProvision.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgProvision.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgProvision.Location = New System.Drawing.Point(0, 0)
        Me.dgProvision.Name = "dgProvision"
        Me.dgProvision.Size = New System.Drawing.Size(916, 61)
        Me.dgProvision.SyncWithCurrencyManager = False
        Me.dgProvision.TabIndex = 0
        '
        'bsProvision
        '
        Me.bsProvision.DataMember = "tblProvisions"
        Me.bsProvision.DataSource = Me.bsActivityPlan
        '
        'SplitSchedule_Detail
        '
        Me.SplitSchedule_Detail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitSchedule_Detail.Location = New System.Drawing.Point(0, 0)
        Me.SplitSchedule_Detail.Name = "SplitSchedule_Detail"
        Me.SplitSchedule_Detail.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitSchedule_Detail.Panel1
        '
        Me.SplitSchedule_Detail.Panel1.Controls.Add(Me.dgSchedule)
        '
        'SplitSchedule_Detail.Panel2
        '
        Me.SplitSchedule_Detail.Panel2.Controls.Add(Me.tcDetail)
        Me.SplitSchedule_Detail.Size = New System.Drawing.Size(916, 371)
        Me.SplitSchedule_Detail.SplitterDistance = 112
        Me.SplitSchedule_Detail.TabIndex = 14
        '
        'dgSchedule
        '
        Me.dgSchedule.CalcManager = Me.UltraCalcManager1
        Me.dgSchedule.DataSource = Me.bsSchedule
        Me.dgSchedule.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Hidden = True
        UltraGridColumn9.Format = ""
        UltraGridColumn9.Header.Caption = "As From"
        UltraGridColumn9.Header.VisiblePosition = 3
        UltraGridColumn9.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DateWithSpin
        UltraGridColumn9.Width = 82
        UltraGridColumn10.Header.Caption = "Dur"
        UltraGridColumn10.Header.VisiblePosition = 5
        UltraGridColumn10.Width = 55
        UltraGridColumn11.Header.Caption = "Time"
        UltraGridColumn11.Header.VisiblePosition = 9
        UltraGridColumn11.MaskInput = "{time}"
        UltraGridColumn11.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.TimeWithSpin
        UltraGridColumn11.Width = 60
        UltraGridColumn12.Header.Caption = "Day"
        UltraGridColumn12.Header.VisiblePosition = 7
        UltraGridColumn12.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        UltraGridColumn12.Width = 56
        UltraGridColumn13.Header.Caption = "Ses"
        UltraGridColumn13.Header.VisiblePosition = 4
        UltraGridColumn17.Header.VisiblePosition = 11
        UltraGridColumn18.Header.VisiblePosition = 8
        UltraGridColumn18.Hidden = True
        UltraGridColumn19.Header.VisiblePosition = 12
        UltraGridColumn3.Header.VisiblePosition = 10
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.DataType = GetType(System.Drawing.Bitmap)
        UltraGridColumn4.Header.Caption = ""
        UltraGridColumn4.Header.VisiblePosition = 2
        UltraGridColumn4.Width = 32
        UltraGridColumn20.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn20.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        UltraGridColumn20.Formula = "round( ( [NoOfSessions] * [Duration] )/60 , 2 , 0 )"
        UltraGridColumn20.Header.Caption = "Hrs"
        UltraGridColumn20.Header.VisiblePosition = 6
        UltraGridColumn20.Width = 58
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn3, UltraGridColumn4, UltraGridColumn20})
        UltraGridBand1.GroupHeadersVisible = False
        UltraGridBand1.Header.Caption = "Scheduled"
        UltraGridBand1.Indentation = 0
        UltraGridColumn21.Header.VisiblePosition = 21
        UltraGridColumn22.Header.VisiblePosition = 0
        UltraGridColumn22.Width = 32
        UltraGridColumn23.Header.VisiblePosition = 1
        UltraGridColumn23.Hidden = True
        UltraGridColumn24.Header.VisiblePosition = 2
        UltraGridColumn25.Header.VisiblePosition = 3
        UltraGridColumn41.Header.VisiblePosition = 4
        UltraGridColumn41.Hidden = True
        UltraGridColumn42.Header.VisiblePosition = 5
        UltraGridColumn42.Hidden = True
        UltraGridColumn43.Header.VisiblePosition = 6
        UltraGridColumn43.Hidden = True
        UltraGridColumn44.Header.VisiblePosition = 7
        UltraGridColumn44.Hidden = True
        UltraGridColumn45.Header.VisiblePosition = 8
        UltraGridColumn45.Hidden = True
        UltraGridColumn46.Header.VisiblePosition = 9
        UltraGridColumn46.Hidden = True
        UltraGridColumn47.Header.VisiblePosition = 10
        UltraGridColumn47.Hidden = True
        UltraGridColumn48.Header.VisiblePosition = 11
        UltraGridColumn48.Hidden = True
        UltraGridColumn49.Header.VisiblePosition = 12
        UltraGridColumn50.Header.VisiblePosition = 13
        UltraGridColumn50.Hidden = True
        UltraGridColumn51.Header.VisiblePosition = 14
        UltraGridColumn51.Hidden = True
        UltraGridColumn52.Header.VisiblePosition = 15
        UltraGridColumn52.Hidden = True
        UltraGridColumn53.Header.VisiblePosition = 22
        UltraGridColumn54.Header.VisiblePosition = 23
        UltraGridColumn55.Header.VisiblePosition = 16
        UltraGridColumn55.Hidden = True
        UltraGridColumn56.Header.VisiblePosition = 17
        UltraGridColumn56.Hidden = True
        UltraGridColumn57.Header.VisiblePosition = 18
        UltraGridColumn57.Hidden = True
        UltraGridColumn58.Header.VisiblePosition = 19
        UltraGridColumn58.Hidden = True
        UltraGridColumn59.Header.VisiblePosition = 24
        UltraGridColumn60.Header.VisiblePosition = 20
        UltraGridColumn60.Hidden = True
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51, UltraGridColumn52, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn56, UltraGridColumn57, UltraGridColumn58, UltraGridColumn59, UltraGridColumn60})
        UltraGridColumn61.Header.VisiblePosition = 1
        UltraGridColumn61.Hidden = True
        UltraGridColumn62.Header.VisiblePosition = 2
        UltraGridColumn62.Hidden = True
        UltraGridColumn63.EditorComponent = Me.cbxTeacher
        UltraGridColumn63.Header.Caption = "Teacher"
        UltraGridColumn63.Header.VisiblePosition = 3
        UltraGridColumn64.Header.Caption = "Dur"
        UltraGridColumn64.Header.VisiblePosition = 5
        UltraGridColumn65.Header.VisiblePosition = 6
        UltraGridColumn65.Hidden = True
        UltraGridColumn66.Header.Caption = "Break"
        UltraGridColumn66.Header.VisiblePosition = 7
        UltraGridColumn66.Hidden = True
        UltraGridColumn67.Header.Caption = "Travel"
        UltraGridColumn67.Header.VisiblePosition = 8
        UltraGridColumn67.Hidden = True
        UltraGridColumn68.Header.Caption = "Mileage"
        UltraGridColumn68.Header.VisiblePosition = 9
        UltraGridColumn68.Hidden = True
        UltraGridColumn69.Header.Caption = "Payment"
        UltraGridColumn69.Header.VisiblePosition = 10
        UltraGridColumn69.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        UltraGridColumn70.Header.Caption = "Point"
        UltraGridColumn70.Header.VisiblePosition = 12
        UltraGridColumn70.Hidden = True
        UltraGridColumn71.Header.VisiblePosition = 13
        UltraGridColumn71.Hidden = True
        UltraGridColumn72.EditorComponent = Me.cbxPayscale
        UltraGridColumn72.Header.Caption = "Pay Scale"
        UltraGridColumn72.Header.VisiblePosition = 11
        UltraGridColumn72.Hidden = True
        UltraGridColumn73.Header.VisiblePosition = 18
        UltraGridColumn74.Header.VisiblePosition = 19
        UltraGridColumn75.Header.VisiblePosition = 14
        UltraGridColumn75.Hidden = True
        UltraGridColumn76.Header.VisiblePosition = 15
        UltraGridColumn76.Hidden = True
        UltraGridColumn77.Header.VisiblePosition = 16
        UltraGridColumn77.Hidden = True
        UltraGridColumn78.Header.VisiblePosition = 17
        UltraGridColumn78.Hidden = True
        UltraGridColumn79.DataType = GetType(System.Drawing.Bitmap)
        UltraGridColumn79.Header.Caption = ""
        UltraGridColumn79.Header.VisiblePosition = 0
        UltraGridColumn79.Width = 32
        UltraGridColumn184.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn184.Header.Caption = "Time"
        UltraGridColumn184.Header.VisiblePosition = 4
        UltraGridColumn184.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DateTimeWithSpin
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn61, UltraGridColumn62, UltraGridColumn63, UltraGridColumn64, UltraGridColumn65, UltraGridColumn66, UltraGridColumn67, UltraGridColumn68, UltraGridColumn69, UltraGridColumn70, UltraGridColumn71, UltraGridColumn72, UltraGridColumn73, UltraGridColumn74, UltraGridColumn75, UltraGridColumn76, UltraGridColumn77, UltraGridColumn78, UltraGridColumn79, UltraGridColumn184})
        Me.dgSchedule.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgSchedule.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgSchedule.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.dgSchedule.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgSchedule.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgSchedule.DisplayLayout.InterBandSpacing = 1
        Me.dgSchedule.DisplayLayout.MaxBandDepth = 2
        Me.dgSchedule.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgSchedule.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgSchedule.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgSchedule.DisplayLayout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
        ValueList5.Key = "vlWeekDays"
        ValueListItem68.DataValue = CType(1, Byte)
        ValueListItem68.DisplayText = "Sun"
        ValueListItem69.DataValue = CType(2, Byte)
        ValueListItem69.DisplayText = "Mon"
        ValueListItem70.DataValue = CType(3, Byte)
        ValueListItem70.DisplayText = "Tue"
        ValueListItem71.DataValue = CType(4, Byte)
        ValueListItem71.DisplayText = "Wed"
        ValueListItem72.DataValue = CType(5, Byte)
        ValueListItem72.DisplayText = "Thu"
        ValueListItem73.DataValue = CType(6, Byte)
        ValueListItem73.DisplayText = "Fri"
        ValueListItem74.DataValue = CType(7, Byte)
        ValueListItem74.DisplayText = "Sat"
        ValueListItem75.DataValue = CType(0, Byte)
        ValueListItem75.DisplayText = "---"
        ValueList5.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem68, ValueListItem69, ValueListItem70, ValueListItem71, ValueListItem72, ValueListItem73, ValueListItem74, ValueListItem75})
        ValueList6.Key = "vlStatus"
        ValueListItem76.DataValue = CType(1, Byte)
        ValueListItem76.DisplayText = "Provisional"
        ValueListItem77.DataValue = CType(2, Byte)
        ValueListItem77.DisplayText = "Draft"
        ValueListItem78.DataValue = CType(3, Byte)
        ValueListItem78.DisplayText = "Pending"
        ValueListItem79.DataValue = CType(4, Byte)
        ValueListItem79.DisplayText = "Contract Sent"
        ValueListItem80.DataValue = CType(6, Byte)
        ValueListItem80.DisplayText = "Confirmed"
        ValueList6.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem76, ValueListItem77, ValueListItem78, ValueListItem79, ValueListItem80})
        ValueList7.Key = "vlFromDates"
        ValueListItem81.DataValue = New Date(2009, 7, 1, 0, 0, 0, 0)
        ValueListItem82.DataValue = New Date(2009, 7, 7, 0, 0, 0, 0)
        ValueList7.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem81, ValueListItem82})
        ValueList8.Key = "vlPaymentType"
        ValueListItem83.DataValue = "C"
        ValueListItem83.DisplayText = "Contract"
        ValueListItem84.DataValue = "P"
        ValueListItem84.DisplayText = "Payscale (claim)"
        ValueListItem85.DataValue = "A"
        ValueListItem85.DisplayText = "Adhoc (claim)"
        ValueList8.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem83, ValueListItem84, ValueListItem85})
        Me.dgSchedule.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList5, ValueList6, ValueList7, ValueList8})
        Me.dgSchedule.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Horizontal
        Me.dgSchedule.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgSchedule.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgSchedule.Location = New System.Drawing.Point(0, 0)
        Me.dgSchedule.Margin = New System.Windows.Forms.Padding(0)
        Me.dgSchedule.Name = "dgSchedule"
        Me.dgSchedule.Size = New System.Drawing.Size(916, 112)
        Me.dgSchedule.SyncWithCurrencyManager = False
        Me.dgSchedule.TabIndex = 0
        Me.dgSchedule.Text = "Schedule"
        '
        'bsSchedule
        '
        Me.bsSchedule.DataSource = GetType(Tortenix.DataObject.Models.tblSchedule)
        '
        'tcDetail
        '
        Me.tcDetail.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tcDetail.Controls.Add(Me.tpActivityPlanMaintain)
        Me.tcDetail.Controls.Add(Me.UltraTabPageControl3)
        Me.tcDetail.Controls.Add(Me.UltraTabPageControl4)
        Me.tcDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcDetail.Location = New System.Drawing.Point(0, 0)
        Me.tcDetail.Name = "tcDetail"
        Me.tcDetail.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tcDetail.Size = New System.Drawing.Size(916, 255)
        Me.tcDetail.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.SquareColored
        Me.tcDetail.TabIndex = 0
        UltraTab3.Key = "DiaryList"
        UltraTab3.TabPage = Me.tpActivityPlanMaintain
        UltraTab3.Text = "DiaryList"
        UltraTab4.Key = "Tuition"
        UltraTab4.TabPage = Me.UltraTabPageControl4
        UltraTab4.Text = "Tuition"
        UltraTab5.Key = "WaitingList"
        UltraTab5.TabPage = Me.UltraTabPageControl3
        UltraTab5.Text = "Waiting List"
        Me.tcDetail.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab3, UltraTab4, UltraTab5})
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(916, 255)
        '
        'pnlScheduleDsc
        '
        Me.pnlScheduleDsc.Controls.Add(Me.lblCurrentView)
        Me.pnlScheduleDsc.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlScheduleDsc.Location = New System.Drawing.Point(0, 0)
        Me.pnlScheduleDsc.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlScheduleDsc.Name = "pnlScheduleDsc"
        Me.pnlScheduleDsc.Size = New System.Drawing.Size(1210, 20)
        Me.pnlScheduleDsc.TabIndex = 0
        '
        'lblCurrentView
        '
        Me.lblCurrentView.AutoSize = True
        Me.lblCurrentView.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.lblCurrentView.Location = New System.Drawing.Point(3, 3)
        Me.lblCurrentView.Margin = New System.Windows.Forms.Padding(2)
        Me.lblCurrentView.Name = "lblCurrentView"
        Me.lblCurrentView.Size = New System.Drawing.Size(91, 14)
        Me.lblCurrentView.TabIndex = 0
        Me.lblCurrentView.Text = "Currently Viewing"
        '
        'cbxAcademicYear
        '
        Me.cbxAcademicYear.AlwaysInEditMode = True
        Me.cbxAcademicYear.CalcManager = Me.UltraCalcManager1
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxAcademicYear.DisplayLayout.Appearance = Appearance39
        Me.cbxAcademicYear.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxAcademicYear.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance40.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance40.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance40.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxAcademicYear.DisplayLayout.GroupByBox.Appearance = Appearance40
        Appearance41.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxAcademicYear.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance41
        Me.cbxAcademicYear.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance42.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance42.BackColor2 = System.Drawing.SystemColors.Control
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxAcademicYear.DisplayLayout.GroupByBox.PromptAppearance = Appearance42
        Me.cbxAcademicYear.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxAcademicYear.DisplayLayout.MaxRowScrollRegions = 1
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxAcademicYear.DisplayLayout.Override.ActiveCellAppearance = Appearance43
        Appearance44.BackColor = System.Drawing.SystemColors.Highlight
        Appearance44.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxAcademicYear.DisplayLayout.Override.ActiveRowAppearance = Appearance44
        Me.cbxAcademicYear.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxAcademicYear.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Me.cbxAcademicYear.DisplayLayout.Override.CardAreaAppearance = Appearance45
        Appearance46.BorderColor = System.Drawing.Color.Silver
        Appearance46.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxAcademicYear.DisplayLayout.Override.CellAppearance = Appearance46
        Me.cbxAcademicYear.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.cbxAcademicYear.DisplayLayout.Override.CellPadding = 0
        Appearance47.BackColor = System.Drawing.SystemColors.Control
        Appearance47.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance47.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance47.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance47.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxAcademicYear.DisplayLayout.Override.GroupByRowAppearance = Appearance47
        Appearance48.TextHAlignAsString = "Left"
        Me.cbxAcademicYear.DisplayLayout.Override.HeaderAppearance = Appearance48
        Me.cbxAcademicYear.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxAcademicYear.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.BorderColor = System.Drawing.Color.Silver
        Me.cbxAcademicYear.DisplayLayout.Override.RowAppearance = Appearance49
        Me.cbxAcademicYear.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance50.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxAcademicYear.DisplayLayout.Override.TemplateAddRowAppearance = Appearance50
        Me.cbxAcademicYear.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxAcademicYear.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxAcademicYear.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxAcademicYear.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxAcademicYear.LimitToList = True
        Me.cbxAcademicYear.Location = New System.Drawing.Point(-1545, 63)
        Me.cbxAcademicYear.Name = "cbxAcademicYear"
        Me.cbxAcademicYear.Size = New System.Drawing.Size(65, 22)
        Me.cbxAcademicYear.TabIndex = 11
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.TortenixDiary1)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1210, 456)
        '
        'TortenixDiary1
        '
        Me.TortenixDiary1.CurrentView = TortenixScheduleDiary.enumCurrentView.DayView
        Me.TortenixDiary1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixDiary1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixDiary1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TortenixDiary1.Name = "TortenixDiary1"
        Me.TortenixDiary1.Size = New System.Drawing.Size(1210, 456)
        Me.TortenixDiary1.TabIndex = 0
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.TortenixNonWorkingTime1)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(1210, 456)
        '
        'TortenixNonWorkingTime1
        '
        Me.TortenixNonWorkingTime1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixNonWorkingTime1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixNonWorkingTime1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TortenixNonWorkingTime1.Name = "TortenixNonWorkingTime1"
        Me.TortenixNonWorkingTime1.Size = New System.Drawing.Size(1210, 456)
        Me.TortenixNonWorkingTime1.TabIndex = 0
        '
        'pnlTuition
        '
        Me.pnlTuition.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTuition.Location = New System.Drawing.Point(0, 160)
        Me.pnlTuition.Name = "pnlTuition"
        Me.pnlTuition.Size = New System.Drawing.Size(1210, 456)
        Me.pnlTuition.TabIndex = 12
        '
        'pnlProperties
        '
        Me.pnlProperties.BackColor = System.Drawing.Color.Transparent
        Me.pnlProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlProperties.Location = New System.Drawing.Point(0, 160)
        Me.pnlProperties.Name = "pnlProperties"
        Me.pnlProperties.Size = New System.Drawing.Size(1210, 456)
        Me.pnlProperties.TabIndex = 15
        '
        'TortenixSchedule_Fill_Panel
        '
        Me.TortenixSchedule_Fill_Panel.Controls.Add(Me.tcMainDisplay)
        Me.TortenixSchedule_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TortenixSchedule_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixSchedule_Fill_Panel.Location = New System.Drawing.Point(0, 160)
        Me.TortenixSchedule_Fill_Panel.Name = "TortenixSchedule_Fill_Panel"
        Me.TortenixSchedule_Fill_Panel.Size = New System.Drawing.Size(1210, 456)
        Me.TortenixSchedule_Fill_Panel.TabIndex = 0
        '
        'tcMainDisplay
        '
        Me.tcMainDisplay.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcMainDisplay.Controls.Add(Me.UltraTabPageControl1)
        Me.tcMainDisplay.Controls.Add(Me.UltraTabPageControl2)
        Me.tcMainDisplay.Controls.Add(Me.UltraTabPageControl5)
        Me.tcMainDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMainDisplay.Location = New System.Drawing.Point(0, 0)
        Me.tcMainDisplay.Name = "tcMainDisplay"
        Me.tcMainDisplay.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcMainDisplay.Size = New System.Drawing.Size(1210, 456)
        Me.tcMainDisplay.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.SquareColored
        Me.tcMainDisplay.TabIndex = 1
        UltraTab6.Key = "Activities"
        UltraTab6.TabPage = Me.UltraTabPageControl1
        UltraTab6.Text = "Activities"
        UltraTab7.Key = "Diary"
        UltraTab7.TabPage = Me.UltraTabPageControl2
        UltraTab7.Text = "Diary"
        UltraTab8.Key = "NonWorkingTime"
        UltraTab8.TabPage = Me.UltraTabPageControl5
        UltraTab8.Text = "Non Working Time"
        Me.tcMainDisplay.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab6, UltraTab7, UltraTab8})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1210, 456)
        '
        '_TortenixSchedule_Toolbars_Dock_Area_Left
        '
        Me._TortenixSchedule_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixSchedule_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixSchedule_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixSchedule_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixSchedule_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 160)
        Me._TortenixSchedule_Toolbars_Dock_Area_Left.Name = "_TortenixSchedule_Toolbars_Dock_Area_Left"
        Me._TortenixSchedule_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 456)
        Me._TortenixSchedule_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.Office2007UICompatibility = False
    End Sub

End Class
