Partial Class TortenixSchedulePupils
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblPupilProvision", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionDsc")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueDsc")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlanDsc")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilTuitionID")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChargedPerPupil")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ParentalBilling")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PeriodYear")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FromDate")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ToDate")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LatestTeachers")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionType")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionPeriod")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlan")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LessonTime")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LessonDay")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionCount")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionsAttended")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilProvision")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilTuitionDetail")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Provision")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeachingGroup")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Offset")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Assessment")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subject")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Duration")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LessonType", -1, 16841494)
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportManagerAnnotation")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportManagerComment")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportAuthorisedBy")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportTeacherComment")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportStatus")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportTeacherID")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblAssessment")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProvision")
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilTuitionDetail")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblReportPupilProvisionLevels")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubject")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StatusIndicator", 0)
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Schedule", 1)
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LeaveReason", 2)
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TuitionStartDate", 3)
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TuitionEndDate", 4)
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TuitionNotes", 5)
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartTime", 6)
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoachRoute", 7)
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TortenixSchedulePupils))
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoachRouteStop", 8)
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Attendance", 9)
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FirstName", 10)
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastName", 11)
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate", 12, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Remission", 13)
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subsidy", 14)
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerName", 15)
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor", 16)
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionAmt", 17)
        Dim UltraGridColumn59 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemissionAmt", 18)
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemission", 19)
        Dim UltraGridColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EnrolmentFee", 20)
        Dim UltraGridColumn62 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GoodsValue", 21)
        Dim UltraGridColumn63 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VAT", 22)
        Dim UltraGridColumn64 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceStatusIndicator", 23)
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(16841494)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.cbxGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxAssessment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSubject = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCoachRoute = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCoachRouteStop = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivityRatePerPupil = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSubsidy = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxPayerRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxLeaveReason = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.cbxPayscale = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dgTuition = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.lblScheduled = New Infragistics.Win.Misc.UltraLabel()
        Me.lblContactTime = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPupilCnt = New Infragistics.Win.Misc.UltraLabel()
        Me.bsPupilTuition = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAssessment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCoachRoute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCoachRouteStop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRatePerPupil, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPayerRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLeaveReason, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.cbxPayscale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgTuition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsPupilTuition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxGroup
        '
        Me.cbxGroup.LimitToList = True
        Me.cbxGroup.Location = New System.Drawing.Point(127, 161)
        Me.cbxGroup.Name = "cbxGroup"
        Me.cbxGroup.Size = New System.Drawing.Size(83, 22)
        Me.cbxGroup.TabIndex = 35
        Me.cbxGroup.Visible = False
        '
        'cbxAssessment
        '
        Me.cbxAssessment.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxAssessment.Location = New System.Drawing.Point(53, 105)
        Me.cbxAssessment.Name = "cbxAssessment"
        Me.cbxAssessment.Size = New System.Drawing.Size(100, 22)
        Me.cbxAssessment.TabIndex = 28
        Me.cbxAssessment.Visible = False
        '
        'cbxSubject
        '
        Me.cbxSubject.LimitToList = True
        Me.cbxSubject.Location = New System.Drawing.Point(53, 189)
        Me.cbxSubject.Name = "cbxSubject"
        Me.cbxSubject.Size = New System.Drawing.Size(157, 22)
        Me.cbxSubject.TabIndex = 29
        Me.cbxSubject.Visible = False
        '
        'cbxCoachRoute
        '
        Me.cbxCoachRoute.Location = New System.Drawing.Point(376, 122)
        Me.cbxCoachRoute.Name = "cbxCoachRoute"
        Me.cbxCoachRoute.Size = New System.Drawing.Size(100, 22)
        Me.cbxCoachRoute.TabIndex = 4
        Me.cbxCoachRoute.Visible = False
        '
        'cbxCoachRouteStop
        '
        Me.cbxCoachRouteStop.Location = New System.Drawing.Point(227, 133)
        Me.cbxCoachRouteStop.Name = "cbxCoachRouteStop"
        Me.cbxCoachRouteStop.Size = New System.Drawing.Size(100, 22)
        Me.cbxCoachRouteStop.TabIndex = 5
        Me.cbxCoachRouteStop.Visible = False
        '
        'cbxActivityRatePerPupil
        '
        Me.cbxActivityRatePerPupil.LimitToList = True
        Me.cbxActivityRatePerPupil.Location = New System.Drawing.Point(265, 189)
        Me.cbxActivityRatePerPupil.Name = "cbxActivityRatePerPupil"
        Me.cbxActivityRatePerPupil.Size = New System.Drawing.Size(157, 22)
        Me.cbxActivityRatePerPupil.TabIndex = 25
        Me.cbxActivityRatePerPupil.Visible = False
        '
        'cbxRemission
        '
        Me.cbxRemission.LimitToList = True
        Me.cbxRemission.Location = New System.Drawing.Point(53, 247)
        Me.cbxRemission.Name = "cbxRemission"
        Me.cbxRemission.Size = New System.Drawing.Size(157, 22)
        Me.cbxRemission.TabIndex = 32
        Me.cbxRemission.Visible = False
        '
        'cbxSubsidy
        '
        Me.cbxSubsidy.LimitToList = True
        Me.cbxSubsidy.Location = New System.Drawing.Point(53, 275)
        Me.cbxSubsidy.Name = "cbxSubsidy"
        Me.cbxSubsidy.Size = New System.Drawing.Size(157, 22)
        Me.cbxSubsidy.TabIndex = 33
        Me.cbxSubsidy.Visible = False
        '
        'cbxPayerRemission
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxPayerRemission.DisplayLayout.Appearance = Appearance3
        Me.cbxPayerRemission.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxPayerRemission.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxPayerRemission.DisplayLayout.GroupByBox.Appearance = Appearance4
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxPayerRemission.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance5
        Me.cbxPayerRemission.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance6.BackColor2 = System.Drawing.SystemColors.Control
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxPayerRemission.DisplayLayout.GroupByBox.PromptAppearance = Appearance6
        Me.cbxPayerRemission.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxPayerRemission.DisplayLayout.MaxRowScrollRegions = 1
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxPayerRemission.DisplayLayout.Override.ActiveCellAppearance = Appearance7
        Appearance8.BackColor = System.Drawing.SystemColors.Highlight
        Appearance8.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxPayerRemission.DisplayLayout.Override.ActiveRowAppearance = Appearance8
        Me.cbxPayerRemission.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxPayerRemission.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Me.cbxPayerRemission.DisplayLayout.Override.CardAreaAppearance = Appearance9
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Appearance10.TextTrimming = Infragistics.Win.TextTrimming.None
        Me.cbxPayerRemission.DisplayLayout.Override.CellAppearance = Appearance10
        Me.cbxPayerRemission.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxPayerRemission.DisplayLayout.Override.CellPadding = 0
        Appearance11.BackColor = System.Drawing.SystemColors.Control
        Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance11.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance11.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxPayerRemission.DisplayLayout.Override.GroupByRowAppearance = Appearance11
        Appearance12.TextHAlignAsString = "Left"
        Me.cbxPayerRemission.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.cbxPayerRemission.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxPayerRemission.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BorderColor = System.Drawing.Color.Silver
        Me.cbxPayerRemission.DisplayLayout.Override.RowAppearance = Appearance15
        Me.cbxPayerRemission.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxPayerRemission.DisplayLayout.Override.TemplateAddRowAppearance = Appearance18
        Me.cbxPayerRemission.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxPayerRemission.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxPayerRemission.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxPayerRemission.Location = New System.Drawing.Point(53, 331)
        Me.cbxPayerRemission.Name = "cbxPayerRemission"
        Me.cbxPayerRemission.Size = New System.Drawing.Size(157, 22)
        Me.cbxPayerRemission.TabIndex = 36
        Me.cbxPayerRemission.Visible = False
        '
        'cbxLeaveReason
        '
        Me.cbxLeaveReason.LimitToList = True
        Me.cbxLeaveReason.Location = New System.Drawing.Point(53, 133)
        Me.cbxLeaveReason.Name = "cbxLeaveReason"
        Me.cbxLeaveReason.Size = New System.Drawing.Size(157, 22)
        Me.cbxLeaveReason.TabIndex = 30
        Me.cbxLeaveReason.Visible = False
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer3.IsSplitterFixed = True
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.cbxPayerRemission)
        Me.SplitContainer3.Panel1.Controls.Add(Me.cbxGroup)
        Me.SplitContainer3.Panel1.Controls.Add(Me.cbxPayscale)
        Me.SplitContainer3.Panel1.Controls.Add(Me.cbxSubsidy)
        Me.SplitContainer3.Panel1.Controls.Add(Me.cbxRemission)
        Me.SplitContainer3.Panel1.Controls.Add(Me.cbxAssessment)
        Me.SplitContainer3.Panel1.Controls.Add(Me.cbxSubject)
        Me.SplitContainer3.Panel1.Controls.Add(Me.cbxLeaveReason)
        Me.SplitContainer3.Panel1.Controls.Add(Me.cbxActivityRatePerPupil)
        Me.SplitContainer3.Panel1.Controls.Add(Me.cbxCoachRouteStop)
        Me.SplitContainer3.Panel1.Controls.Add(Me.cbxCoachRoute)
        Me.SplitContainer3.Panel1.Controls.Add(Me.dgTuition)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.lblScheduled)
        Me.SplitContainer3.Panel2.Controls.Add(Me.lblContactTime)
        Me.SplitContainer3.Panel2.Controls.Add(Me.lblPupilCnt)
        Me.SplitContainer3.Size = New System.Drawing.Size(645, 454)
        Me.SplitContainer3.SplitterDistance = 419
        Me.SplitContainer3.TabIndex = 1
        '
        'cbxPayscale
        '
        Me.cbxPayscale.LimitToList = True
        Me.cbxPayscale.Location = New System.Drawing.Point(53, 303)
        Me.cbxPayscale.Name = "cbxPayscale"
        Me.cbxPayscale.Size = New System.Drawing.Size(157, 22)
        Me.cbxPayscale.TabIndex = 34
        Me.cbxPayscale.Visible = False
        '
        'dgTuition
        '
        Me.dgTuition.DataSource = Me.bsPupilTuition
        Me.dgTuition.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.VisiblePosition = 38
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.VisiblePosition = 40
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.VisiblePosition = 32
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.Header.VisiblePosition = 46
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.Header.VisiblePosition = 39
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.VisiblePosition = 8
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.Header.VisiblePosition = 50
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.VisiblePosition = 49
        UltraGridColumn8.Hidden = True
        UltraGridColumn9.Header.VisiblePosition = 51
        UltraGridColumn9.Hidden = True
        UltraGridColumn10.Header.VisiblePosition = 41
        UltraGridColumn10.Hidden = True
        UltraGridColumn11.Header.VisiblePosition = 53
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.Header.VisiblePosition = 52
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.Header.VisiblePosition = 48
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.Header.VisiblePosition = 13
        UltraGridColumn14.Hidden = True
        UltraGridColumn15.Header.VisiblePosition = 14
        UltraGridColumn16.Header.VisiblePosition = 15
        UltraGridColumn17.Header.VisiblePosition = 17
        UltraGridColumn18.Header.VisiblePosition = 0
        UltraGridColumn18.Hidden = True
        UltraGridColumn19.Header.VisiblePosition = 43
        UltraGridColumn19.Hidden = True
        UltraGridColumn20.Header.VisiblePosition = 47
        UltraGridColumn20.Hidden = True
        UltraGridColumn21.EditorComponent = Me.cbxGroup
        UltraGridColumn21.Header.Caption = "Group"
        UltraGridColumn21.Header.VisiblePosition = 19
        UltraGridColumn21.Width = 61
        UltraGridColumn22.Header.VisiblePosition = 35
        UltraGridColumn22.Hidden = True
        UltraGridColumn23.EditorComponent = Me.cbxAssessment
        UltraGridColumn23.Header.VisiblePosition = 21
        UltraGridColumn23.Width = 106
        UltraGridColumn24.EditorComponent = Me.cbxSubject
        UltraGridColumn24.Header.VisiblePosition = 16
        UltraGridColumn24.Width = 77
        UltraGridColumn25.Header.Caption = "Dur"
        UltraGridColumn25.Header.VisiblePosition = 9
        UltraGridColumn26.Header.Caption = "Type"
        UltraGridColumn26.Header.VisiblePosition = 12
        UltraGridColumn26.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        UltraGridColumn26.Width = 51
        UltraGridColumn27.Header.VisiblePosition = 27
        UltraGridColumn27.Hidden = True
        UltraGridColumn28.Header.VisiblePosition = 29
        UltraGridColumn28.Hidden = True
        UltraGridColumn29.Header.VisiblePosition = 30
        UltraGridColumn30.Header.VisiblePosition = 33
        UltraGridColumn30.Hidden = True
        UltraGridColumn31.Header.VisiblePosition = 36
        UltraGridColumn31.Hidden = True
        UltraGridColumn32.Header.VisiblePosition = 34
        UltraGridColumn33.Header.VisiblePosition = 18
        UltraGridColumn33.Hidden = True
        UltraGridColumn34.Header.VisiblePosition = 20
        UltraGridColumn34.Hidden = True
        UltraGridColumn35.Header.VisiblePosition = 22
        UltraGridColumn35.Hidden = True
        UltraGridColumn36.Header.VisiblePosition = 63
        UltraGridColumn37.Header.VisiblePosition = 37
        UltraGridColumn38.Header.VisiblePosition = 42
        UltraGridColumn39.Header.VisiblePosition = 23
        UltraGridColumn39.Hidden = True
        UltraGridColumn40.Header.VisiblePosition = 25
        UltraGridColumn40.Hidden = True
        UltraGridColumn41.DataType = GetType(System.Drawing.Bitmap)
        UltraGridColumn41.Header.Caption = ""
        UltraGridColumn41.Header.VisiblePosition = 1
        UltraGridColumn41.Width = 25
        UltraGridColumn42.DataType = GetType(Boolean)
        UltraGridColumn42.Header.VisiblePosition = 44
        UltraGridColumn42.Hidden = True
        UltraGridColumn42.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
        UltraGridColumn43.DataType = GetType(System.Guid)
        UltraGridColumn43.Header.VisiblePosition = 45
        UltraGridColumn43.Hidden = True
        UltraGridColumn44.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn44.DataType = GetType(Date)
        UltraGridColumn44.Header.Caption = "Start"
        UltraGridColumn44.Header.VisiblePosition = 10
        UltraGridColumn44.Width = 65
        UltraGridColumn45.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn45.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn45.DataType = GetType(Date)
        UltraGridColumn45.Header.Caption = "End"
        UltraGridColumn45.Header.VisiblePosition = 11
        UltraGridColumn45.Width = 62
        UltraGridColumn46.Header.Caption = "Notes"
        UltraGridColumn46.Header.VisiblePosition = 31
        UltraGridColumn47.DataType = GetType(Date)
        UltraGridColumn47.Header.Caption = "Time"
        UltraGridColumn47.Header.VisiblePosition = 7
        UltraGridColumn47.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Time
        UltraGridColumn48.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        UltraGridColumn48.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        UltraGridColumn48.CellButtonAppearance = Appearance13
        UltraGridColumn48.DataType = GetType(System.Guid)
        UltraGridColumn48.EditorComponent = Me.cbxCoachRoute
        UltraGridColumn48.Header.Caption = "Coach Route"
        UltraGridColumn48.Header.VisiblePosition = 26
        UltraGridColumn48.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        UltraGridColumn48.Width = 96
        UltraGridColumn49.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn49.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn49.DataType = GetType(System.Guid)
        UltraGridColumn49.EditorComponent = Me.cbxCoachRouteStop
        UltraGridColumn49.Header.Caption = "Stop"
        UltraGridColumn49.Header.VisiblePosition = 28
        UltraGridColumn49.Width = 89
        UltraGridColumn50.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        UltraGridColumn50.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        UltraGridColumn50.CellButtonAppearance = Appearance14
        UltraGridColumn50.Header.VisiblePosition = 24
        UltraGridColumn50.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        UltraGridColumn51.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn51.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn51.Header.Caption = "First Name"
        UltraGridColumn51.Header.VisiblePosition = 3
        UltraGridColumn52.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn52.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn52.Header.Caption = "Last Name"
        UltraGridColumn52.Header.VisiblePosition = 4
        UltraGridColumn53.DataType = GetType(System.Guid)
        UltraGridColumn53.EditorComponent = Me.cbxActivityRatePerPupil
        UltraGridColumn53.Header.Caption = "Charge"
        UltraGridColumn53.Header.VisiblePosition = 6
        UltraGridColumn53.Width = 111
        UltraGridColumn54.DataType = GetType(System.Guid)
        UltraGridColumn54.EditorComponent = Me.cbxRemission
        UltraGridColumn54.Header.VisiblePosition = 54
        UltraGridColumn54.Width = 96
        UltraGridColumn55.DataType = GetType(System.Guid)
        UltraGridColumn55.EditorComponent = Me.cbxSubsidy
        UltraGridColumn55.Header.VisiblePosition = 59
        UltraGridColumn55.Width = 100
        UltraGridColumn56.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        UltraGridColumn56.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn56.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn56.Header.Caption = "Payer"
        UltraGridColumn56.Header.VisiblePosition = 5
        UltraGridColumn56.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        UltraGridColumn57.DataType = GetType(System.Guid)
        UltraGridColumn57.Header.VisiblePosition = 56
        UltraGridColumn57.Hidden = True
        UltraGridColumn58.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn58.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn58.DataType = GetType(Decimal)
        UltraGridColumn58.Format = "c"
        UltraGridColumn58.Header.Caption = "Amount"
        UltraGridColumn58.Header.VisiblePosition = 55
        UltraGridColumn58.MaskInput = ""
        UltraGridColumn58.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn59.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn59.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn59.DataType = GetType(Decimal)
        UltraGridColumn59.Format = "c"
        UltraGridColumn59.Header.Caption = "Amount"
        UltraGridColumn59.Header.VisiblePosition = 58
        UltraGridColumn59.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn60.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn60.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn60.DataType = GetType(System.Guid)
        UltraGridColumn60.EditorComponent = Me.cbxPayerRemission
        UltraGridColumn60.Format = "c"
        UltraGridColumn60.Header.Caption = "Payer Remission"
        UltraGridColumn60.Header.VisiblePosition = 57
        UltraGridColumn61.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn61.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn61.DataType = GetType(Decimal)
        UltraGridColumn61.Format = "c"
        UltraGridColumn61.Header.Caption = "Enrolment Fee"
        UltraGridColumn61.Header.VisiblePosition = 62
        UltraGridColumn61.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn62.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn62.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn62.DataType = GetType(Decimal)
        UltraGridColumn62.Format = "c"
        UltraGridColumn62.Header.Caption = "Goods"
        UltraGridColumn62.Header.VisiblePosition = 60
        UltraGridColumn62.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn63.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn63.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn63.DataType = GetType(Decimal)
        UltraGridColumn63.Format = "c"
        UltraGridColumn63.Header.VisiblePosition = 61
        UltraGridColumn63.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        UltraGridColumn64.DataType = GetType(System.Drawing.Bitmap)
        UltraGridColumn64.Header.Caption = ""
        UltraGridColumn64.Header.VisiblePosition = 2
        UltraGridColumn64.Width = 25
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51, UltraGridColumn52, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn56, UltraGridColumn57, UltraGridColumn58, UltraGridColumn59, UltraGridColumn60, UltraGridColumn61, UltraGridColumn62, UltraGridColumn63, UltraGridColumn64})
        UltraGridBand1.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgTuition.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgTuition.DisplayLayout.MaxBandDepth = 1
        Me.dgTuition.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        Me.dgTuition.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgTuition.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows
        ValueList1.Key = "vlLessonType"
        ValueListItem1.DataValue = "I"c
        ValueListItem1.DisplayText = "Individual"
        ValueListItem2.DataValue = "S"c
        ValueListItem2.DisplayText = "Shared"
        ValueListItem3.DataValue = "G"c
        ValueListItem3.DisplayText = "Group"
        ValueListItem4.DataValue = "O"c
        ValueListItem4.DisplayText = "Other"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.dgTuition.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1})
        Me.dgTuition.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgTuition.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTuition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgTuition.Location = New System.Drawing.Point(0, 0)
        Me.dgTuition.Name = "dgTuition"
        Me.dgTuition.Size = New System.Drawing.Size(645, 419)
        Me.dgTuition.TabIndex = 0
        Me.dgTuition.Text = "Pupils"
        '
        'lblScheduled
        '
        Me.lblScheduled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblScheduled.Location = New System.Drawing.Point(288, 3)
        Me.lblScheduled.Name = "lblScheduled"
        Me.lblScheduled.Size = New System.Drawing.Size(685, 16)
        Me.lblScheduled.TabIndex = 2
        Me.lblScheduled.Text = "Scheduled"
        '
        'lblContactTime
        '
        Me.lblContactTime.Location = New System.Drawing.Point(143, 2)
        Me.lblContactTime.Name = "lblContactTime"
        Me.lblContactTime.Size = New System.Drawing.Size(139, 16)
        Me.lblContactTime.TabIndex = 1
        Me.lblContactTime.Text = "ContactTime"
        '
        'lblPupilCnt
        '
        Me.lblPupilCnt.Location = New System.Drawing.Point(5, 3)
        Me.lblPupilCnt.Name = "lblPupilCnt"
        Me.lblPupilCnt.Size = New System.Drawing.Size(132, 16)
        Me.lblPupilCnt.TabIndex = 0
        Me.lblPupilCnt.Text = "NoOfPupils"
        '
        'bsPupilTuition
        '
        Me.bsPupilTuition.DataSource = GetType(Tortenix.DataObject.Models.tblPupilProvision)
        Me.bsPupilTuition.Sort = ""
        '
        'TortenixSchedulePupils
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer3)
        Me.Name = "TortenixSchedulePupils"
        Me.Size = New System.Drawing.Size(645, 454)
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAssessment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCoachRoute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCoachRouteStop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRatePerPupil, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPayerRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLeaveReason, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.cbxPayscale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgTuition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPupilTuition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
