Partial Class TortenixPupilTuition
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblPupilTuition", -1)
        Dim LatestTeachers1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LatestTeachers")
        Dim LatestVenue1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LatestVenue")
        Dim LatestActivity1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LatestActivity")
        Dim FirstName1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FirstName")
        Dim LastName1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastName")
        Dim CourseID2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CourseID")
        Dim CourseModuleID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CourseModuleID")
        Dim IsFinishDateNull As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsFinishDateNull")
        Dim PupilTuitionID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilTuitionID")
        Dim PupilID2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim BillingTypeID3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingType")
        Dim StartDate As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim FinishDate As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FinishDate", -1, 12129983)
        Dim Notes1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim LeaveReason1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LeaveReason", -1, 13424261)
        Dim CoachRoute As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoachRoute", -1, 13424261)
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TortenixPupilTuition))
        Dim CoachRouteStop2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoachRouteStop", -1, 13424261)
        Dim HireID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HireID", -1, 13424261)
        Dim Debtor As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim ActivityRate As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate")
        Dim Remission As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Remission")
        Dim Subsidy As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subsidy")
        Dim OnlineTuitionLineID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OnlineTuitionLineID")
        Dim SuspensionStarts As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SuspensionStarts")
        Dim SuspensionEnds As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SuspensionEnds")
        Dim PrevYearsInTutiion As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PrevYearsInTutiion")
        Dim CourseStartGrade As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CourseStartGrade")
        Dim RequiresAudition As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RequiresAudition")
        Dim UnaccompaniedLeaver As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UnaccompaniedLeaver")
        Dim tblBillingType As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingType")
        Dim tblCoachRoute As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCoachRoute")
        Dim tblCoachRouteStop As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCoachRouteStop")
        Dim tblDiaryPupils As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryPupils")
        Dim tblLeaveReason As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblLeaveReason")
        Dim tblOnlineTuitionLine As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineTuitionLine")
        Dim tblPupilApplications As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilApplications")
        Dim tblPupilCourseTuitions As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilCourseTuitions")
        Dim tblResourceHireLoan As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceHireLoan")
        Dim tblSubsidy As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubsidy")
        Dim tblPupilTuitionDetails As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilTuitionDetails")
        Dim tblActivityRate As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim tblPupilWaitingLists As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilWaitingLists")
        Dim tblPupilBillingPeriods As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilBillingPeriods")
        Dim tblPupil As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim tblDebtor As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim tblRemission As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemission")
        Dim ChangeTracker As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Attendance As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HasHire", 0)
        Dim Origin As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Origin", 1)
        Dim ValueList3 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(11950192)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblPupilProvision", -1)
        Dim ProvisionDsc As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionDsc", -1, Nothing, 1, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim VenueDsc As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueDsc")
        Dim ActivityPlanDsc As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlanDsc")
        Dim PupilTuitionID1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilTuitionID")
        Dim ChargedPerPupil As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChargedPerPupil")
        Dim ParentalBilling1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ParentalBilling")
        Dim PeriodYear As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PeriodYear", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, True)
        Dim FromDate As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FromDate")
        Dim ToDate As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ToDate")
        Dim LatestTeachers As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LatestTeachers")
        Dim ProvisionType As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionType")
        Dim ProvisionPeriod As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionPeriod")
        Dim ActivityPlan As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlan")
        Dim LessonTime As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LessonTime")
        Dim LessonDay As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LessonDay", -1, 30873235)
        Dim SessionCount As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionCount")
        Dim SessionsAttended As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionsAttended")
        Dim PupilProvision As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilProvision")
        Dim PupilTuitionDetail1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilTuitionDetail")
        Dim Provision As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Provision")
        Dim TeachingGroup As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeachingGroup")
        Dim OffSet As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Offset")
        Dim Assessment1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Assessment")
        Dim Subject As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subject")
        Dim Duration As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Duration")
        Dim LessonTypeID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LessonType", -1, 3184402)
        Dim ReportManagerAnnotation As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportManagerAnnotation")
        Dim ReportManagerComment As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportManagerComment")
        Dim ReportAuthorisedBy1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportAuthorisedBy")
        Dim ReportTeacherComment As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportTeacherComment")
        Dim ReportStatus As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportStatus")
        Dim ReportTeacherID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportTeacherID")
        Dim tblAssessment As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblAssessment")
        Dim tblProvision As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProvision")
        Dim tblPupilTuitionDetail As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilTuitionDetail")
        Dim tblReportPupilProvisionLevels As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblReportPupilProvisionLevels")
        Dim tblContact As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim tblTeacher As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim tblSubject As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubject")
        Dim ChangeTracker1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim BillingIndicator_ As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingIndicator", 0)
        Dim StartTime_ As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartTime", 1)
        Dim Attendance_ As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Attendance", 2)
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(17089941)
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(3184402)
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueList4 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(30873235)
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblPupilBillingPeriods", -1)
        Dim PayerName As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerName")
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PeriodYear1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PeriodYear", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, True)
        Dim InvoiceNo As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceNo")
        Dim IsDDPayer As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsDDPayer")
        Dim DateFrom As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FromDate", -1, Nothing, 1, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim DebtorBalance As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebtorBalance")
        Dim PupilBillingPeriod1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilBillingPeriod")
        Dim PupilTuitionID2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilTuitionID")
        Dim BillingPeriodID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriod")
        Dim Charge As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Charge")
        Dim PayerRemissionAmt As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemissionAmt")
        Dim RemissionAmt As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionAmt")
        Dim SubsidyAmt As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubsidyAmt")
        Dim SiblingDiscountAmt1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SiblingDiscountAmt")
        Dim EnrolmentFee1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EnrolmentFee")
        Dim MultiActivityDiscount As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MultiActivityDiscount")
        Dim CoachFee1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoachFee")
        Dim GoodsValue As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GoodsValue")
        Dim VATValue As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATValue")
        Dim BillingStatusID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim CalculationDsc As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CalculationDsc")
        Dim BillingNarrative As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingNarrative")
        Dim Debtor_ As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim ActivityRate_ As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate")
        Dim PayerRemission As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemission")
        Dim Remission_ As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Remission")
        Dim Subsidy_ As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subsidy")
        Dim SubsidyInvoiceTransID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubsidyInvoiceTransID")
        Dim InvoiceTransID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceTransID")
        Dim Funding As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Funding")
        Dim AdjustmentNarrative As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AdjustmentNarrative")
        Dim AdjustmentAmt As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AdjustmentAmt")
        Dim BilledNoOfSessions As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BilledNoOfSessions")
        Dim SubsidyInternalBillingID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubsidyInternalBillingID")
        Dim tblActivityRate1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim tblBillingPeriod As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingPeriod")
        Dim tblDLInvoiceByInvoiceTransID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceByInvoiceTransID")
        Dim tblDLInvoiceBySubsidyInvoiceTransID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceBySubsidyInvoiceTransID")
        Dim tblFunding As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblFunding")
        Dim tblInternalBilling As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblInternalBilling")
        Dim tblPupilTuition As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilTuition")
        Dim tblSubsidy1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubsidy")
        Dim tblDebtor1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim tblRemissionByRemission As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByRemission")
        Dim tblRemissionByPayerRemission As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByPayerRemission")
        Dim ChangeTracker2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim BillingIndicator As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingIndicator", 0)
        Dim ValueList5 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(17089941)
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem19 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem20 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueList6 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(3184402)
        Dim ValueListItem21 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem22 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem23 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem24 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Tuition")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("LessonPlan")
        Dim EnterFinishDate_11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnterFinishDate")
        Dim RemoveFinishDate As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveFinishDate")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Tuitions")
        Dim ShowAll As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowAll")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("TuitionDetails")
        Dim ShowTuitionDetail_11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowTuitionDetail")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("LessonPlanDetail")
        Dim ShowBilling_11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowBilling")
        Dim RibbonGroup5 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Courses")
        Dim AddModule_11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddModule")
        Dim RibbonGroup6 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Hire")
        Dim AllocateHireToTuition_11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AllocateHireToTuition")
        Dim ToggleAttendance As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ToggleAttendance")
        Dim RemoveFinishDate1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveFinishDate")
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EnterFinishDate As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnterFinishDate")
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ShowBilling As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowBilling")
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTuition As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTuition")
        Dim EnterFinishDate_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnterFinishDate")
        Dim RemoveFinishDate_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveFinishDate")
        Dim PopupMenuTuitionDetail As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTuitionDetail")
        Dim ShowBilling_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowBilling")
        Dim ShowTuitionDetail As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowTuitionDetail")
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AddModule As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddModule")
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Show_All As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Show All")
        Dim ShowAll_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowAll")
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AllocateHireToTuition As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AllocateHireToTuition")
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxCourse = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCourseModule = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxLeaveReason = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCoachRoute = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCoachRouteStop = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxAssessment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSubject = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxBillingPeriod = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSubsidy = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxFunding = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxTeachingGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxLessonType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxAttendance = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivityRateChargePerPupil = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.tabLessonHistory = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivityPlan = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgTuition = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsPupilTuition = New System.Windows.Forms.BindingSource(Me.components)
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.dgLessonPlanDetail = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsPupilProvision = New System.Windows.Forms.BindingSource(Me.components)
        Me.dgPupilBillingPeriod = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsPupilBillingPeriod = New System.Windows.Forms.BindingSource(Me.components)
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.cbxActivityRateChargeByTime = New Infragistics.Win.UltraWinGrid.UltraCombo()
        CType(Me.cbxCourse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCourseModule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLeaveReason, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCoachRoute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCoachRouteStop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAssessment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeachingGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLessonType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAttendance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRateChargePerPupil, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLessonHistory.SuspendLayout()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgTuition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsPupilTuition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.dgLessonPlanDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsPupilProvision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgPupilBillingPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsPupilBillingPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRateChargeByTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxCourse
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxCourse.DisplayLayout.Appearance = Appearance1
        Me.cbxCourse.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxCourse.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCourse.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCourse.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxCourse.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCourse.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxCourse.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxCourse.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxCourse.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxCourse.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxCourse.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxCourse.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxCourse.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxCourse.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxCourse.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxCourse.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCourse.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxCourse.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxCourse.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxCourse.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cbxCourse.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cbxCourse.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxCourse.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cbxCourse.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxCourse.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxCourse.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxCourse.Location = New System.Drawing.Point(784, 19)
        Me.cbxCourse.Name = "cbxCourse"
        Me.cbxCourse.Size = New System.Drawing.Size(100, 22)
        Me.cbxCourse.TabIndex = 49
        Me.cbxCourse.Visible = False
        '
        'cbxCourseModule
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxCourseModule.DisplayLayout.Appearance = Appearance13
        Me.cbxCourseModule.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxCourseModule.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCourseModule.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCourseModule.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.cbxCourseModule.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCourseModule.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.cbxCourseModule.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxCourseModule.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxCourseModule.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxCourseModule.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.cbxCourseModule.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxCourseModule.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.cbxCourseModule.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxCourseModule.DisplayLayout.Override.CellAppearance = Appearance20
        Me.cbxCourseModule.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxCourseModule.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCourseModule.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.cbxCourseModule.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.cbxCourseModule.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxCourseModule.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.cbxCourseModule.DisplayLayout.Override.RowAppearance = Appearance23
        Me.cbxCourseModule.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxCourseModule.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.cbxCourseModule.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxCourseModule.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxCourseModule.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxCourseModule.Location = New System.Drawing.Point(784, 95)
        Me.cbxCourseModule.Name = "cbxCourseModule"
        Me.cbxCourseModule.Size = New System.Drawing.Size(100, 22)
        Me.cbxCourseModule.TabIndex = 50
        Me.cbxCourseModule.Visible = False
        '
        'cbxBillingType
        '
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxBillingType.DisplayLayout.Appearance = Appearance25
        Me.cbxBillingType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxBillingType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.cbxBillingType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingType.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.cbxBillingType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxBillingType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxBillingType.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.SystemColors.Highlight
        Appearance30.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxBillingType.DisplayLayout.Override.ActiveRowAppearance = Appearance30
        Me.cbxBillingType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxBillingType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.Override.CardAreaAppearance = Appearance31
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Appearance32.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxBillingType.DisplayLayout.Override.CellAppearance = Appearance32
        Me.cbxBillingType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxBillingType.DisplayLayout.Override.CellPadding = 0
        Appearance33.BackColor = System.Drawing.SystemColors.Control
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.Override.GroupByRowAppearance = Appearance33
        Appearance34.TextHAlignAsString = "Left"
        Me.cbxBillingType.DisplayLayout.Override.HeaderAppearance = Appearance34
        Me.cbxBillingType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxBillingType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.cbxBillingType.DisplayLayout.Override.RowAppearance = Appearance35
        Me.cbxBillingType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxBillingType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.cbxBillingType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxBillingType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxBillingType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxBillingType.Location = New System.Drawing.Point(426, 100)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(100, 22)
        Me.cbxBillingType.TabIndex = 34
        Me.cbxBillingType.Visible = False
        '
        'cbxLeaveReason
        '
        Me.cbxLeaveReason.Location = New System.Drawing.Point(61, 281)
        Me.cbxLeaveReason.Name = "cbxLeaveReason"
        Me.cbxLeaveReason.Size = New System.Drawing.Size(100, 22)
        Me.cbxLeaveReason.TabIndex = 14
        Me.cbxLeaveReason.Visible = False
        '
        'cbxCoachRoute
        '
        Me.cbxCoachRoute.Location = New System.Drawing.Point(784, 47)
        Me.cbxCoachRoute.Name = "cbxCoachRoute"
        Me.cbxCoachRoute.Size = New System.Drawing.Size(100, 22)
        Me.cbxCoachRoute.TabIndex = 28
        Me.cbxCoachRoute.Visible = False
        '
        'cbxCoachRouteStop
        '
        Me.cbxCoachRouteStop.Location = New System.Drawing.Point(784, 72)
        Me.cbxCoachRouteStop.Name = "cbxCoachRouteStop"
        Me.cbxCoachRouteStop.Size = New System.Drawing.Size(100, 22)
        Me.cbxCoachRouteStop.TabIndex = 29
        Me.cbxCoachRouteStop.Visible = False
        '
        'cbxAssessment
        '
        Me.cbxAssessment.Location = New System.Drawing.Point(44, 322)
        Me.cbxAssessment.Name = "cbxAssessment"
        Me.cbxAssessment.Size = New System.Drawing.Size(100, 22)
        Me.cbxAssessment.TabIndex = 13
        Me.cbxAssessment.Visible = False
        '
        'cbxSubject
        '
        Me.cbxSubject.Location = New System.Drawing.Point(197, 300)
        Me.cbxSubject.Name = "cbxSubject"
        Me.cbxSubject.Size = New System.Drawing.Size(100, 22)
        Me.cbxSubject.TabIndex = 15
        Me.cbxSubject.Visible = False
        '
        'cbxBillingPeriod
        '
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxBillingPeriod.DisplayLayout.Appearance = Appearance37
        Me.cbxBillingPeriod.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxBillingPeriod.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingPeriod.DisplayLayout.GroupByBox.Appearance = Appearance38
        Appearance39.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingPeriod.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance39
        Me.cbxBillingPeriod.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance40.BackColor2 = System.Drawing.SystemColors.Control
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingPeriod.DisplayLayout.GroupByBox.PromptAppearance = Appearance40
        Me.cbxBillingPeriod.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxBillingPeriod.DisplayLayout.MaxRowScrollRegions = 1
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxBillingPeriod.DisplayLayout.Override.ActiveCellAppearance = Appearance41
        Appearance42.BackColor = System.Drawing.SystemColors.Highlight
        Appearance42.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxBillingPeriod.DisplayLayout.Override.ActiveRowAppearance = Appearance42
        Me.cbxBillingPeriod.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxBillingPeriod.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Me.cbxBillingPeriod.DisplayLayout.Override.CardAreaAppearance = Appearance43
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Appearance44.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxBillingPeriod.DisplayLayout.Override.CellAppearance = Appearance44
        Me.cbxBillingPeriod.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxBillingPeriod.DisplayLayout.Override.CellPadding = 0
        Appearance45.BackColor = System.Drawing.SystemColors.Control
        Appearance45.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance45.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance45.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingPeriod.DisplayLayout.Override.GroupByRowAppearance = Appearance45
        Appearance46.TextHAlignAsString = "Left"
        Me.cbxBillingPeriod.DisplayLayout.Override.HeaderAppearance = Appearance46
        Me.cbxBillingPeriod.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxBillingPeriod.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Me.cbxBillingPeriod.DisplayLayout.Override.RowAppearance = Appearance47
        Me.cbxBillingPeriod.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxBillingPeriod.DisplayLayout.Override.TemplateAddRowAppearance = Appearance48
        Me.cbxBillingPeriod.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxBillingPeriod.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxBillingPeriod.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxBillingPeriod.Location = New System.Drawing.Point(350, 72)
        Me.cbxBillingPeriod.Name = "cbxBillingPeriod"
        Me.cbxBillingPeriod.Size = New System.Drawing.Size(100, 22)
        Me.cbxBillingPeriod.TabIndex = 44
        Me.cbxBillingPeriod.Visible = False
        '
        'cbxActivityRate
        '
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxActivityRate.DisplayLayout.Appearance = Appearance49
        Me.cbxActivityRate.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxActivityRate.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance50.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance50.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance50.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.GroupByBox.Appearance = Appearance50
        Appearance51.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance51
        Me.cbxActivityRate.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance52.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance52.BackColor2 = System.Drawing.SystemColors.Control
        Appearance52.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance52.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate.DisplayLayout.GroupByBox.PromptAppearance = Appearance52
        Me.cbxActivityRate.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxActivityRate.DisplayLayout.MaxRowScrollRegions = 1
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxActivityRate.DisplayLayout.Override.ActiveCellAppearance = Appearance53
        Appearance54.BackColor = System.Drawing.SystemColors.Highlight
        Appearance54.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxActivityRate.DisplayLayout.Override.ActiveRowAppearance = Appearance54
        Me.cbxActivityRate.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxActivityRate.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.Override.CardAreaAppearance = Appearance55
        Appearance56.BorderColor = System.Drawing.Color.Silver
        Appearance56.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxActivityRate.DisplayLayout.Override.CellAppearance = Appearance56
        Me.cbxActivityRate.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxActivityRate.DisplayLayout.Override.CellPadding = 0
        Appearance57.BackColor = System.Drawing.SystemColors.Control
        Appearance57.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance57.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance57.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance57.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.Override.GroupByRowAppearance = Appearance57
        Appearance58.TextHAlignAsString = "Left"
        Me.cbxActivityRate.DisplayLayout.Override.HeaderAppearance = Appearance58
        Me.cbxActivityRate.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxActivityRate.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.BorderColor = System.Drawing.Color.Silver
        Me.cbxActivityRate.DisplayLayout.Override.RowAppearance = Appearance59
        Me.cbxActivityRate.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance60.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxActivityRate.DisplayLayout.Override.TemplateAddRowAppearance = Appearance60
        Me.cbxActivityRate.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxActivityRate.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxActivityRate.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxActivityRate.Location = New System.Drawing.Point(545, 72)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(100, 22)
        Me.cbxActivityRate.TabIndex = 39
        Me.cbxActivityRate.Visible = False
        '
        'cbxRemission
        '
        Me.cbxRemission.Location = New System.Drawing.Point(651, 72)
        Me.cbxRemission.Name = "cbxRemission"
        Me.cbxRemission.Size = New System.Drawing.Size(127, 22)
        Me.cbxRemission.TabIndex = 14
        Me.cbxRemission.Visible = False
        '
        'cbxSubsidy
        '
        Me.cbxSubsidy.Location = New System.Drawing.Point(651, 95)
        Me.cbxSubsidy.Name = "cbxSubsidy"
        Me.cbxSubsidy.Size = New System.Drawing.Size(127, 22)
        Me.cbxSubsidy.TabIndex = 15
        Me.cbxSubsidy.Visible = False
        '
        'cbxFunding
        '
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Appearance61.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxFunding.DisplayLayout.Appearance = Appearance61
        Me.cbxFunding.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxFunding.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance62.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance62.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance62.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance62.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxFunding.DisplayLayout.GroupByBox.Appearance = Appearance62
        Appearance63.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxFunding.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance63
        Me.cbxFunding.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance64.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance64.BackColor2 = System.Drawing.SystemColors.Control
        Appearance64.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance64.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxFunding.DisplayLayout.GroupByBox.PromptAppearance = Appearance64
        Me.cbxFunding.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxFunding.DisplayLayout.MaxRowScrollRegions = 1
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Appearance65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxFunding.DisplayLayout.Override.ActiveCellAppearance = Appearance65
        Appearance66.BackColor = System.Drawing.SystemColors.Highlight
        Appearance66.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxFunding.DisplayLayout.Override.ActiveRowAppearance = Appearance66
        Me.cbxFunding.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxFunding.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Me.cbxFunding.DisplayLayout.Override.CardAreaAppearance = Appearance67
        Appearance68.BorderColor = System.Drawing.Color.Silver
        Appearance68.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxFunding.DisplayLayout.Override.CellAppearance = Appearance68
        Me.cbxFunding.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxFunding.DisplayLayout.Override.CellPadding = 0
        Appearance69.BackColor = System.Drawing.SystemColors.Control
        Appearance69.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance69.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance69.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance69.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxFunding.DisplayLayout.Override.GroupByRowAppearance = Appearance69
        Appearance70.TextHAlignAsString = "Left"
        Me.cbxFunding.DisplayLayout.Override.HeaderAppearance = Appearance70
        Me.cbxFunding.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxFunding.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Appearance71.BorderColor = System.Drawing.Color.Silver
        Me.cbxFunding.DisplayLayout.Override.RowAppearance = Appearance71
        Me.cbxFunding.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance72.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxFunding.DisplayLayout.Override.TemplateAddRowAppearance = Appearance72
        Me.cbxFunding.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxFunding.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxFunding.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxFunding.Location = New System.Drawing.Point(678, 47)
        Me.cbxFunding.Name = "cbxFunding"
        Me.cbxFunding.Size = New System.Drawing.Size(100, 22)
        Me.cbxFunding.TabIndex = 15
        Me.cbxFunding.Visible = False
        '
        'cbxTeachingGroup
        '
        Me.cbxTeachingGroup.Location = New System.Drawing.Point(217, 219)
        Me.cbxTeachingGroup.Name = "cbxTeachingGroup"
        Me.cbxTeachingGroup.Size = New System.Drawing.Size(100, 22)
        Me.cbxTeachingGroup.TabIndex = 19
        Me.cbxTeachingGroup.Visible = False
        '
        'cbxLessonType
        '
        Me.cbxLessonType.Location = New System.Drawing.Point(304, 47)
        Me.cbxLessonType.Name = "cbxLessonType"
        Me.cbxLessonType.Size = New System.Drawing.Size(100, 22)
        Me.cbxLessonType.TabIndex = 16
        Me.cbxLessonType.Visible = False
        '
        'cbxAttendance
        '
        Me.cbxAttendance.Location = New System.Drawing.Point(26, 189)
        Me.cbxAttendance.Name = "cbxAttendance"
        Me.cbxAttendance.Size = New System.Drawing.Size(207, 22)
        Me.cbxAttendance.TabIndex = 18
        Me.cbxAttendance.Visible = False
        '
        'cbxActivityRateChargePerPupil
        '
        Me.cbxActivityRateChargePerPupil.Location = New System.Drawing.Point(561, 292)
        Me.cbxActivityRateChargePerPupil.Name = "cbxActivityRateChargePerPupil"
        Me.cbxActivityRateChargePerPupil.Size = New System.Drawing.Size(100, 22)
        Me.cbxActivityRateChargePerPupil.TabIndex = 17
        Me.cbxActivityRateChargePerPupil.Visible = False
        '
        'tabLessonHistory
        '
        Me.tabLessonHistory.Controls.Add(Me.cbxTeachingGroup)
        Me.tabLessonHistory.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabLessonHistory.Name = "tabLessonHistory"
        Me.tabLessonHistory.Size = New System.Drawing.Size(535, 460)
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Location = New System.Drawing.Point(389, 292)
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(100, 22)
        Me.cbxTeacher.TabIndex = 16
        Me.cbxTeacher.Visible = False
        '
        'cbxActivityPlan
        '
        Me.cbxActivityPlan.Location = New System.Drawing.Point(-275, 19)
        Me.cbxActivityPlan.Name = "cbxActivityPlan"
        Me.cbxActivityPlan.Size = New System.Drawing.Size(100, 22)
        Me.cbxActivityPlan.TabIndex = 18
        Me.cbxActivityPlan.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 162)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgTuition)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1153, 321)
        Me.SplitContainer1.SplitterDistance = 139
        Me.SplitContainer1.TabIndex = 23
        '
        'dgTuition
        '
        Me.dgTuition.DataSource = Me.bsPupilTuition
        Me.dgTuition.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        LatestTeachers1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        LatestTeachers1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        LatestTeachers1.Header.Caption = "Latest Teachers"
        LatestTeachers1.Header.VisiblePosition = 21
        LatestVenue1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        LatestVenue1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        LatestVenue1.Header.Caption = "Latest Venue"
        LatestVenue1.Header.VisiblePosition = 2
        LatestActivity1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        LatestActivity1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        LatestActivity1.Header.Caption = "Latest Activity"
        LatestActivity1.Header.VisiblePosition = 3
        FirstName1.Header.VisiblePosition = 4
        FirstName1.Hidden = True
        LastName1.Header.VisiblePosition = 5
        LastName1.Hidden = True
        CourseID2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        CourseID2.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        CourseID2.EditorComponent = Me.cbxCourse
        CourseID2.Header.Caption = "Course"
        CourseID2.Header.VisiblePosition = 10
        CourseModuleID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        CourseModuleID.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        CourseModuleID.EditorComponent = Me.cbxCourseModule
        CourseModuleID.Header.Caption = "Module"
        CourseModuleID.Header.VisiblePosition = 11
        IsFinishDateNull.Header.VisiblePosition = 25
        IsFinishDateNull.Hidden = True
        PupilTuitionID.Header.VisiblePosition = 0
        PupilTuitionID.Hidden = True
        PupilID2.Header.VisiblePosition = 1
        PupilID2.Hidden = True
        BillingTypeID3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        BillingTypeID3.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        BillingTypeID3.EditorComponent = Me.cbxBillingType
        BillingTypeID3.Header.Caption = "Billing Type"
        BillingTypeID3.Header.VisiblePosition = 12
        BillingTypeID3.Width = 117
        StartDate.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        StartDate.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        StartDate.Header.Caption = "Start Date"
        StartDate.Header.VisiblePosition = 6
        StartDate.Width = 77
        FinishDate.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        FinishDate.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        FinishDate.Header.Caption = "Finish Date"
        FinishDate.Header.VisiblePosition = 7
        FinishDate.NullText = " "
        FinishDate.Width = 68
        Notes1.Header.VisiblePosition = 9
        LeaveReason1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        LeaveReason1.EditorComponent = Me.cbxLeaveReason
        LeaveReason1.Header.Caption = "Leave Reason"
        LeaveReason1.Header.VisiblePosition = 8
        LeaveReason1.Width = 93
        CoachRoute.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        CoachRoute.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        Appearance73.Image = CType(resources.GetObject("Appearance73.Image"), Object)
        CoachRoute.CellButtonAppearance = Appearance73
        CoachRoute.EditorComponent = Me.cbxCoachRoute
        CoachRoute.Header.Caption = "Coach Route"
        CoachRoute.Header.VisiblePosition = 13
        CoachRoute.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        CoachRoute.Width = 96
        CoachRouteStop2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        CoachRouteStop2.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        CoachRouteStop2.EditorComponent = Me.cbxCoachRouteStop
        CoachRouteStop2.Header.Caption = "Stop"
        CoachRouteStop2.Header.VisiblePosition = 15
        CoachRouteStop2.Width = 95
        HireID.Header.VisiblePosition = 20
        HireID.Hidden = True
        HireID.Width = 162
        Debtor.Header.VisiblePosition = 14
        Debtor.Hidden = True
        ActivityRate.Header.VisiblePosition = 16
        ActivityRate.Hidden = True
        Remission.Header.VisiblePosition = 17
        Remission.Hidden = True
        Subsidy.Header.VisiblePosition = 22
        Subsidy.Hidden = True
        OnlineTuitionLineID.Header.VisiblePosition = 18
        OnlineTuitionLineID.Hidden = True
        SuspensionStarts.Header.VisiblePosition = 23
        SuspensionStarts.Hidden = True
        SuspensionEnds.Header.VisiblePosition = 26
        SuspensionEnds.Hidden = True
        PrevYearsInTutiion.Header.VisiblePosition = 27
        PrevYearsInTutiion.Hidden = True
        CourseStartGrade.Header.VisiblePosition = 29
        CourseStartGrade.Hidden = True
        RequiresAudition.Header.VisiblePosition = 31
        RequiresAudition.Hidden = True
        UnaccompaniedLeaver.Header.VisiblePosition = 33
        UnaccompaniedLeaver.Hidden = True
        tblBillingType.Header.VisiblePosition = 30
        tblBillingType.Hidden = True
        tblCoachRoute.Header.VisiblePosition = 32
        tblCoachRoute.Hidden = True
        tblCoachRouteStop.Header.VisiblePosition = 34
        tblCoachRouteStop.Hidden = True
        tblDiaryPupils.Header.VisiblePosition = 44
        tblLeaveReason.Header.VisiblePosition = 36
        tblLeaveReason.Hidden = True
        tblOnlineTuitionLine.Header.VisiblePosition = 37
        tblOnlineTuitionLine.Hidden = True
        tblPupilApplications.Header.VisiblePosition = 43
        tblPupilCourseTuitions.Header.VisiblePosition = 46
        tblResourceHireLoan.Header.VisiblePosition = 40
        tblResourceHireLoan.Hidden = True
        tblSubsidy.Header.VisiblePosition = 41
        tblSubsidy.Hidden = True
        tblPupilTuitionDetails.Header.VisiblePosition = 47
        tblActivityRate.Header.VisiblePosition = 28
        tblActivityRate.Hidden = True
        tblPupilWaitingLists.Header.VisiblePosition = 48
        tblPupilBillingPeriods.Header.VisiblePosition = 45
        tblPupil.Header.VisiblePosition = 38
        tblPupil.Hidden = True
        tblDebtor.Header.VisiblePosition = 35
        tblDebtor.Hidden = True
        tblRemission.Header.VisiblePosition = 39
        tblRemission.Hidden = True
        ChangeTracker.Header.VisiblePosition = 42
        ChangeTracker.Hidden = True
        Attendance.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        Attendance.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Attendance.DataType = GetType(Boolean)
        Attendance.Header.Caption = "Has Hire"
        Attendance.Header.VisiblePosition = 24
        Origin.Header.VisiblePosition = 19
        UltraGridBand1.Columns.AddRange(New Object() {LatestTeachers1, LatestVenue1, LatestActivity1, FirstName1, LastName1, CourseID2, CourseModuleID, IsFinishDateNull, PupilTuitionID, PupilID2, BillingTypeID3, StartDate, FinishDate, Notes1, LeaveReason1, CoachRoute, CoachRouteStop2, HireID, Debtor, ActivityRate, Remission, Subsidy, OnlineTuitionLineID, SuspensionStarts, SuspensionEnds, PrevYearsInTutiion, CourseStartGrade, RequiresAudition, UnaccompaniedLeaver, tblBillingType, tblCoachRoute, tblCoachRouteStop, tblDiaryPupils, tblLeaveReason, tblOnlineTuitionLine, tblPupilApplications, tblPupilCourseTuitions, tblResourceHireLoan, tblSubsidy, tblPupilTuitionDetails, tblActivityRate, tblPupilWaitingLists, tblPupilBillingPeriods, tblPupil, tblDebtor, tblRemission, ChangeTracker, Attendance, Origin})
        Me.dgTuition.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgTuition.DisplayLayout.MaxBandDepth = 1
        ValueList3.Key = "vlBoolean"
        ValueListItem1.DataValue = False
        ValueListItem1.DisplayText = "False"
        ValueListItem2.DataValue = True
        ValueListItem2.DisplayText = "True"
        ValueList3.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.dgTuition.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList3})
        Me.dgTuition.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgTuition.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTuition.Location = New System.Drawing.Point(0, 0)
        Me.dgTuition.Name = "dgTuition"
        Me.dgTuition.Size = New System.Drawing.Size(1153, 139)
        Me.dgTuition.TabIndex = 0
        '
        'bsPupilTuition
        '
        Me.bsPupilTuition.DataSource = GetType(Tortenix.DataObject.Models.tblPupilTuition)
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.cbxCourseModule)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cbxCourse)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cbxFunding)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cbxBillingPeriod)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cbxLessonType)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cbxActivityRate)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cbxRemission)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cbxBillingType)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cbxSubsidy)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cbxCoachRouteStop)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cbxCoachRoute)
        Me.SplitContainer2.Panel1.Controls.Add(Me.dgLessonPlanDetail)
        Me.SplitContainer2.Panel1.Controls.Add(Me.dgPupilBillingPeriod)
        Me.SplitContainer2.Panel2Collapsed = True
        Me.SplitContainer2.Size = New System.Drawing.Size(1153, 178)
        Me.SplitContainer2.SplitterDistance = 589
        Me.SplitContainer2.TabIndex = 14
        '
        'dgLessonPlanDetail
        '
        Me.dgLessonPlanDetail.DataSource = Me.bsPupilProvision
        Me.dgLessonPlanDetail.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        ProvisionDsc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        ProvisionDsc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        ProvisionDsc.Header.Caption = "Provision"
        ProvisionDsc.Header.VisiblePosition = 2
        ProvisionDsc.InitialSortDirection = Infragistics.Win.UltraWinGrid.SortDirection.Descending
        VenueDsc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        VenueDsc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        VenueDsc.Header.Caption = "Venue"
        VenueDsc.Header.VisiblePosition = 3
        ActivityPlanDsc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        ActivityPlanDsc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        ActivityPlanDsc.Header.Caption = "Activity Plan"
        ActivityPlanDsc.Header.VisiblePosition = 4
        PupilTuitionID1.Header.VisiblePosition = 20
        PupilTuitionID1.Hidden = True
        ChargedPerPupil.Header.VisiblePosition = 21
        ChargedPerPupil.Hidden = True
        ParentalBilling1.Header.VisiblePosition = 22
        ParentalBilling1.Hidden = True
        PeriodYear.Header.Caption = "Year"
        PeriodYear.Header.VisiblePosition = 23
        FromDate.Header.VisiblePosition = 24
        ToDate.Header.VisiblePosition = 25
        ToDate.Hidden = True
        LatestTeachers.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        LatestTeachers.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        LatestTeachers.Header.Caption = "Latest Teachers"
        LatestTeachers.Header.VisiblePosition = 13
        ProvisionType.Header.VisiblePosition = 26
        ProvisionType.Hidden = True
        ProvisionPeriod.Header.VisiblePosition = 27
        ProvisionPeriod.Hidden = True
        ActivityPlan.Header.VisiblePosition = 36
        ActivityPlan.Hidden = True
        ActivityPlan.Width = 99
        LessonTime.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        LessonTime.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        LessonTime.Header.Caption = "Lesson Time"
        LessonTime.Header.VisiblePosition = 7
        LessonTime.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.IntegerPositiveWithSpin
        LessonDay.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        LessonDay.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        LessonDay.Header.Caption = "Lesson Day"
        LessonDay.Header.VisiblePosition = 6
        SessionCount.Header.VisiblePosition = 16
        SessionsAttended.Header.VisiblePosition = 18
        PupilProvision.Header.VisiblePosition = 0
        PupilProvision.Hidden = True
        PupilProvision.Width = 126
        PupilTuitionDetail1.Header.VisiblePosition = 1
        PupilTuitionDetail1.Hidden = True
        PupilTuitionDetail1.Width = 91
        Provision.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        Provision.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Provision.Header.VisiblePosition = 15
        Provision.Hidden = True
        Provision.Width = 137
        TeachingGroup.Header.Caption = "Group"
        TeachingGroup.Header.VisiblePosition = 10
        OffSet.Header.VisiblePosition = 17
        OffSet.Hidden = True
        Assessment1.EditorComponent = Me.cbxAssessment
        Assessment1.Header.VisiblePosition = 9
        Assessment1.Width = 100
        Subject.EditorComponent = Me.cbxSubject
        Subject.Header.VisiblePosition = 8
        Subject.Width = 97
        Duration.Header.VisiblePosition = 5
        LessonTypeID.Header.Caption = "Lesson Type"
        LessonTypeID.Header.VisiblePosition = 11
        ReportManagerAnnotation.Header.VisiblePosition = 28
        ReportManagerAnnotation.Hidden = True
        ReportManagerComment.Header.VisiblePosition = 30
        ReportManagerComment.Hidden = True
        ReportAuthorisedBy1.Header.VisiblePosition = 31
        ReportAuthorisedBy1.Hidden = True
        ReportTeacherComment.Header.VisiblePosition = 33
        ReportTeacherComment.Hidden = True
        ReportStatus.Header.VisiblePosition = 37
        ReportStatus.Hidden = True
        ReportTeacherID.Header.VisiblePosition = 34
        ReportTeacherID.Hidden = True
        tblAssessment.Header.VisiblePosition = 29
        tblAssessment.Hidden = True
        tblProvision.Header.VisiblePosition = 32
        tblProvision.Hidden = True
        tblPupilTuitionDetail.Header.VisiblePosition = 35
        tblPupilTuitionDetail.Hidden = True
        tblReportPupilProvisionLevels.Header.VisiblePosition = 42
        tblContact.Header.VisiblePosition = 38
        tblContact.Hidden = True
        tblTeacher.Header.VisiblePosition = 41
        tblTeacher.Hidden = True
        tblSubject.Header.VisiblePosition = 39
        tblSubject.Hidden = True
        ChangeTracker1.Header.VisiblePosition = 40
        ChangeTracker1.Hidden = True
        BillingIndicator_.DataType = GetType(System.Drawing.Bitmap)
        BillingIndicator_.Header.Caption = ""
        BillingIndicator_.Header.VisiblePosition = 14
        BillingIndicator_.Hidden = True
        BillingIndicator_.Width = 75
        StartTime_.DataType = GetType(Date)
        StartTime_.Header.Caption = "Time"
        StartTime_.Header.VisiblePosition = 19
        StartTime_.Hidden = True
        StartTime_.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Time
        StartTime_.Width = 57
        Attendance_.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Attendance_.Header.VisiblePosition = 12
        Attendance_.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        Attendance_.Width = 112
        UltraGridBand2.Columns.AddRange(New Object() {ProvisionDsc, VenueDsc, ActivityPlanDsc, PupilTuitionID1, ChargedPerPupil, ParentalBilling1, PeriodYear, FromDate, ToDate, LatestTeachers, ProvisionType, ProvisionPeriod, ActivityPlan, LessonTime, LessonDay, SessionCount, SessionsAttended, PupilProvision, PupilTuitionDetail1, Provision, TeachingGroup, OffSet, Assessment1, Subject, Duration, LessonTypeID, ReportManagerAnnotation, ReportManagerComment, ReportAuthorisedBy1, ReportTeacherComment, ReportStatus, ReportTeacherID, tblAssessment, tblProvision, tblPupilTuitionDetail, tblReportPupilProvisionLevels, tblContact, tblTeacher, tblSubject, ChangeTracker1, BillingIndicator_, StartTime_, Attendance_})
        UltraGridBand2.Header.Caption = "Lesson Plan Detail"
        Me.dgLessonPlanDetail.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgLessonPlanDetail.DisplayLayout.GroupByBox.Hidden = True
        Me.dgLessonPlanDetail.DisplayLayout.MaxBandDepth = 1
        Me.dgLessonPlanDetail.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        Me.dgLessonPlanDetail.DisplayLayout.Override.AllowGroupBy = Infragistics.Win.DefaultableBoolean.[True]
        ValueList1.Key = "AcademicTerms"
        ValueListItem3.DataValue = CType(1, Byte)
        ValueListItem3.DisplayText = "Autumn"
        ValueListItem4.DataValue = CType(2, Byte)
        ValueListItem4.DisplayText = "Spring"
        ValueListItem5.DataValue = CType(3, Byte)
        ValueListItem5.DisplayText = "Summer"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4, ValueListItem5})
        ValueList2.Key = "LessonTypes"
        ValueListItem6.DataValue = "I"c
        ValueListItem6.DisplayText = "Individual"
        ValueListItem7.DataValue = "G"c
        ValueListItem7.DisplayText = "Group"
        ValueListItem8.DataValue = "S"c
        ValueListItem8.DisplayText = "Shared"
        ValueListItem9.DataValue = "O"c
        ValueListItem9.DisplayText = "Other"
        ValueList2.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9})
        ValueList4.Key = "LessonDays"
        ValueListItem10.DataValue = CType(0, Byte)
        ValueListItem10.DisplayText = "-"
        ValueListItem11.DataValue = CType(1, Byte)
        ValueListItem11.DisplayText = "Sun"
        ValueListItem12.DataValue = CType(2, Byte)
        ValueListItem12.DisplayText = "Mon"
        ValueListItem13.DataValue = CType(3, Byte)
        ValueListItem13.DisplayText = "Tue"
        ValueListItem14.DataValue = CType(4, Byte)
        ValueListItem14.DisplayText = "Wed"
        ValueListItem15.DataValue = CType(5, Byte)
        ValueListItem15.DisplayText = "Thu"
        ValueListItem16.DataValue = CType(6, Byte)
        ValueListItem16.DisplayText = "Fri"
        ValueListItem17.DataValue = CType(7, Byte)
        ValueListItem17.DisplayText = "Sat"
        ValueList4.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem10, ValueListItem11, ValueListItem12, ValueListItem13, ValueListItem14, ValueListItem15, ValueListItem16, ValueListItem17})
        Me.dgLessonPlanDetail.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1, ValueList2, ValueList4})
        Me.dgLessonPlanDetail.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgLessonPlanDetail.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgLessonPlanDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgLessonPlanDetail.Location = New System.Drawing.Point(0, 0)
        Me.dgLessonPlanDetail.Name = "dgLessonPlanDetail"
        Me.dgLessonPlanDetail.Size = New System.Drawing.Size(1153, 178)
        Me.dgLessonPlanDetail.TabIndex = 13
        Me.dgLessonPlanDetail.Text = "Lesson Plan Detail"
        '
        'bsPupilProvision
        '
        Me.bsPupilProvision.DataSource = GetType(Tortenix.DataObject.Models.tblPupilProvision)
        '
        'dgPupilBillingPeriod
        '
        Me.dgPupilBillingPeriod.DataSource = Me.bsPupilBillingPeriod
        Me.dgPupilBillingPeriod.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        PayerName.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        PayerName.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        Appearance74.Image = CType(resources.GetObject("Appearance74.Image"), Object)
        PayerName.CellButtonAppearance = Appearance74
        PayerName.Header.Caption = "Payer Name"
        PayerName.Header.VisiblePosition = 5
        PayerName.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        PeriodYear1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        PeriodYear1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        PeriodYear1.Header.Caption = "Year"
        PeriodYear1.Header.VisiblePosition = 30
        InvoiceNo.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        InvoiceNo.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        InvoiceNo.Header.Caption = "Invoice No"
        InvoiceNo.Header.VisiblePosition = 17
        IsDDPayer.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        IsDDPayer.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        IsDDPayer.Header.Caption = "DD"
        IsDDPayer.Header.VisiblePosition = 7
        IsDDPayer.Width = 40
        DateFrom.Header.VisiblePosition = 28
        DateFrom.Hidden = True
        DebtorBalance.Header.VisiblePosition = 6
        DebtorBalance.Hidden = True
        PupilBillingPeriod1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        PupilBillingPeriod1.Header.VisiblePosition = 1
        PupilBillingPeriod1.Hidden = True
        PupilTuitionID2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        PupilTuitionID2.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        PupilTuitionID2.Header.VisiblePosition = 26
        PupilTuitionID2.Hidden = True
        BillingPeriodID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        BillingPeriodID.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        BillingPeriodID.EditorComponent = Me.cbxBillingPeriod
        BillingPeriodID.Header.Caption = "Billing Period"
        BillingPeriodID.Header.VisiblePosition = 2
        BillingPeriodID.Width = 139
        Charge.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        Charge.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Charge.Header.VisiblePosition = 4
        Charge.Hidden = True
        PayerRemissionAmt.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        PayerRemissionAmt.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        PayerRemissionAmt.Header.Caption = "Amount"
        PayerRemissionAmt.Header.VisiblePosition = 9
        PayerRemissionAmt.MaskInput = "{currency:9.2}"
        RemissionAmt.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        RemissionAmt.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        RemissionAmt.Header.Caption = "Amount"
        RemissionAmt.Header.VisiblePosition = 11
        RemissionAmt.MaskInput = "{currency:9.2}"
        SubsidyAmt.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        SubsidyAmt.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        SubsidyAmt.Header.Caption = "Amount"
        SubsidyAmt.Header.VisiblePosition = 13
        SubsidyAmt.MaskInput = "{currency:9.2}"
        SiblingDiscountAmt1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        SiblingDiscountAmt1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        SiblingDiscountAmt1.Header.Caption = "Sibling Discount Amt"
        SiblingDiscountAmt1.Header.VisiblePosition = 21
        SiblingDiscountAmt1.MaskInput = "{currency:9.2}"
        EnrolmentFee1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        EnrolmentFee1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        EnrolmentFee1.Header.Caption = "Enrolment Fee"
        EnrolmentFee1.Header.VisiblePosition = 15
        EnrolmentFee1.MaskInput = "{currency:9.2}"
        MultiActivityDiscount.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        MultiActivityDiscount.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        MultiActivityDiscount.Header.Caption = "Multi Activity Discount"
        MultiActivityDiscount.Header.VisiblePosition = 20
        MultiActivityDiscount.MaskInput = "{currency:9.2}"
        CoachFee1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        CoachFee1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        CoachFee1.Header.Caption = "Coach Fee"
        CoachFee1.Header.VisiblePosition = 14
        CoachFee1.MaskInput = "{currency:9.2}"
        GoodsValue.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        GoodsValue.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        GoodsValue.Header.Caption = "Goods"
        GoodsValue.Header.VisiblePosition = 18
        GoodsValue.MaskInput = "{currency:9.2}"
        VATValue.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        VATValue.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        VATValue.Header.Caption = "VAT"
        VATValue.Header.VisiblePosition = 19
        VATValue.MaskInput = "{currency:9.2}"
        BillingStatusID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        BillingStatusID.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        BillingStatusID.Header.VisiblePosition = 22
        BillingStatusID.Hidden = True
        CalculationDsc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        CalculationDsc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        CalculationDsc.Header.VisiblePosition = 23
        CalculationDsc.Hidden = True
        BillingNarrative.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        BillingNarrative.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        BillingNarrative.Header.Caption = "Billing Narrative"
        BillingNarrative.Header.VisiblePosition = 24
        Debtor_.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        Debtor_.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Debtor_.Header.VisiblePosition = 25
        Debtor_.Hidden = True
        ActivityRate_.EditorComponent = Me.cbxActivityRate
        ActivityRate_.Header.Caption = "Charge"
        ActivityRate_.Header.VisiblePosition = 3
        ActivityRate_.Width = 119
        PayerRemission.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        PayerRemission.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        PayerRemission.EditorComponent = Me.cbxRemission
        PayerRemission.Header.Caption = "Payer Remission"
        PayerRemission.Header.VisiblePosition = 8
        PayerRemission.Width = 105
        Remission_.EditorComponent = Me.cbxRemission
        Remission_.Header.VisiblePosition = 10
        Remission_.Width = 118
        Subsidy_.EditorComponent = Me.cbxSubsidy
        Subsidy_.Header.VisiblePosition = 12
        Subsidy_.Width = 119
        SubsidyInvoiceTransID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        SubsidyInvoiceTransID.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        SubsidyInvoiceTransID.Header.VisiblePosition = 27
        SubsidyInvoiceTransID.Hidden = True
        InvoiceTransID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        InvoiceTransID.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        InvoiceTransID.Header.VisiblePosition = 16
        InvoiceTransID.Hidden = True
        InvoiceTransID.Width = 127
        Funding.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        Funding.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Funding.EditorComponent = Me.cbxFunding
        Funding.Header.VisiblePosition = 32
        Funding.Hidden = True
        AdjustmentNarrative.Header.VisiblePosition = 31
        AdjustmentNarrative.Hidden = True
        AdjustmentAmt.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        AdjustmentAmt.Header.Caption = "Adjustment Amt"
        AdjustmentAmt.Header.VisiblePosition = 33
        BilledNoOfSessions.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        BilledNoOfSessions.Header.Caption = "Billed No Of Sessions"
        BilledNoOfSessions.Header.VisiblePosition = 35
        SubsidyInternalBillingID.Header.VisiblePosition = 34
        SubsidyInternalBillingID.Hidden = True
        tblActivityRate1.Header.VisiblePosition = 29
        tblActivityRate1.Hidden = True
        tblBillingPeriod.Header.VisiblePosition = 36
        tblBillingPeriod.Hidden = True
        tblDLInvoiceByInvoiceTransID.Header.VisiblePosition = 39
        tblDLInvoiceByInvoiceTransID.Hidden = True
        tblDLInvoiceBySubsidyInvoiceTransID.Header.VisiblePosition = 38
        tblDLInvoiceBySubsidyInvoiceTransID.Hidden = True
        tblFunding.Header.VisiblePosition = 40
        tblFunding.Hidden = True
        tblInternalBilling.Header.VisiblePosition = 41
        tblInternalBilling.Hidden = True
        tblPupilTuition.Header.VisiblePosition = 42
        tblPupilTuition.Hidden = True
        tblSubsidy1.Header.VisiblePosition = 45
        tblSubsidy1.Hidden = True
        tblDebtor1.Header.VisiblePosition = 37
        tblDebtor1.Hidden = True
        tblRemissionByRemission.Header.VisiblePosition = 43
        tblRemissionByRemission.Hidden = True
        tblRemissionByPayerRemission.Header.VisiblePosition = 44
        tblRemissionByPayerRemission.Hidden = True
        ChangeTracker2.Header.VisiblePosition = 46
        ChangeTracker2.Hidden = True
        BillingIndicator.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        BillingIndicator.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        BillingIndicator.DataType = GetType(System.Drawing.Bitmap)
        BillingIndicator.Header.Caption = ""
        BillingIndicator.Header.VisiblePosition = 0
        BillingIndicator.Width = 24
        UltraGridBand3.Columns.AddRange(New Object() {PayerName, PeriodYear1, InvoiceNo, IsDDPayer, DateFrom, DebtorBalance, PupilBillingPeriod1, PupilTuitionID2, BillingPeriodID, Charge, PayerRemissionAmt, RemissionAmt, SubsidyAmt, SiblingDiscountAmt1, EnrolmentFee1, MultiActivityDiscount, CoachFee1, GoodsValue, VATValue, BillingStatusID, CalculationDsc, BillingNarrative, Debtor_, ActivityRate_, PayerRemission, Remission_, Subsidy_, SubsidyInvoiceTransID, InvoiceTransID, Funding, AdjustmentNarrative, AdjustmentAmt, BilledNoOfSessions, SubsidyInternalBillingID, tblActivityRate1, tblBillingPeriod, tblDLInvoiceByInvoiceTransID, tblDLInvoiceBySubsidyInvoiceTransID, tblFunding, tblInternalBilling, tblPupilTuition, tblSubsidy1, tblDebtor1, tblRemissionByRemission, tblRemissionByPayerRemission, ChangeTracker2, BillingIndicator})
        UltraGridBand3.Header.Caption = "Lesson Plan Detail"
        Me.dgPupilBillingPeriod.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.dgPupilBillingPeriod.DisplayLayout.GroupByBox.Hidden = True
        Me.dgPupilBillingPeriod.DisplayLayout.MaxBandDepth = 1
        Me.dgPupilBillingPeriod.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        Me.dgPupilBillingPeriod.DisplayLayout.Override.AllowGroupBy = Infragistics.Win.DefaultableBoolean.[True]
        ValueList5.Key = "AcademicTerms"
        ValueListItem18.DataValue = CType(1, Byte)
        ValueListItem18.DisplayText = "Autumn"
        ValueListItem19.DataValue = CType(2, Byte)
        ValueListItem19.DisplayText = "Spring"
        ValueListItem20.DataValue = CType(3, Byte)
        ValueListItem20.DisplayText = "Summer"
        ValueList5.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem18, ValueListItem19, ValueListItem20})
        ValueList6.Key = "LessonTypes"
        ValueListItem21.DataValue = "I"c
        ValueListItem21.DisplayText = "Individual"
        ValueListItem22.DataValue = "G"c
        ValueListItem22.DisplayText = "Group"
        ValueListItem23.DataValue = "S"c
        ValueListItem23.DisplayText = "Shared"
        ValueListItem24.DataValue = "O"c
        ValueListItem24.DisplayText = "Other"
        ValueList6.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem21, ValueListItem22, ValueListItem23, ValueListItem24})
        Me.dgPupilBillingPeriod.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList5, ValueList6})
        Me.dgPupilBillingPeriod.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgPupilBillingPeriod.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgPupilBillingPeriod.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgPupilBillingPeriod.Location = New System.Drawing.Point(0, 0)
        Me.dgPupilBillingPeriod.Name = "dgPupilBillingPeriod"
        Me.dgPupilBillingPeriod.Size = New System.Drawing.Size(1153, 178)
        Me.dgPupilBillingPeriod.TabIndex = 14
        Me.dgPupilBillingPeriod.Text = "Billing Detail"
        '
        'bsPupilBillingPeriod
        '
        Me.bsPupilBillingPeriod.DataMember = "tblPupilBillingPeriods"
        Me.bsPupilBillingPeriod.DataSource = Me.bsPupilTuition
        '
        '_TortenixPupilTuition_Toolbars_Dock_Area_Left
        '
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Left.Name = "_TortenixPupilTuition_Toolbars_Dock_Area_Left"
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 321)
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.HideToolbars = True
        Me.tbManager.Office2007UICompatibility = False
        RibbonTab1.Caption = "Tuition"
        RibbonGroup1.Caption = "Lesson Plan"
        EnterFinishDate_11.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RemoveFinishDate.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {EnterFinishDate_11, RemoveFinishDate})
        RibbonGroup2.Caption = "Tuitions"
        ShowAll.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ShowAll.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ShowAll})
        RibbonGroup3.Caption = "Tuition Details"
        ShowTuitionDetail_11.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ShowTuitionDetail_11})
        RibbonGroup4.Caption = "Lesson Plan Detail"
        ShowBilling_11.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ShowBilling_11})
        RibbonGroup5.Caption = "Courses"
        AddModule_11.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        AddModule_11.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        RibbonGroup5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {AddModule_11})
        RibbonGroup6.Caption = "Hire"
        AllocateHireToTuition_11.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup6.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {AllocateHireToTuition_11})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2, RibbonGroup3, RibbonGroup4, RibbonGroup5, RibbonGroup6})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        ToggleAttendance.SharedPropsInternal.Caption = "Show Attendance"
        Appearance75.Image = CType(resources.GetObject("Appearance75.Image"), Object)
        RemoveFinishDate1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance75
        Appearance76.Image = CType(resources.GetObject("Appearance76.Image"), Object)
        RemoveFinishDate1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance76
        RemoveFinishDate1.SharedPropsInternal.Caption = "Remove Finish Date"
        Appearance77.Image = CType(resources.GetObject("Appearance77.Image"), Object)
        EnterFinishDate.SharedPropsInternal.AppearancesLarge.Appearance = Appearance77
        Appearance78.Image = CType(resources.GetObject("Appearance78.Image"), Object)
        EnterFinishDate.SharedPropsInternal.AppearancesSmall.Appearance = Appearance78
        EnterFinishDate.SharedPropsInternal.Caption = "Enter Finish Date"
        Appearance79.Image = CType(resources.GetObject("Appearance79.Image"), Object)
        ShowBilling.SharedPropsInternal.AppearancesLarge.Appearance = Appearance79
        Appearance80.Image = CType(resources.GetObject("Appearance80.Image"), Object)
        ShowBilling.SharedPropsInternal.AppearancesSmall.Appearance = Appearance80
        ShowBilling.SharedPropsInternal.Caption = "Show Billing"
        PopupMenuTuition.SharedPropsInternal.Caption = "PopupMenuTuition"
        PopupMenuTuition.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {EnterFinishDate_1, RemoveFinishDate_1})
        PopupMenuTuitionDetail.SharedPropsInternal.Caption = "PopupMenuTuitionDetail"
        PopupMenuTuitionDetail.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ShowBilling_1})
        Appearance81.Image = CType(resources.GetObject("Appearance81.Image"), Object)
        ShowTuitionDetail.SharedPropsInternal.AppearancesLarge.Appearance = Appearance81
        ShowTuitionDetail.SharedPropsInternal.Caption = "Show Tuition Detail"
        Appearance82.Image = CType(resources.GetObject("Appearance82.Image"), Object)
        AddModule.SharedPropsInternal.AppearancesLarge.Appearance = Appearance82
        AddModule.SharedPropsInternal.Caption = "Add Module"
        Appearance83.Image = My.Resources.Resources.AddProvision32
        ShowAll_1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance83
        ShowAll_1.SharedPropsInternal.Caption = "Show All"
        Appearance84.Image = My.Resources.Resources.Resource32
        AllocateHireToTuition.SharedPropsInternal.AppearancesLarge.Appearance = Appearance84
        Appearance85.Image = My.Resources.Resources.Resource16
        AllocateHireToTuition.SharedPropsInternal.AppearancesSmall.Appearance = Appearance85
        AllocateHireToTuition.SharedPropsInternal.Caption = "Allocate Hire To Tuition"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ToggleAttendance, RemoveFinishDate1, EnterFinishDate, ShowBilling, PopupMenuTuition, PopupMenuTuitionDetail, ShowTuitionDetail, AddModule, Show_All, ShowAll_1, AllocateHireToTuition})
        '
        '_TortenixPupilTuition_Toolbars_Dock_Area_Right
        '
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1153, 162)
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Right.Name = "_TortenixPupilTuition_Toolbars_Dock_Area_Right"
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 321)
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_TortenixPupilTuition_Toolbars_Dock_Area_Top
        '
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Top.Name = "_TortenixPupilTuition_Toolbars_Dock_Area_Top"
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1153, 162)
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_TortenixPupilTuition_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 483)
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Bottom.Name = "_TortenixPupilTuition_Toolbars_Dock_Area_Bottom"
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1153, 0)
        Me._TortenixPupilTuition_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'cbxActivityRateChargeByTime
        '
        Me.cbxActivityRateChargeByTime.Location = New System.Drawing.Point(414, 230)
        Me.cbxActivityRateChargeByTime.Name = "cbxActivityRateChargeByTime"
        Me.cbxActivityRateChargeByTime.Size = New System.Drawing.Size(100, 22)
        Me.cbxActivityRateChargeByTime.TabIndex = 23
        Me.cbxActivityRateChargeByTime.Visible = False
        '
        'TortenixPupilTuition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.cbxAssessment)
        Me.Controls.Add(Me.cbxLeaveReason)
        Me.Controls.Add(Me.cbxAttendance)
        Me.Controls.Add(Me.cbxSubject)
        Me.Controls.Add(Me.cbxTeacher)
        Me.Controls.Add(Me.cbxActivityRateChargeByTime)
        Me.Controls.Add(Me.cbxActivityRateChargePerPupil)
        Me.Controls.Add(Me.cbxActivityPlan)
        Me.Controls.Add(Me._TortenixPupilTuition_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixPupilTuition_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixPupilTuition_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixPupilTuition_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixPupilTuition"
        Me.Size = New System.Drawing.Size(1153, 483)
        CType(Me.cbxCourse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCourseModule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLeaveReason, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCoachRoute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCoachRouteStop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAssessment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeachingGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLessonType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAttendance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRateChargePerPupil, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLessonHistory.ResumeLayout(False)
        Me.tabLessonHistory.PerformLayout()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityPlan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgTuition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPupilTuition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.dgLessonPlanDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPupilProvision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgPupilBillingPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPupilBillingPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRateChargeByTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
