Partial Class TortenixSchedule
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim UltraGridBand19 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblPupilWaitingList", -1)
        Dim UltraGridColumn85 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherName", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn86 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilFirstName")
        Dim UltraGridColumn87 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilLastName")
        Dim UltraGridColumn88 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerName")
        Dim UltraGridColumn89 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueDsc")
        Dim UltraGridColumn90 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilWaitingID")
        Dim UltraGridColumn91 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn92 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn93 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceSource", -1, 115620922)
        Dim UltraGridColumn94 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ApplicationDate")
        Dim UltraGridColumn95 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn96 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn97 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentType")
        Dim UltraGridColumn98 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChequeNo")
        Dim UltraGridColumn99 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentNotes")
        Dim UltraGridColumn100 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidWithApplication")
        Dim UltraGridColumn101 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayslipTransID")
        Dim UltraGridColumn102 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayslipLineNo")
        Dim UltraGridColumn103 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim UltraGridColumn104 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Activity")
        Dim UltraGridColumn105 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherID")
        Dim UltraGridColumn106 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subject")
        Dim UltraGridColumn107 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Remission")
        Dim UltraGridColumn108 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilTuitionID")
        Dim UltraGridColumn109 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate")
        Dim UltraGridColumn110 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingType")
        Dim UltraGridColumn111 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceGroup")
        Dim UltraGridColumn112 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherLetterSentDate")
        Dim UltraGridColumn113 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AdmissionStatus", -1, 117249182)
        Dim UltraGridColumn114 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subsidy")
        Dim UltraGridColumn115 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Assessment")
        Dim UltraGridColumn116 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OnlineApplicationLineID")
        Dim UltraGridColumn117 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivity")
        Dim UltraGridColumn118 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn119 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblAssessment")
        Dim UltraGridColumn120 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingType")
        Dim UltraGridColumn121 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn122 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilTuition")
        Dim UltraGridColumn123 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceGroup")
        Dim UltraGridColumn124 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubsidy")
        Dim UltraGridColumn125 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn126 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn127 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn128 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemission")
        Dim UltraGridColumn129 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubject")
        Dim UltraGridColumn130 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationLine")
        Dim UltraGridColumn131 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn132 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Venue", 0)
        Dim ValueList3 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(115620922)
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueList5 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(117249182)
        Dim ValueListItem21 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem22 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem23 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem24 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraGridBand20 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblActivityPlan", -1)
        Dim UltraGridColumn133 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueDsc")
        Dim UltraGridColumn134 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueRoom")
        Dim UltraGridColumn135 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Summary")
        Dim UltraGridColumn136 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Teachers")
        Dim UltraGridColumn137 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CurrentLessonDay", -1, 31385623)
        Dim UltraGridColumn138 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CurrentDuration")
        Dim UltraGridColumn139 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HideActivityPlan")
        Dim UltraGridColumn140 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsCurrentTeacher")
        Dim UltraGridColumn141 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiaryMismatch")
        Dim UltraGridColumn142 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CurrentLessonTime")
        Dim UltraGridColumn143 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueContactCategory")
        Dim UltraGridColumn144 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CourseID")
        Dim UltraGridColumn145 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlan")
        Dim UltraGridColumn146 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustomerContactID")
        Dim UltraGridColumn147 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueContactID")
        Dim UltraGridColumn148 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlanDsc")
        Dim UltraGridColumn149 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChargeBasis")
        Dim UltraGridColumn150 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn151 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EndDate")
        Dim UltraGridColumn152 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionType")
        Dim UltraGridColumn153 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingType")
        Dim UltraGridColumn154 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Activity")
        Dim UltraGridColumn155 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PublishOnLine")
        Dim UltraGridColumn156 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Frequency")
        Dim UltraGridColumn157 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustomerOrderNo")
        Dim UltraGridColumn158 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate1")
        Dim UltraGridColumn159 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate2")
        Dim UltraGridColumn160 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate3")
        Dim UltraGridColumn161 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate4")
        Dim UltraGridColumn162 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn163 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("YearGroup")
        Dim UltraGridColumn164 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupID")
        Dim UltraGridColumn165 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Allowance")
        Dim UltraGridColumn166 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilActivity")
        Dim UltraGridColumn167 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CourseModuleID")
        Dim UltraGridColumn168 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AutoDiarise")
        Dim UltraGridColumn169 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivity")
        Dim UltraGridColumn170 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingType")
        Dim UltraGridColumn171 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCourseModule")
        Dim UltraGridColumn172 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProvisionType")
        Dim UltraGridColumn173 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineTuitionLines")
        Dim UltraGridColumn174 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProvisions")
        Dim UltraGridColumn175 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilApplications")
        Dim UltraGridColumn176 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilTuitionDetails")
        Dim UltraGridColumn177 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRateByActivityRate1")
        Dim UltraGridColumn178 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRateByActivityRate2")
        Dim UltraGridColumn179 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRateByActivityRate3")
        Dim UltraGridColumn180 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRateByActivityRate4")
        Dim UltraGridColumn181 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroup")
        Dim UltraGridColumn182 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactByCustomerContactID")
        Dim UltraGridColumn183 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactByVenueContactID")
        Dim UltraGridColumn184 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn185 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityTypeIndicator", 0)
        Dim UltraGridColumn186 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StatusIndicator", 1)
        Dim UltraGridColumn187 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DisplaySummary", 2)
        Dim UltraGridColumn188 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DisplayTeachers", 3)
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(31385623)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem25 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraGridBand17 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblProvisions", -1)
        Dim UltraGridColumn73 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionDsc", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn74 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Provision")
        Dim UltraGridColumn75 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlan")
        Dim UltraGridColumn76 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionPeriod")
        Dim UltraGridColumn77 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn78 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EndDate")
        Dim UltraGridColumn79 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn80 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MaxSessions")
        Dim UltraGridColumn81 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilCount")
        Dim UltraGridColumn82 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueRoom")
        Dim UltraGridColumn83 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionCost")
        Dim UltraGridColumn84 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiscountPercentage")
        Dim UltraGridColumn189 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityPlan")
        Dim UltraGridColumn190 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProvisionPeriod")
        Dim UltraGridColumn191 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblVenueRoom")
        Dim UltraGridColumn192 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilProvisions")
        Dim UltraGridColumn193 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchedules")
        Dim UltraGridColumn194 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn195 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StatusIndicator", 0)
        Dim UltraGridColumn196 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RowStatus", 1)
        Dim UltraGridColumn197 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherInvolvementIndicator", 2)
        Dim UltraGridColumn198 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Teachers", 3)
        Dim UltraGridColumn199 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Summary", 4)
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        UltraGridColumn85.Header.Caption = "Teacher"
        UltraGridColumn85.Header.VisiblePosition = 3
        UltraGridColumn86.Header.Caption = "Pupil First Name"
        UltraGridColumn86.Header.VisiblePosition = 6
        UltraGridColumn87.Header.Caption = "Pupil Last Name"
        UltraGridColumn87.Header.VisiblePosition = 4
        UltraGridColumn88.Header.Caption = "Payer"
        UltraGridColumn88.Header.VisiblePosition = 14
        UltraGridColumn89.Header.VisiblePosition = 5
        UltraGridColumn90.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn90.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn90.Header.VisiblePosition = 0
        UltraGridColumn90.Hidden = True
        UltraGridColumn91.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn91.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn91.Header.VisiblePosition = 1
        UltraGridColumn91.Hidden = True
        UltraGridColumn92.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn92.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn92.Header.VisiblePosition = 2
        UltraGridColumn92.Hidden = True
        UltraGridColumn93.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn93.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn93.Header.Caption = "Resource Source"
        UltraGridColumn93.Header.VisiblePosition = 11
        UltraGridColumn94.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn94.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn94.Header.Caption = "Application"
        UltraGridColumn94.Header.VisiblePosition = 12
        UltraGridColumn95.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn95.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn95.Header.Caption = "Start"
        UltraGridColumn95.Header.VisiblePosition = 13
        UltraGridColumn96.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn96.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn96.Header.VisiblePosition = 17
        UltraGridColumn97.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn97.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn97.Header.VisiblePosition = 18
        UltraGridColumn97.Hidden = True
        UltraGridColumn98.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn98.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn98.Header.VisiblePosition = 19
        UltraGridColumn98.Hidden = True
        UltraGridColumn99.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn99.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn99.Header.VisiblePosition = 20
        UltraGridColumn99.Hidden = True
        UltraGridColumn100.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn100.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn100.Header.VisiblePosition = 21
        UltraGridColumn100.Hidden = True
        UltraGridColumn101.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn101.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn101.Header.VisiblePosition = 22
        UltraGridColumn101.Hidden = True
        UltraGridColumn102.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn102.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn102.Header.VisiblePosition = 23
        UltraGridColumn102.Hidden = True
        UltraGridColumn103.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn103.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn103.Header.VisiblePosition = 24
        UltraGridColumn103.Hidden = True
        UltraGridColumn104.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn104.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn104.EditorComponent = Me.cbxActivity
        UltraGridColumn104.Header.VisiblePosition = 8
        UltraGridColumn104.Width = 105
        UltraGridColumn105.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn105.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn105.Header.VisiblePosition = 25
        UltraGridColumn105.Hidden = True
        UltraGridColumn106.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn106.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn106.EditorComponent = Me.cbxSubject
        UltraGridColumn106.Header.VisiblePosition = 10
        UltraGridColumn106.Width = 106
        UltraGridColumn107.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn107.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn107.EditorComponent = Me.cbxRemission
        UltraGridColumn107.Header.VisiblePosition = 15
        UltraGridColumn108.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn108.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn108.Header.VisiblePosition = 26
        UltraGridColumn108.Hidden = True
        UltraGridColumn109.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn109.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn109.EditorComponent = Me.cbxActivityRate
        UltraGridColumn109.Header.Caption = "Activity Rate"
        UltraGridColumn109.Header.VisiblePosition = 9
        UltraGridColumn109.Width = 104
        UltraGridColumn110.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn110.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn110.Header.VisiblePosition = 27
        UltraGridColumn110.Hidden = True
        UltraGridColumn110.Width = 141
        UltraGridColumn111.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn111.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn111.EditorComponent = Me.cbxResourceGroup
        UltraGridColumn111.Header.Caption = "Resource Group"
        UltraGridColumn111.Header.VisiblePosition = 30
        UltraGridColumn112.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn112.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn112.Header.Caption = "Teacher Letter Sent"
        UltraGridColumn112.Header.VisiblePosition = 28
        UltraGridColumn113.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn113.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn113.Header.Caption = "Admission Status"
        UltraGridColumn113.Header.VisiblePosition = 29
        UltraGridColumn114.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn114.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn114.EditorComponent = Me.cbxSubsidy
        UltraGridColumn114.Header.VisiblePosition = 16
        UltraGridColumn115.EditorComponent = Me.cbxAssessment
        UltraGridColumn115.Header.VisiblePosition = 31
        UltraGridColumn116.Header.VisiblePosition = 32
        UltraGridColumn117.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn117.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn117.Header.VisiblePosition = 33
        UltraGridColumn117.Hidden = True
        UltraGridColumn118.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn118.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn118.Header.VisiblePosition = 34
        UltraGridColumn118.Hidden = True
        UltraGridColumn119.Header.VisiblePosition = 35
        UltraGridColumn119.Hidden = True
        UltraGridColumn120.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn120.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn120.Header.VisiblePosition = 36
        UltraGridColumn120.Hidden = True
        UltraGridColumn121.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn121.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn121.Header.VisiblePosition = 37
        UltraGridColumn121.Hidden = True
        UltraGridColumn122.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn122.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn122.Header.VisiblePosition = 40
        UltraGridColumn122.Hidden = True
        UltraGridColumn123.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn123.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn123.Header.VisiblePosition = 42
        UltraGridColumn123.Hidden = True
        UltraGridColumn124.Header.VisiblePosition = 45
        UltraGridColumn124.Hidden = True
        UltraGridColumn125.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn125.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn125.Header.VisiblePosition = 44
        UltraGridColumn125.Hidden = True
        UltraGridColumn126.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn126.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn126.Header.VisiblePosition = 39
        UltraGridColumn126.Hidden = True
        UltraGridColumn127.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn127.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn127.Header.VisiblePosition = 38
        UltraGridColumn127.Hidden = True
        UltraGridColumn128.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn128.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn128.Header.VisiblePosition = 41
        UltraGridColumn128.Hidden = True
        UltraGridColumn129.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn129.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn129.Header.VisiblePosition = 43
        UltraGridColumn129.Hidden = True
        UltraGridColumn130.Header.VisiblePosition = 46
        UltraGridColumn131.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn131.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn131.Header.VisiblePosition = 47
        UltraGridColumn131.Hidden = True
        UltraGridColumn132.Header.VisiblePosition = 7
        UltraGridBand19.Columns.AddRange(New Object() {UltraGridColumn85, UltraGridColumn86, UltraGridColumn87, UltraGridColumn88, UltraGridColumn89, UltraGridColumn90, UltraGridColumn91, UltraGridColumn92, UltraGridColumn93, UltraGridColumn94, UltraGridColumn95, UltraGridColumn96, UltraGridColumn97, UltraGridColumn98, UltraGridColumn99, UltraGridColumn100, UltraGridColumn101, UltraGridColumn102, UltraGridColumn103, UltraGridColumn104, UltraGridColumn105, UltraGridColumn106, UltraGridColumn107, UltraGridColumn108, UltraGridColumn109, UltraGridColumn110, UltraGridColumn111, UltraGridColumn112, UltraGridColumn113, UltraGridColumn114, UltraGridColumn115, UltraGridColumn116, UltraGridColumn117, UltraGridColumn118, UltraGridColumn119, UltraGridColumn120, UltraGridColumn121, UltraGridColumn122, UltraGridColumn123, UltraGridColumn124, UltraGridColumn125, UltraGridColumn126, UltraGridColumn127, UltraGridColumn128, UltraGridColumn129, UltraGridColumn130, UltraGridColumn131, UltraGridColumn132})
        UltraGridBand19.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgWaitingList.DisplayLayout.BandsSerializer.Add(UltraGridBand19)
        Me.dgWaitingList.DisplayLayout.MaxBandDepth = 1
        Me.dgWaitingList.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[True]
        Me.dgWaitingList.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgWaitingList.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        ValueList3.Key = "vlResourceSource"
        ValueListItem9.DataValue = "O"
        ValueListItem9.DisplayText = "Own"
        ValueListItem10.DataValue = "S"
        ValueListItem10.DisplayText = "School"
        ValueListItem11.DataValue = "H"
        ValueListItem11.DisplayText = "Hire"
        ValueListItem12.DataValue = "U"
        ValueListItem12.DisplayText = "Unknown"
        ValueList3.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem9, ValueListItem10, ValueListItem11, ValueListItem12})
        ValueList5.Key = "vlAdmissionStatus"
        ValueListItem21.DataValue = "P"
        ValueListItem21.DisplayText = "Pending"
        ValueListItem22.DataValue = "A"
        ValueListItem22.DisplayText = "Accepted"
        ValueListItem23.DataValue = "R"
        ValueListItem23.DisplayText = "Rejected"
        ValueListItem24.DataValue = "N"
        ValueListItem24.DisplayText = "Confirmation Letter Not Sent"
        ValueList5.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem21, ValueListItem22, ValueListItem23, ValueListItem24})
        Me.dgWaitingList.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList3, ValueList5})
        Me.dgWaitingList.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgWaitingList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgWaitingList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgWaitingList.Location = New System.Drawing.Point(0, 0)
        Me.dgWaitingList.Name = "dgWaitingList"
        Me.dgWaitingList.Size = New System.Drawing.Size(916, 255)
        Me.dgWaitingList.SyncWithCurrencyManager = False
        Me.dgWaitingList.TabIndex = 0
        Me.dgWaitingList.Text = "Waiting List"
        '
        'bsPupilWaitingList
        '
        Me.bsPupilWaitingList.AllowNew = False
        Me.bsPupilWaitingList.DataSource = GetType(Tortenix.DataObject.Models.tblPupilWaitingList)
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.SplitActivityPlan_Detail)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlScheduleDsc)
        Me.UltraTabPageControl1.Controls.Add(Me.cbxAcademicYear)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1210, 456)
        '
        'SplitActivityPlan_Detail
        '
        Me.SplitActivityPlan_Detail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitActivityPlan_Detail.Location = New System.Drawing.Point(0, 20)
        Me.SplitActivityPlan_Detail.Name = "SplitActivityPlan_Detail"
        '
        'SplitActivityPlan_Detail.Panel1
        '
        Me.SplitActivityPlan_Detail.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'SplitActivityPlan_Detail.Panel2
        '
        Me.SplitActivityPlan_Detail.Panel2.Controls.Add(Me.SplitProvision_Detail)
        Me.SplitActivityPlan_Detail.Size = New System.Drawing.Size(1210, 436)
        Me.SplitActivityPlan_Detail.SplitterDistance = 290
        Me.SplitActivityPlan_Detail.TabIndex = 14
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.PanelActivityPlan)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblTotalDuration)
        Me.SplitContainer1.Size = New System.Drawing.Size(290, 436)
        Me.SplitContainer1.SplitterDistance = 392
        Me.SplitContainer1.TabIndex = 1
        '
        'PanelActivityPlan
        '
        Me.PanelActivityPlan.Controls.Add(Me.PanelActivityPlan_Fill_Panel)
        Me.PanelActivityPlan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelActivityPlan.Location = New System.Drawing.Point(0, 0)
        Me.PanelActivityPlan.Name = "PanelActivityPlan"
        Me.PanelActivityPlan.Size = New System.Drawing.Size(290, 392)
        Me.PanelActivityPlan.TabIndex = 14
        '
        'PanelActivityPlan_Fill_Panel
        '
        Me.PanelActivityPlan_Fill_Panel.Controls.Add(Me.cbxPaymentType)
        Me.PanelActivityPlan_Fill_Panel.Controls.Add(Me.cbxVenueRoomAll)
        Me.PanelActivityPlan_Fill_Panel.Controls.Add(Me.cbxVenueRoom)
        Me.PanelActivityPlan_Fill_Panel.Controls.Add(Me.cbxCourse)
        Me.PanelActivityPlan_Fill_Panel.Controls.Add(Me.cbxCourseModule)
        Me.PanelActivityPlan_Fill_Panel.Controls.Add(Me.cbxPayscale)
        Me.PanelActivityPlan_Fill_Panel.Controls.Add(Me.dgActivityPlan)
        Me.PanelActivityPlan_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelActivityPlan_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelActivityPlan_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.PanelActivityPlan_Fill_Panel.Name = "PanelActivityPlan_Fill_Panel"
        Me.PanelActivityPlan_Fill_Panel.Size = New System.Drawing.Size(290, 392)
        Me.PanelActivityPlan_Fill_Panel.TabIndex = 0
        '
        'cbxPaymentType
        '
        Me.cbxPaymentType.CalcManager = Me.UltraCalcManager1
        Me.cbxPaymentType.LimitToList = True
        Me.cbxPaymentType.Location = New System.Drawing.Point(141, 155)
        Me.cbxPaymentType.Name = "cbxPaymentType"
        Me.cbxPaymentType.Size = New System.Drawing.Size(157, 22)
        Me.cbxPaymentType.TabIndex = 32
        Me.cbxPaymentType.Visible = False
        '
        'dgActivityPlan
        '
        Me.dgActivityPlan.AllowDrop = True
        Me.dgActivityPlan.CalcManager = Me.UltraCalcManager1
        Me.dgActivityPlan.DataSource = Me.bsActivityPlan
        Me.dgActivityPlan.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn133.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn133.Header.Caption = "Venue"
        UltraGridColumn133.Header.VisiblePosition = 3
        UltraGridColumn133.Width = 108
        UltraGridColumn134.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn134.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn134.EditorComponent = Me.cbxVenueRoomAll
        UltraGridColumn134.Header.Caption = "Room"
        UltraGridColumn134.Header.VisiblePosition = 4
        UltraGridColumn135.Header.VisiblePosition = 23
        UltraGridColumn135.Hidden = True
        UltraGridColumn136.Header.VisiblePosition = 25
        UltraGridColumn136.Hidden = True
        UltraGridColumn137.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn137.Header.Caption = "Day"
        UltraGridColumn137.Header.VisiblePosition = 5
        UltraGridColumn137.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        UltraGridColumn138.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn138.Header.Caption = "Dur"
        UltraGridColumn138.Header.VisiblePosition = 6
        UltraGridColumn139.Header.VisiblePosition = 28
        UltraGridColumn139.Hidden = True
        UltraGridColumn140.Header.VisiblePosition = 9
        UltraGridColumn140.Hidden = True
        UltraGridColumn141.Header.VisiblePosition = 10
        UltraGridColumn141.Hidden = True
        UltraGridColumn142.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn142.Header.Caption = "Time"
        UltraGridColumn142.Header.VisiblePosition = 11
        UltraGridColumn142.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Time
        UltraGridColumn143.Header.VisiblePosition = 39
        UltraGridColumn143.Hidden = True
        UltraGridColumn144.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn144.EditorComponent = Me.cbxCourse
        UltraGridColumn144.Header.Caption = "Course"
        UltraGridColumn144.Header.VisiblePosition = 7
        UltraGridColumn144.Hidden = True
        UltraGridColumn144.Width = 90
        UltraGridColumn145.Header.Caption = "Activity Plan"
        UltraGridColumn145.Header.VisiblePosition = 18
        UltraGridColumn145.Hidden = True
        UltraGridColumn146.Header.VisiblePosition = 34
        UltraGridColumn146.Hidden = True
        UltraGridColumn147.Header.VisiblePosition = 16
        UltraGridColumn147.Hidden = True
        UltraGridColumn148.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        UltraGridColumn148.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
        UltraGridColumn148.Header.Caption = "Activity Plan"
        UltraGridColumn148.Header.VisiblePosition = 2
        UltraGridColumn148.MaxLength = 50
        UltraGridColumn148.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        UltraGridColumn148.Width = 120
        UltraGridColumn149.Header.VisiblePosition = 20
        UltraGridColumn149.Hidden = True
        UltraGridColumn150.Header.VisiblePosition = 32
        UltraGridColumn150.Hidden = True
        UltraGridColumn151.Header.Caption = "End Date"
        UltraGridColumn151.Header.VisiblePosition = 13
        UltraGridColumn151.Width = 68
        UltraGridColumn152.Header.VisiblePosition = 19
        UltraGridColumn152.Hidden = True
        UltraGridColumn153.Header.VisiblePosition = 27
        UltraGridColumn153.Hidden = True
        UltraGridColumn154.Header.VisiblePosition = 36
        UltraGridColumn154.Hidden = True
        UltraGridColumn155.Header.VisiblePosition = 24
        UltraGridColumn155.Hidden = True
        UltraGridColumn156.Header.VisiblePosition = 21
        UltraGridColumn156.Hidden = True
        UltraGridColumn157.Header.VisiblePosition = 37
        UltraGridColumn157.Hidden = True
        UltraGridColumn158.Header.VisiblePosition = 22
        UltraGridColumn158.Hidden = True
        UltraGridColumn159.Header.VisiblePosition = 29
        UltraGridColumn159.Hidden = True
        UltraGridColumn160.Header.VisiblePosition = 30
        UltraGridColumn160.Hidden = True
        UltraGridColumn161.Header.VisiblePosition = 33
        UltraGridColumn161.Hidden = True
        UltraGridColumn162.Header.VisiblePosition = 14
        UltraGridColumn163.Header.Caption = "Year Group"
        UltraGridColumn163.Header.VisiblePosition = 15
        UltraGridColumn163.MaxLength = 10
        UltraGridColumn164.Header.VisiblePosition = 31
        UltraGridColumn164.Hidden = True
        UltraGridColumn165.Header.VisiblePosition = 26
        UltraGridColumn165.Hidden = True
        UltraGridColumn166.Header.VisiblePosition = 38
        UltraGridColumn166.Hidden = True
        UltraGridColumn167.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn167.EditorComponent = Me.cbxCourseModule
        UltraGridColumn167.Header.Caption = "Module"
        UltraGridColumn167.Header.VisiblePosition = 8
        UltraGridColumn167.Hidden = True
        UltraGridColumn167.Width = 87
        UltraGridColumn168.Header.VisiblePosition = 35
        UltraGridColumn168.Hidden = True
        UltraGridColumn169.Header.VisiblePosition = 40
        UltraGridColumn169.Hidden = True
        UltraGridColumn170.Header.VisiblePosition = 41
        UltraGridColumn170.Hidden = True
        UltraGridColumn171.Header.VisiblePosition = 42
        UltraGridColumn171.Hidden = True
        UltraGridColumn172.Header.VisiblePosition = 43
        UltraGridColumn172.Hidden = True
        UltraGridColumn173.Header.VisiblePosition = 52
        UltraGridColumn174.Header.VisiblePosition = 53
        UltraGridColumn175.Header.VisiblePosition = 54
        UltraGridColumn176.Header.VisiblePosition = 55
        UltraGridColumn177.Header.VisiblePosition = 44
        UltraGridColumn177.Hidden = True
        UltraGridColumn178.Header.VisiblePosition = 45
        UltraGridColumn178.Hidden = True
        UltraGridColumn179.Header.VisiblePosition = 46
        UltraGridColumn179.Hidden = True
        UltraGridColumn180.Header.VisiblePosition = 47
        UltraGridColumn180.Hidden = True
        UltraGridColumn181.Header.VisiblePosition = 48
        UltraGridColumn181.Hidden = True
        UltraGridColumn182.Header.VisiblePosition = 49
        UltraGridColumn182.Hidden = True
        UltraGridColumn183.Header.VisiblePosition = 50
        UltraGridColumn183.Hidden = True
        UltraGridColumn184.Header.VisiblePosition = 51
        UltraGridColumn184.Hidden = True
        UltraGridColumn185.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn185.DataType = GetType(System.Drawing.Bitmap)
        UltraGridColumn185.Header.Caption = ""
        UltraGridColumn185.Header.VisiblePosition = 1
        UltraGridColumn185.Width = 20
        UltraGridColumn186.DataType = GetType(System.Drawing.Bitmap)
        UltraGridColumn186.Header.Caption = ""
        UltraGridColumn186.Header.VisiblePosition = 0
        UltraGridColumn186.Width = 22
        UltraGridColumn187.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn187.Header.Caption = "Summary"
        UltraGridColumn187.Header.VisiblePosition = 17
        UltraGridColumn188.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn188.Header.Caption = "Teachers"
        UltraGridColumn188.Header.VisiblePosition = 12
        UltraGridColumn188.Width = 157
        UltraGridBand20.Columns.AddRange(New Object() {UltraGridColumn133, UltraGridColumn134, UltraGridColumn135, UltraGridColumn136, UltraGridColumn137, UltraGridColumn138, UltraGridColumn139, UltraGridColumn140, UltraGridColumn141, UltraGridColumn142, UltraGridColumn143, UltraGridColumn144, UltraGridColumn145, UltraGridColumn146, UltraGridColumn147, UltraGridColumn148, UltraGridColumn149, UltraGridColumn150, UltraGridColumn151, UltraGridColumn152, UltraGridColumn153, UltraGridColumn154, UltraGridColumn155, UltraGridColumn156, UltraGridColumn157, UltraGridColumn158, UltraGridColumn159, UltraGridColumn160, UltraGridColumn161, UltraGridColumn162, UltraGridColumn163, UltraGridColumn164, UltraGridColumn165, UltraGridColumn166, UltraGridColumn167, UltraGridColumn168, UltraGridColumn169, UltraGridColumn170, UltraGridColumn171, UltraGridColumn172, UltraGridColumn173, UltraGridColumn174, UltraGridColumn175, UltraGridColumn176, UltraGridColumn177, UltraGridColumn178, UltraGridColumn179, UltraGridColumn180, UltraGridColumn181, UltraGridColumn182, UltraGridColumn183, UltraGridColumn184, UltraGridColumn185, UltraGridColumn186, UltraGridColumn187, UltraGridColumn188})
        Me.dgActivityPlan.DisplayLayout.BandsSerializer.Add(UltraGridBand20)
        Me.dgActivityPlan.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgActivityPlan.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgActivityPlan.DisplayLayout.MaxBandDepth = 1
        Me.dgActivityPlan.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgActivityPlan.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgActivityPlan.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgActivityPlan.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.HeaderIcons
        Me.dgActivityPlan.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.Color.Silver
        Me.dgActivityPlan.DisplayLayout.Override.RowAppearance = Appearance3
        Me.dgActivityPlan.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgActivityPlan.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        ValueList1.Key = "vlDays"
        ValueListItem1.DataValue = CType(1, Byte)
        ValueListItem1.DisplayText = "Sun"
        ValueListItem2.DataValue = CType(2, Byte)
        ValueListItem2.DisplayText = "Mon"
        ValueListItem3.DataValue = CType(3, Byte)
        ValueListItem3.DisplayText = "Tue"
        ValueListItem4.DataValue = CType(4, Byte)
        ValueListItem4.DisplayText = "Wed"
        ValueListItem5.DataValue = CType(5, Byte)
        ValueListItem5.DisplayText = "Thu"
        ValueListItem6.DataValue = CType(6, Byte)
        ValueListItem6.DisplayText = "Fri"
        ValueListItem7.DataValue = CType(7, Byte)
        ValueListItem7.DisplayText = "Sat"
        ValueListItem8.DataValue = CType(0, Byte)
        ValueListItem8.DisplayText = "-"
        ValueListItem25.DisplayText = "NA"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem25})
        Me.dgActivityPlan.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1})
        Me.dgActivityPlan.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgActivityPlan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgActivityPlan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgActivityPlan.Location = New System.Drawing.Point(0, 0)
        Me.dgActivityPlan.Name = "dgActivityPlan"
        Me.dgActivityPlan.Size = New System.Drawing.Size(290, 392)
        Me.dgActivityPlan.TabIndex = 13
        '
        'bsActivityPlan
        '
        Me.bsActivityPlan.DataSource = GetType(Tortenix.DataObject.Models.tblActivityPlan)
        Me.bsActivityPlan.Filter = ""
        '
        'lblTotalDuration
        '
        Me.lblTotalDuration.Location = New System.Drawing.Point(16, 8)
        Me.lblTotalDuration.Name = "lblTotalDuration"
        Me.lblTotalDuration.Size = New System.Drawing.Size(350, 18)
        Me.lblTotalDuration.TabIndex = 0
        Me.lblTotalDuration.Text = "TotalDuration"
        '
        'SplitProvision_Detail
        '
        Me.SplitProvision_Detail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitProvision_Detail.Location = New System.Drawing.Point(0, 0)
        Me.SplitProvision_Detail.Name = "SplitProvision_Detail"
        Me.SplitProvision_Detail.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitProvision_Detail.Panel1
        '
        Me.SplitProvision_Detail.Panel1.Controls.Add(Me.PanelProvision)
        '
        'SplitProvision_Detail.Panel2
        '
        Me.SplitProvision_Detail.Panel2.Controls.Add(Me.SplitSchedule_Detail)
        Me.SplitProvision_Detail.Size = New System.Drawing.Size(916, 436)
        Me.SplitProvision_Detail.SplitterDistance = 61
        Me.SplitProvision_Detail.TabIndex = 0
        '
        'PanelProvision
        '
        Me.PanelProvision.Controls.Add(Me.PanelProvision_Fill_Panel)
        Me.PanelProvision.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelProvision.Location = New System.Drawing.Point(0, 0)
        Me.PanelProvision.Name = "PanelProvision"
        Me.PanelProvision.Size = New System.Drawing.Size(916, 61)
        Me.PanelProvision.TabIndex = 0
        '
        'PanelProvision_Fill_Panel
        '
        Me.PanelProvision_Fill_Panel.Controls.Add(Me.dgProvision)
        Me.PanelProvision_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelProvision_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelProvision_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.PanelProvision_Fill_Panel.Name = "PanelProvision_Fill_Panel"
        Me.PanelProvision_Fill_Panel.Size = New System.Drawing.Size(916, 61)
        Me.PanelProvision_Fill_Panel.TabIndex = 0
        '
        'dgProvision
        '
        Me.dgProvision.CalcManager = Me.UltraCalcManager1
        Me.dgProvision.DataSource = Me.bsProvision
        Me.dgProvision.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn73.Header.Caption = "Provision"
        UltraGridColumn73.Header.VisiblePosition = 4
        UltraGridColumn74.Header.VisiblePosition = 5
        UltraGridColumn74.Hidden = True
        UltraGridColumn75.Header.Caption = "ActivityPla"
        UltraGridColumn75.Header.VisiblePosition = 17
        UltraGridColumn75.Hidden = True
        UltraGridColumn76.Header.VisiblePosition = 15
        UltraGridColumn76.Hidden = True
        UltraGridColumn77.Header.Caption = "Start"
        UltraGridColumn77.Header.VisiblePosition = 6
        UltraGridColumn78.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
        UltraGridColumn78.Header.Caption = "End"
        UltraGridColumn78.Header.VisiblePosition = 7
        UltraGridColumn78.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Date
        UltraGridColumn78.Width = 63
        UltraGridColumn79.Header.VisiblePosition = 1
        UltraGridColumn79.Hidden = True
        UltraGridColumn80.Header.Caption = "Max"
        UltraGridColumn80.Header.VisiblePosition = 11
        UltraGridColumn81.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
        UltraGridColumn81.Header.Caption = "Pupil Count"
        UltraGridColumn81.Header.VisiblePosition = 12
        UltraGridColumn82.EditorComponent = Me.cbxVenueRoom
        UltraGridColumn82.Header.Caption = "Room"
        UltraGridColumn82.Header.VisiblePosition = 8
        UltraGridColumn82.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        UltraGridColumn83.Format = "c"
        UltraGridColumn83.Header.Caption = "Cost"
        UltraGridColumn83.Header.VisiblePosition = 9
        UltraGridColumn83.Hidden = True
        UltraGridColumn84.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
        UltraGridColumn84.Format = "0.00'%"
        UltraGridColumn84.Header.Caption = "Discount"
        UltraGridColumn84.Header.VisiblePosition = 10
        UltraGridColumn84.Hidden = True
        UltraGridColumn84.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
        UltraGridColumn189.Header.VisiblePosition = 13
        UltraGridColumn189.Hidden = True
        UltraGridColumn190.Header.VisiblePosition = 14
        UltraGridColumn190.Hidden = True
        UltraGridColumn191.Header.VisiblePosition = 16
        UltraGridColumn191.Hidden = True
        UltraGridColumn192.Header.VisiblePosition = 21
        UltraGridColumn193.Header.VisiblePosition = 22
        UltraGridColumn194.Header.VisiblePosition = 18
        UltraGridColumn194.Hidden = True
        UltraGridColumn195.DataType = GetType(System.Drawing.Bitmap)
        UltraGridColumn195.Header.Caption = ""
        UltraGridColumn195.Header.VisiblePosition = 0
        UltraGridColumn195.Width = 21
        UltraGridColumn196.DataType = GetType(System.Drawing.Bitmap)
        UltraGridColumn196.Header.Caption = ""
        UltraGridColumn196.Header.VisiblePosition = 3
        UltraGridColumn196.Hidden = True
        UltraGridColumn196.Width = 21
        UltraGridColumn197.DataType = GetType(System.Drawing.Bitmap)
        UltraGridColumn197.Header.Caption = ""
        UltraGridColumn197.Header.VisiblePosition = 2
        UltraGridColumn197.Width = 19
        UltraGridColumn198.Header.VisiblePosition = 20
        UltraGridColumn199.Header.VisiblePosition = 19
        UltraGridBand17.Columns.AddRange(New Object() {UltraGridColumn73, UltraGridColumn74, UltraGridColumn75, UltraGridColumn76, UltraGridColumn77, UltraGridColumn78, UltraGridColumn79, UltraGridColumn80, UltraGridColumn81, UltraGridColumn82, UltraGridColumn83, UltraGridColumn84, UltraGridColumn189, UltraGridColumn190, UltraGridColumn191, UltraGridColumn192, UltraGridColumn193, UltraGridColumn194, UltraGridColumn195, UltraGridColumn196, UltraGridColumn197, UltraGridColumn198, UltraGridColumn199})
        Me.dgProvision.DisplayLayout.BandsSerializer.Add(UltraGridBand17)
        Me.dgProvision.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgProvision.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.dgProvision.DisplayLayout.GroupByBox.Appearance = Appearance4
        Appearance1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgProvision.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance1
        Me.dgProvision.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgProvision.DisplayLayout.GroupByBox.Hidden = True
    End Sub

End Class
