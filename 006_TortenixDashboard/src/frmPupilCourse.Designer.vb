<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPupilCourse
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

    Friend WithEvents chkTuitionRemission As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtPayerAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPayerName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPupilAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPupilName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblActivityRate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblStartDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAssessment As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAcademicYear As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblGroup As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxTuitionRemission As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxAssessment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents gbxTuition As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents dtpStartDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblProvisionValue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLessonType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optLessonType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents pnlPayer As System.Windows.Forms.Panel
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents btnFindPupil As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnFindPayer As Infragistics.Win.Misc.UltraButton
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant course module from the menu", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Start Assessment", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Start Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Payer's name and address.", Nothing, "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Payer's name and address.", Nothing, "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant group from the menu", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Remission", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Start Assessment", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Academic Year", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Centre", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant centre from the menu", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant course from the menu", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the time of the sessions", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to specify the time", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the duration of the sessions", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant charge from the menu", Nothing, "Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant lesson type", Nothing, "Lesson Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Lesson Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Start Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Find Pupil", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPupilCourse))
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if an audition is required", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the grade", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the number of year in tuition", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraDataBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblActivityPlan", -1)
        Dim UltraDataColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueDsc")
        Dim UltraDataColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueRoom")
        Dim UltraDataColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Summary")
        Dim UltraDataColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Teachers")
        Dim UltraDataColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CurrentLessonDay", -1, 358312769)
        Dim UltraDataColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CurrentDuration")
        Dim UltraDataColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HideActivityPlan")
        Dim UltraDataColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsCurrentTeacher")
        Dim UltraDataColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiaryMismatch")
        Dim UltraDataColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CurrentLessonTime")
        Dim UltraDataColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueContactCategory")
        Dim UltraDataColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CourseID")
        Dim UltraDataColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlan")
        Dim UltraDataColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustomerContactID")
        Dim UltraDataColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueContactID")
        Dim UltraDataColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlanDsc", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraDataColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChargeBasis")
        Dim UltraDataColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraDataColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EndDate")
        Dim UltraDataColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionType")
        Dim UltraDataColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingType")
        Dim UltraDataColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Activity")
        Dim UltraDataColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PublishOnLine")
        Dim UltraDataColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Frequency")
        Dim UltraDataColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustomerOrderNo")
        Dim UltraDataColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate1")
        Dim UltraDataColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate2")
        Dim UltraDataColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate3")
        Dim UltraDataColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate4")
        Dim UltraDataColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraDataColumn62 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("YearGroup")
        Dim UltraDataColumn63 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupID")
        Dim UltraDataColumn64 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Allowance")
        Dim UltraDataColumn65 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilActivity")
        Dim UltraDataColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CourseModuleID")
        Dim UltraDataColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AutoDiarise")
        Dim UltraDataColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivity")
        Dim UltraDataColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRateByActivityRate1")
        Dim UltraDataColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRateByActivityRate2")
        Dim UltraDataColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRateByActivityRate3")
        Dim UltraDataColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRateByActivityRate4")
        Dim UltraDataColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingType")
        Dim UltraDataColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactByCustomerContactID")
        Dim UltraDataColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactByVenueContactID")
        Dim UltraDataColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCourseModule")
        Dim UltraDataColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroup")
        Dim UltraDataColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProvisionType")
        Dim UltraDataColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineTuitionLines")
        Dim UltraDataColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProvisions")
        Dim UltraDataColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilApplications")
        Dim UltraDataColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilTuitionDetails")
        Dim UltraDataColumn66 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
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
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(358312769)
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("available activity plans", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.cbxDay = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCourseModule = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblAssessment = New Infragistics.Win.Misc.UltraLabel()
        Me.lblActivityRate = New Infragistics.Win.Misc.UltraLabel()
        Me.chkTuitionRemission = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblStartDate = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPayerAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPayerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPupilAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPupilName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblAcademicYear = New Infragistics.Win.Misc.UltraLabel()
        Me.lblGroup = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxTuitionRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxAssessment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.gbxTuition = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblSubject = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxSubject = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxAcedemicYear = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblCentre = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxCentre = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblCourseModule = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCourse = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxCourse = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblDuration = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpStartTime = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkTime = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtDuration = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblProvisionValue = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.optLessonType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblLessonType = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpStartDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.pnlPayer = New System.Windows.Forms.Panel()
        Me.btnFindPayer = New Infragistics.Win.Misc.UltraButton()
        Me.btnFindPupil = New Infragistics.Win.Misc.UltraButton()
        Me.gbxCourse = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkUnaccompaniedLeaver = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkAuditionRequired = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtStartGrade = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPrevYearsInTuition = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.dgActivityPlan = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsActivityPlan = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblNoActivityPlans = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCourseModule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTuitionRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTuitionRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAssessment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxTuition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTuition.SuspendLayout()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAcedemicYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCourse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStartTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optLessonType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPayer.SuspendLayout()
        CType(Me.gbxCourse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxCourse.SuspendLayout()
        CType(Me.chkUnaccompaniedLeaver, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAuditionRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartGrade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrevYearsInTuition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgActivityPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsActivityPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNoActivityPlans)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxDay)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgActivityPlan)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxCourse)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnFindPupil)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxTuition)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPupilName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlPayer)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPupilAddress)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(928, 467)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxDay
        '
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxDay.DisplayLayout.Appearance = Appearance26
        Me.cbxDay.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxDay.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance13.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance13.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDay.DisplayLayout.GroupByBox.Appearance = Appearance13
        Appearance14.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDay.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance14
        Me.cbxDay.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance15.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance15.BackColor2 = System.Drawing.SystemColors.Control
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDay.DisplayLayout.GroupByBox.PromptAppearance = Appearance15
        Me.cbxDay.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxDay.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxDay.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxDay.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.cbxDay.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxDay.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Me.cbxDay.DisplayLayout.Override.CardAreaAppearance = Appearance5
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxDay.DisplayLayout.Override.CellAppearance = Appearance9
        Me.cbxDay.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxDay.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDay.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance11.TextHAlignAsString = "Left"
        Me.cbxDay.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.cbxDay.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxDay.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.cbxDay.DisplayLayout.Override.RowAppearance = Appearance12
        Me.cbxDay.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance46.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxDay.DisplayLayout.Override.TemplateAddRowAppearance = Appearance46
        Me.cbxDay.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxDay.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxDay.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxDay.Location = New System.Drawing.Point(480, 321)
        Me.cbxDay.Name = "cbxDay"
        Me.cbxDay.Size = New System.Drawing.Size(100, 22)
        Me.cbxDay.TabIndex = 173
        Me.cbxDay.Visible = False
        '
        'cbxCourseModule
        '
        Me.cbxCourseModule.LimitToList = True
        Me.cbxCourseModule.Location = New System.Drawing.Point(121, 56)
        Me.cbxCourseModule.Name = "cbxCourseModule"
        Me.cbxCourseModule.Size = New System.Drawing.Size(184, 22)
        Me.cbxCourseModule.TabIndex = 167
        UltraToolTipInfo9.ToolTipText = "Select the relevant course module from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCourseModule, UltraToolTipInfo9)
        '
        'lblAssessment
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.lblAssessment.Appearance = Appearance8
        Me.lblAssessment.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAssessment.Location = New System.Drawing.Point(16, 170)
        Me.lblAssessment.Name = "lblAssessment"
        Me.lblAssessment.Size = New System.Drawing.Size(99, 16)
        Me.lblAssessment.TabIndex = 56
        Me.lblAssessment.Text = "Start Assessment:"
        UltraToolTipInfo23.ToolTipTextFormatted = "The current assessment <br/>level of the pupil.<br/>"
        UltraToolTipInfo23.ToolTipTitle = "Start Assessment"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblAssessment, UltraToolTipInfo23)
        '
        'lblActivityRate
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.lblActivityRate.Appearance = Appearance3
        Me.lblActivityRate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblActivityRate.Location = New System.Drawing.Point(315, 144)
        Me.lblActivityRate.Name = "lblActivityRate"
        Me.lblActivityRate.Size = New System.Drawing.Size(87, 16)
        Me.lblActivityRate.TabIndex = 68
        Me.lblActivityRate.Text = "Charge:"
        UltraToolTipInfo1.ToolTipTextFormatted = "Select a charge."
        UltraToolTipInfo1.ToolTipTitle = "Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblActivityRate, UltraToolTipInfo1)
        '
        'chkTuitionRemission
        '
        Appearance25.TextHAlignAsString = "Right"
        Me.chkTuitionRemission.Appearance = Appearance25
        Me.chkTuitionRemission.BackColor = System.Drawing.Color.Transparent
        Me.chkTuitionRemission.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTuitionRemission.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTuitionRemission.Location = New System.Drawing.Point(315, 170)
        Me.chkTuitionRemission.Name = "chkTuitionRemission"
        Me.chkTuitionRemission.Size = New System.Drawing.Size(87, 18)
        Me.chkTuitionRemission.TabIndex = 6
        Me.chkTuitionRemission.Text = "Remission "
        UltraToolTipInfo2.ToolTipTextFormatted = "If this pupil is to receive<br/>a remission, tick the box<br/>and select a remisison<" & _
            "br/>fromt the list.<br/>"
        UltraToolTipInfo2.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTuitionRemission, UltraToolTipInfo2)
        '
        'lblStartDate
        '
        Appearance22.TextHAlignAsString = "Right"
        Me.lblStartDate.Appearance = Appearance22
        Me.lblStartDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblStartDate.Location = New System.Drawing.Point(43, 117)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(72, 16)
        Me.lblStartDate.TabIndex = 29
        Me.lblStartDate.Text = "Start Date:"
        UltraToolTipInfo4.ToolTipTextFormatted = "The date on which the<br/>pupil will begin lessons."
        UltraToolTipInfo4.ToolTipTitle = "Start Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblStartDate, UltraToolTipInfo4)
        '
        'txtPayerAddress
        '
        Appearance1.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Appearance = Appearance1
        Me.txtPayerAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Location = New System.Drawing.Point(14, 48)
        Me.txtPayerAddress.Multiline = True
        Me.txtPayerAddress.Name = "txtPayerAddress"
        Me.txtPayerAddress.ReadOnly = True
        Me.txtPayerAddress.Size = New System.Drawing.Size(184, 89)
        Me.txtPayerAddress.TabIndex = 23
        Me.txtPayerAddress.TabStop = False
        UltraToolTipInfo3.ToolTipText = "Payer's name and address."
        UltraToolTipInfo3.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerAddress, UltraToolTipInfo3)
        '
        'txtPayerName
        '
        Appearance2.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Appearance = Appearance2
        Me.txtPayerName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Location = New System.Drawing.Point(14, 28)
        Me.txtPayerName.Name = "txtPayerName"
        Me.txtPayerName.ReadOnly = True
        Me.txtPayerName.Size = New System.Drawing.Size(184, 21)
        Me.txtPayerName.TabIndex = 22
        Me.txtPayerName.TabStop = False
        UltraToolTipInfo24.ToolTipText = "Payer's name and address."
        UltraToolTipInfo24.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerName, UltraToolTipInfo24)
        '
        'txtPupilAddress
        '
        Appearance19.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Appearance = Appearance19
        Me.txtPupilAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Location = New System.Drawing.Point(17, 65)
        Me.txtPupilAddress.Multiline = True
        Me.txtPupilAddress.Name = "txtPupilAddress"
        Me.txtPupilAddress.ReadOnly = True
        Me.txtPupilAddress.Size = New System.Drawing.Size(184, 89)
        Me.txtPupilAddress.TabIndex = 21
        Me.txtPupilAddress.TabStop = False
        UltraToolTipInfo5.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo5.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilAddress, UltraToolTipInfo5)
        '
        'txtPupilName
        '
        Appearance20.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Appearance = Appearance20
        Me.txtPupilName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Location = New System.Drawing.Point(17, 45)
        Me.txtPupilName.Name = "txtPupilName"
        Me.txtPupilName.ReadOnly = True
        Me.txtPupilName.Size = New System.Drawing.Size(184, 21)
        Me.txtPupilName.TabIndex = 20
        Me.txtPupilName.TabStop = False
        UltraToolTipInfo6.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo6.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilName, UltraToolTipInfo6)
        '
        'lblAcademicYear
        '
        Appearance16.TextHAlignAsString = "Right"
        Me.lblAcademicYear.Appearance = Appearance16
        Me.lblAcademicYear.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAcademicYear.Location = New System.Drawing.Point(30, 145)
        Me.lblAcademicYear.Name = "lblAcademicYear"
        Me.lblAcademicYear.Size = New System.Drawing.Size(85, 16)
        Me.lblAcademicYear.TabIndex = 114
        Me.lblAcademicYear.Text = "Academic Year:"
        '
        'lblGroup
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.lblGroup.Appearance = Appearance4
        Me.lblGroup.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblGroup.Location = New System.Drawing.Point(354, 115)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(48, 16)
        Me.lblGroup.TabIndex = 121
        Me.lblGroup.Text = "Group:"
        Me.lblGroup.Visible = False
        '
        'cbxGroup
        '
        Me.cbxGroup.LimitToList = True
        Me.cbxGroup.Location = New System.Drawing.Point(408, 110)
        Me.cbxGroup.Name = "cbxGroup"
        Me.cbxGroup.Size = New System.Drawing.Size(248, 22)
        Me.cbxGroup.TabIndex = 1
        UltraToolTipInfo7.ToolTipText = "Select the relevant group from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxGroup, UltraToolTipInfo7)
        Me.cbxGroup.Visible = False
        '
        'cbxTuitionRemission
        '
        Me.cbxTuitionRemission.LimitToList = True
        Me.cbxTuitionRemission.Location = New System.Drawing.Point(408, 166)
        Me.cbxTuitionRemission.Name = "cbxTuitionRemission"
        Me.cbxTuitionRemission.Size = New System.Drawing.Size(248, 22)
        Me.cbxTuitionRemission.TabIndex = 7
        UltraToolTipInfo10.ToolTipTextFormatted = "If this pupil is to receive<br/>a remission, tick the box<br/>and select a remisison<" & _
            "br/>fromt the list.<br/>"
        UltraToolTipInfo10.ToolTipTitle = "Remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTuitionRemission, UltraToolTipInfo10)
        Me.cbxTuitionRemission.Visible = False
        '
        'cbxAssessment
        '
        Me.cbxAssessment.LimitToList = True
        Me.cbxAssessment.Location = New System.Drawing.Point(121, 167)
        Me.cbxAssessment.Name = "cbxAssessment"
        Me.cbxAssessment.Size = New System.Drawing.Size(184, 22)
        Me.cbxAssessment.TabIndex = 11
        UltraToolTipInfo11.ToolTipTextFormatted = "The current assessment <br/>level of the pupil.<br/>"
        UltraToolTipInfo11.ToolTipTitle = "Start Assessment"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxAssessment, UltraToolTipInfo11)
        '
        'gbxTuition
        '
        Me.gbxTuition.Controls.Add(Me.lblSubject)
        Me.gbxTuition.Controls.Add(Me.cbxSubject)
        Me.gbxTuition.Controls.Add(Me.cbxAcedemicYear)
        Me.gbxTuition.Controls.Add(Me.lblCentre)
        Me.gbxTuition.Controls.Add(Me.cbxCentre)
        Me.gbxTuition.Controls.Add(Me.lblCourseModule)
        Me.gbxTuition.Controls.Add(Me.cbxCourseModule)
        Me.gbxTuition.Controls.Add(Me.lblCourse)
        Me.gbxTuition.Controls.Add(Me.cbxCourse)
        Me.gbxTuition.Controls.Add(Me.lblDuration)
        Me.gbxTuition.Controls.Add(Me.dtpStartTime)
        Me.gbxTuition.Controls.Add(Me.chkTime)
        Me.gbxTuition.Controls.Add(Me.txtDuration)
        Me.gbxTuition.Controls.Add(Me.cbxTuitionRemission)
        Me.gbxTuition.Controls.Add(Me.cbxGroup)
        Me.gbxTuition.Controls.Add(Me.lblProvisionValue)
        Me.gbxTuition.Controls.Add(Me.chkTuitionRemission)
        Me.gbxTuition.Controls.Add(Me.lblAcademicYear)
        Me.gbxTuition.Controls.Add(Me.lblActivityRate)
        Me.gbxTuition.Controls.Add(Me.lblGroup)
        Me.gbxTuition.Controls.Add(Me.cbxActivityRate)
        Me.gbxTuition.Controls.Add(Me.optLessonType)
        Me.gbxTuition.Controls.Add(Me.lblLessonType)
        Me.gbxTuition.Controls.Add(Me.lblAssessment)
        Me.gbxTuition.Controls.Add(Me.cbxAssessment)
        Me.gbxTuition.Controls.Add(Me.dtpStartDate)
        Me.gbxTuition.Controls.Add(Me.lblStartDate)
        Me.gbxTuition.Location = New System.Drawing.Point(220, 9)
        Me.gbxTuition.Name = "gbxTuition"
        Me.gbxTuition.Size = New System.Drawing.Size(682, 262)
        Me.gbxTuition.TabIndex = 130
        Me.gbxTuition.Text = "Tuition"
        '
        'lblSubject
        '
        Appearance6.TextHAlignAsString = "Right"
        Me.lblSubject.Appearance = Appearance6
        Me.lblSubject.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSubject.Location = New System.Drawing.Point(315, 200)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(87, 16)
        Me.lblSubject.TabIndex = 173
        Me.lblSubject.Text = "Subject:"
        '
        'cbxSubject
        '
        Me.cbxSubject.LimitToList = True
        Me.cbxSubject.Location = New System.Drawing.Point(408, 194)
        Me.cbxSubject.Name = "cbxSubject"
        Me.cbxSubject.Size = New System.Drawing.Size(248, 22)
        Me.cbxSubject.TabIndex = 172
        UltraToolTipInfo12.ToolTipTextFormatted = "Select the relevant subject from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSubject, UltraToolTipInfo12)
        '
        'cbxAcedemicYear
        '
        Me.cbxAcedemicYear.LimitToList = True
        Me.cbxAcedemicYear.Location = New System.Drawing.Point(121, 139)
        Me.cbxAcedemicYear.Name = "cbxAcedemicYear"
        Me.cbxAcedemicYear.Size = New System.Drawing.Size(184, 22)
        Me.cbxAcedemicYear.TabIndex = 171
        UltraToolTipInfo13.ToolTipTextFormatted = "The Academic Year in which<br/>the pupil wishes to start.<br/>"
        UltraToolTipInfo13.ToolTipTitle = "Academic Year"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxAcedemicYear, UltraToolTipInfo13)
        '
        'lblCentre
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.lblCentre.Appearance = Appearance7
        Me.lblCentre.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCentre.Location = New System.Drawing.Point(16, 90)
        Me.lblCentre.Name = "lblCentre"
        Me.lblCentre.Size = New System.Drawing.Size(99, 16)
        Me.lblCentre.TabIndex = 170
        Me.lblCentre.Text = "Centre:"
        UltraToolTipInfo8.ToolTipTextFormatted = "The Centre at which <br/>the lesson will take place"
        UltraToolTipInfo8.ToolTipTitle = "Centre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblCentre, UltraToolTipInfo8)
        '
        'cbxCentre
        '
        Me.cbxCentre.LimitToList = True
        Me.cbxCentre.Location = New System.Drawing.Point(121, 84)
        Me.cbxCentre.Name = "cbxCentre"
        Me.cbxCentre.Size = New System.Drawing.Size(184, 22)
        Me.cbxCentre.TabIndex = 169
        UltraToolTipInfo14.ToolTipText = "Select the relevant centre from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCentre, UltraToolTipInfo14)
        '
        'lblCourseModule
        '
        Appearance21.TextHAlignAsString = "Right"
        Me.lblCourseModule.Appearance = Appearance21
        Me.lblCourseModule.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCourseModule.Location = New System.Drawing.Point(16, 62)
        Me.lblCourseModule.Name = "lblCourseModule"
        Me.lblCourseModule.Size = New System.Drawing.Size(99, 16)
        Me.lblCourseModule.TabIndex = 168
        Me.lblCourseModule.Text = "Course Module:"
        '
        'lblCourse
        '
        Appearance27.TextHAlignAsString = "Right"
        Me.lblCourse.Appearance = Appearance27
        Me.lblCourse.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCourse.Location = New System.Drawing.Point(16, 34)
        Me.lblCourse.Name = "lblCourse"
        Me.lblCourse.Size = New System.Drawing.Size(99, 16)
        Me.lblCourse.TabIndex = 166
        Me.lblCourse.Text = "Course:"
        '
        'cbxCourse
        '
        Me.cbxCourse.LimitToList = True
        Me.cbxCourse.Location = New System.Drawing.Point(121, 28)
        Me.cbxCourse.Name = "cbxCourse"
        Me.cbxCourse.Size = New System.Drawing.Size(184, 22)
        Me.cbxCourse.TabIndex = 165
        UltraToolTipInfo15.ToolTipText = "Select the relevant course from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCourse, UltraToolTipInfo15)
        '
        'lblDuration
        '
        Appearance28.TextHAlignAsString = "Right"
        Me.lblDuration.Appearance = Appearance28
        Me.lblDuration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDuration.Location = New System.Drawing.Point(16, 227)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(99, 16)
        Me.lblDuration.TabIndex = 164
        Me.lblDuration.Text = "Duration:"
        '
        'dtpStartTime
        '
        Me.dtpStartTime.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
        Me.dtpStartTime.Location = New System.Drawing.Point(121, 195)
        Me.dtpStartTime.MaskInput = "{time}"
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.Size = New System.Drawing.Size(64, 21)
        Me.dtpStartTime.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.dtpStartTime.TabIndex = 161
        UltraToolTipInfo16.ToolTipText = "Enter the time of the sessions"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpStartTime, UltraToolTipInfo16)
        '
        'chkTime
        '
        Appearance29.TextHAlignAsString = "Right"
        Me.chkTime.Appearance = Appearance29
        Me.chkTime.BackColor = System.Drawing.Color.Transparent
        Me.chkTime.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTime.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTime.Location = New System.Drawing.Point(10, 199)
        Me.chkTime.Name = "chkTime"
        Me.chkTime.Size = New System.Drawing.Size(105, 15)
        Me.chkTime.TabIndex = 163
        Me.chkTime.Text = "Time"
        UltraToolTipInfo17.ToolTipText = "Tick to specify the time"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTime, UltraToolTipInfo17)
        '
        'txtDuration
        '
        Me.txtDuration.Location = New System.Drawing.Point(121, 222)
        Me.txtDuration.MaskInput = "nnn"
        Me.txtDuration.Name = "txtDuration"
        Me.txtDuration.Size = New System.Drawing.Size(36, 21)
        Me.txtDuration.TabIndex = 160
        UltraToolTipInfo18.ToolTipText = "Enter the duration of the sessions"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDuration, UltraToolTipInfo18)
        '
        'lblProvisionValue
        '
        Appearance30.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblProvisionValue.Appearance = Appearance30
        Me.lblProvisionValue.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblProvisionValue.Location = New System.Drawing.Point(484, 261)
        Me.lblProvisionValue.Name = "lblProvisionValue"
        Me.lblProvisionValue.Size = New System.Drawing.Size(172, 15)
        Me.lblProvisionValue.TabIndex = 135
        '
        'cbxActivityRate
        '
        Me.cbxActivityRate.LimitToList = True
        Me.cbxActivityRate.Location = New System.Drawing.Point(408, 138)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(248, 22)
        Me.cbxActivityRate.TabIndex = 150
        UltraToolTipInfo19.ToolTipText = "Select the relevant charge from the menu"
        UltraToolTipInfo19.ToolTipTextFormatted = "Select a charge."
        UltraToolTipInfo19.ToolTipTitle = "Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityRate, UltraToolTipInfo19)
        '
        'optLessonType
        '
        Me.optLessonType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optLessonType.CheckedIndex = 0
        ValueListItem4.DataValue = "I"c
        ValueListItem4.DisplayText = "Individual"
        ValueListItem1.DataValue = "S"c
        ValueListItem1.DisplayText = "Shared"
        ValueListItem2.DataValue = "G"c
        ValueListItem2.DisplayText = "Group"
        ValueListItem3.DataValue = "O"c
        ValueListItem3.DisplayText = "Other"
        Me.optLessonType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optLessonType.ItemSpacingHorizontal = 4
        Me.optLessonType.ItemSpacingVertical = 6
        Me.optLessonType.Location = New System.Drawing.Point(415, 35)
        Me.optLessonType.Name = "optLessonType"
        Me.optLessonType.Size = New System.Drawing.Size(160, 41)
        Me.optLessonType.TabIndex = 144
        Me.optLessonType.Text = "Individual"
        UltraToolTipInfo20.ToolTipText = "Select the relevant lesson type"
        UltraToolTipInfo20.ToolTipTitle = "Lesson Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optLessonType, UltraToolTipInfo20)
        '
        'lblLessonType
        '
        Appearance31.TextHAlignAsString = "Right"
        Me.lblLessonType.Appearance = Appearance31
        Me.lblLessonType.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblLessonType.Location = New System.Drawing.Point(330, 38)
        Me.lblLessonType.Name = "lblLessonType"
        Me.lblLessonType.Size = New System.Drawing.Size(72, 16)
        Me.lblLessonType.TabIndex = 143
        Me.lblLessonType.Text = "Lesson Type:"
        UltraToolTipInfo21.ToolTipTextFormatted = "If this is a group lesson,<br/>select the pupil's group<br/>below.<br/>"
        UltraToolTipInfo21.ToolTipTitle = "Lesson Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLessonType, UltraToolTipInfo21)
        '
        'dtpStartDate
        '
        Me.dtpStartDate.Location = New System.Drawing.Point(121, 112)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(184, 21)
        Me.dtpStartDate.TabIndex = 132
        UltraToolTipInfo22.ToolTipTextFormatted = "The date on which the<br/>pupil will begin lessons."
        UltraToolTipInfo22.ToolTipTitle = "Start Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpStartDate, UltraToolTipInfo22)
        '
        'pnlPayer
        '
        Me.pnlPayer.Controls.Add(Me.btnFindPayer)
        Me.pnlPayer.Controls.Add(Me.txtPayerName)
        Me.pnlPayer.Controls.Add(Me.txtPayerAddress)
        Me.pnlPayer.Location = New System.Drawing.Point(3, 167)
        Me.pnlPayer.Name = "pnlPayer"
        Me.pnlPayer.Size = New System.Drawing.Size(211, 148)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlPayer, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlPayer.TabIndex = 131
        '
        'btnFindPayer
        '
        Me.btnFindPayer.Location = New System.Drawing.Point(13, 5)
        Me.btnFindPayer.Name = "btnFindPayer"
        Me.btnFindPayer.Size = New System.Drawing.Size(185, 23)
        Me.btnFindPayer.TabIndex = 133
        Me.btnFindPayer.Text = "Find Payer..."
        UltraToolTipInfo25.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo27.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPayer, UltraToolTipInfo25)
        '
        'btnFindPupil
        '
        Me.btnFindPupil.Location = New System.Drawing.Point(17, 22)
        Me.btnFindPupil.Name = "btnFindPupil"
        Me.btnFindPupil.Size = New System.Drawing.Size(184, 23)
        Me.btnFindPupil.TabIndex = 132
        Me.btnFindPupil.Text = "Find Pupil..."
        UltraToolTipInfo26.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo6.ToolTipTextFormatted")
        UltraToolTipInfo26.ToolTipTitle = "Find Pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPupil, UltraToolTipInfo26)
        '
        'gbxCourse
        '
        Me.gbxCourse.Controls.Add(Me.chkUnaccompaniedLeaver)
        Me.gbxCourse.Controls.Add(Me.UltraLabel7)
        Me.gbxCourse.Controls.Add(Me.chkAuditionRequired)
        Me.gbxCourse.Controls.Add(Me.txtStartGrade)
        Me.gbxCourse.Controls.Add(Me.txtPrevYearsInTuition)
        Me.gbxCourse.Controls.Add(Me.UltraLabel6)
        Me.gbxCourse.Controls.Add(Me.UltraLabel5)
        Me.gbxCourse.Controls.Add(Me.UltraLabel4)
        Me.gbxCourse.Location = New System.Drawing.Point(638, 280)
        Me.gbxCourse.Name = "gbxCourse"
        Me.gbxCourse.Size = New System.Drawing.Size(264, 129)
        Me.gbxCourse.TabIndex = 133
        Me.gbxCourse.Text = "Course Details"
        Me.gbxCourse.Visible = False
        '
        'chkUnaccompaniedLeaver
        '
        Me.chkUnaccompaniedLeaver.Location = New System.Drawing.Point(151, 97)
        Me.chkUnaccompaniedLeaver.Name = "chkUnaccompaniedLeaver"
        Me.chkUnaccompaniedLeaver.Size = New System.Drawing.Size(15, 20)
        Me.chkUnaccompaniedLeaver.TabIndex = 170
        '
        'UltraLabel7
        '
        Appearance24.TextHAlignAsString = "Right"
        Me.UltraLabel7.Appearance = Appearance24
        Me.UltraLabel7.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel7.Location = New System.Drawing.Point(17, 100)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(127, 17)
        Me.UltraLabel7.TabIndex = 169
        Me.UltraLabel7.Text = "Unaccompanied Leaver:"
        '
        'chkAuditionRequired
        '
        Me.chkAuditionRequired.Location = New System.Drawing.Point(151, 76)
        Me.chkAuditionRequired.Name = "chkAuditionRequired"
        Me.chkAuditionRequired.Size = New System.Drawing.Size(15, 20)
        Me.chkAuditionRequired.TabIndex = 159
        UltraToolTipInfo27.ToolTipText = "Tick if an audition is required"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAuditionRequired, UltraToolTipInfo27)
        '
        'txtStartGrade
        '
        Me.txtStartGrade.AutoSize = False
        Me.txtStartGrade.Location = New System.Drawing.Point(151, 49)
        Me.txtStartGrade.Multiline = True
        Me.txtStartGrade.Name = "txtStartGrade"
        Me.txtStartGrade.Size = New System.Drawing.Size(97, 21)
        Me.txtStartGrade.TabIndex = 158
        UltraToolTipInfo28.ToolTipText = "Enter the grade"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtStartGrade, UltraToolTipInfo28)
        '
        'txtPrevYearsInTuition
        '
        Me.txtPrevYearsInTuition.Location = New System.Drawing.Point(151, 22)
        Me.txtPrevYearsInTuition.MaskInput = "nnn"
        Me.txtPrevYearsInTuition.Name = "txtPrevYearsInTuition"
        Me.txtPrevYearsInTuition.Size = New System.Drawing.Size(34, 21)
        Me.txtPrevYearsInTuition.TabIndex = 33
        UltraToolTipInfo29.ToolTipText = "Enter the number of year in tuition"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPrevYearsInTuition, UltraToolTipInfo29)
        '
        'UltraLabel6
        '
        Appearance32.TextHAlignAsString = "Right"
        Me.UltraLabel6.Appearance = Appearance32
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel6.Location = New System.Drawing.Point(39, 78)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(105, 17)
        Me.UltraLabel6.TabIndex = 32
        Me.UltraLabel6.Text = "Audition Required:"
        '
        'UltraLabel5
        '
        Appearance33.TextHAlignAsString = "Right"
        Me.UltraLabel5.Appearance = Appearance33
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Location = New System.Drawing.Point(39, 52)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(105, 17)
        Me.UltraLabel5.TabIndex = 31
        Me.UltraLabel5.Text = "Grade:"
        '
        'UltraLabel4
        '
        Appearance34.TextHAlignAsString = "Right"
        Me.UltraLabel4.Appearance = Appearance34
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Location = New System.Drawing.Point(39, 29)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(105, 17)
        Me.UltraLabel4.TabIndex = 30
        Me.UltraLabel4.Text = "Years in Tuition:"
        '
        'dgActivityPlan
        '
        Me.dgActivityPlan.DataSource = Me.bsActivityPlan
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgActivityPlan.DisplayLayout.Appearance = Appearance35
        Me.dgActivityPlan.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraDataColumn11.Header.VisiblePosition = 0
        UltraDataColumn11.Hidden = True
        UltraDataColumn12.Header.VisiblePosition = 1
        UltraDataColumn12.Width = 69
        UltraDataColumn22.Header.VisiblePosition = 2
        UltraDataColumn22.Hidden = True
        UltraDataColumn30.Header.VisiblePosition = 4
        UltraDataColumn30.Hidden = True
        UltraDataColumn31.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraDataColumn31.EditorComponent = Me.cbxDay
        UltraDataColumn31.Header.Caption = "Day"
        UltraDataColumn31.Header.VisiblePosition = 5
        UltraDataColumn31.Width = 54
        UltraDataColumn14.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraDataColumn14.Header.Caption = "Duration"
        UltraDataColumn14.Header.VisiblePosition = 7
        UltraDataColumn14.Width = 47
        UltraDataColumn35.Header.VisiblePosition = 8
        UltraDataColumn35.Hidden = True
        UltraDataColumn36.Header.VisiblePosition = 9
        UltraDataColumn36.Hidden = True
        UltraDataColumn37.Header.VisiblePosition = 10
        UltraDataColumn37.Hidden = True
        UltraDataColumn13.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraDataColumn13.Header.Caption = "Time"
        UltraDataColumn13.Header.VisiblePosition = 6
        UltraDataColumn13.MaskInput = "{time}"
        UltraDataColumn13.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.TimeWithSpin
        UltraDataColumn13.Width = 43
        UltraDataColumn32.Header.VisiblePosition = 11
        UltraDataColumn32.Hidden = True
        UltraDataColumn45.Header.VisiblePosition = 12
        UltraDataColumn45.Hidden = True
        UltraDataColumn46.Header.VisiblePosition = 13
        UltraDataColumn46.Hidden = True
        UltraDataColumn47.Header.VisiblePosition = 14
        UltraDataColumn47.Hidden = True
        UltraDataColumn48.Header.VisiblePosition = 15
        UltraDataColumn48.Hidden = True
        UltraDataColumn17.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraDataColumn17.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraDataColumn17.Header.Caption = "Activity Plan"
        UltraDataColumn17.Header.VisiblePosition = 3
        UltraDataColumn17.Width = 128
        UltraDataColumn33.Header.VisiblePosition = 16
        UltraDataColumn33.Hidden = True
        UltraDataColumn15.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraDataColumn15.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraDataColumn15.Header.Caption = "Start Date"
        UltraDataColumn15.Header.VisiblePosition = 17
        UltraDataColumn15.Hidden = True
        UltraDataColumn15.Width = 84
        UltraDataColumn16.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraDataColumn16.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraDataColumn16.Header.Caption = "End Date"
        UltraDataColumn16.Header.VisiblePosition = 18
        UltraDataColumn16.Hidden = True
        UltraDataColumn16.Width = 70
        UltraDataColumn34.Header.VisiblePosition = 19
        UltraDataColumn34.Hidden = True
        UltraDataColumn38.Header.VisiblePosition = 20
        UltraDataColumn38.Hidden = True
        UltraDataColumn49.Header.VisiblePosition = 21
        UltraDataColumn49.Hidden = True
        UltraDataColumn50.Header.VisiblePosition = 22
        UltraDataColumn50.Hidden = True
        UltraDataColumn51.Header.VisiblePosition = 23
        UltraDataColumn51.Hidden = True
        UltraDataColumn52.Header.VisiblePosition = 24
        UltraDataColumn52.Hidden = True
        UltraDataColumn53.Header.VisiblePosition = 25
        UltraDataColumn53.Hidden = True
        UltraDataColumn54.Header.VisiblePosition = 26
        UltraDataColumn54.Hidden = True
        UltraDataColumn55.Header.VisiblePosition = 27
        UltraDataColumn55.Hidden = True
        UltraDataColumn56.Header.VisiblePosition = 28
        UltraDataColumn56.Hidden = True
        UltraDataColumn61.Header.VisiblePosition = 29
        UltraDataColumn61.Hidden = True
        UltraDataColumn62.Header.VisiblePosition = 30
        UltraDataColumn62.Hidden = True
        UltraDataColumn63.Header.VisiblePosition = 31
        UltraDataColumn63.Hidden = True
        UltraDataColumn64.Header.VisiblePosition = 32
        UltraDataColumn64.Hidden = True
        UltraDataColumn65.Header.VisiblePosition = 33
        UltraDataColumn65.Hidden = True
        UltraDataColumn18.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraDataColumn18.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraDataColumn18.EditorComponent = Me.cbxCourseModule
        UltraDataColumn18.Header.Caption = "Course Module"
        UltraDataColumn18.Header.VisiblePosition = 34
        UltraDataColumn18.Hidden = True
        UltraDataColumn19.Header.VisiblePosition = 35
        UltraDataColumn19.Width = 56
        UltraDataColumn20.Header.VisiblePosition = 36
        UltraDataColumn20.Hidden = True
        UltraDataColumn21.Header.VisiblePosition = 37
        UltraDataColumn21.Hidden = True
        UltraDataColumn23.Header.VisiblePosition = 38
        UltraDataColumn23.Hidden = True
        UltraDataColumn24.Header.VisiblePosition = 39
        UltraDataColumn24.Hidden = True
        UltraDataColumn25.Header.VisiblePosition = 40
        UltraDataColumn25.Hidden = True
        UltraDataColumn26.Header.VisiblePosition = 41
        UltraDataColumn26.Hidden = True
        UltraDataColumn27.Header.VisiblePosition = 42
        UltraDataColumn27.Hidden = True
        UltraDataColumn28.Header.VisiblePosition = 43
        UltraDataColumn28.Hidden = True
        UltraDataColumn29.Header.VisiblePosition = 44
        UltraDataColumn29.Hidden = True
        UltraDataColumn39.Header.VisiblePosition = 45
        UltraDataColumn39.Hidden = True
        UltraDataColumn40.Header.VisiblePosition = 46
        UltraDataColumn40.Hidden = True
        UltraDataColumn41.Header.VisiblePosition = 48
        UltraDataColumn42.Header.VisiblePosition = 49
        UltraDataColumn43.Header.VisiblePosition = 50
        UltraDataColumn44.Header.VisiblePosition = 51
        UltraDataColumn66.Header.VisiblePosition = 47
        UltraDataColumn66.Hidden = True
        UltraDataBand1.Columns.AddRange(New Object() {UltraDataColumn11, UltraDataColumn12, UltraDataColumn22, UltraDataColumn30, UltraDataColumn31, UltraDataColumn14, UltraDataColumn35, UltraDataColumn36, UltraDataColumn37, UltraDataColumn13, UltraDataColumn32, UltraDataColumn45, UltraDataColumn46, UltraDataColumn47, UltraDataColumn48, UltraDataColumn17, UltraDataColumn33, UltraDataColumn15, UltraDataColumn16, UltraDataColumn34, UltraDataColumn38, UltraDataColumn49, UltraDataColumn50, UltraDataColumn51, UltraDataColumn52, UltraDataColumn53, UltraDataColumn54, UltraDataColumn55, UltraDataColumn56, UltraDataColumn61, UltraDataColumn62, UltraDataColumn63, UltraDataColumn64, UltraDataColumn65, UltraDataColumn18, UltraDataColumn19, UltraDataColumn20, UltraDataColumn21, UltraDataColumn23, UltraDataColumn24, UltraDataColumn25, UltraDataColumn26, UltraDataColumn27, UltraDataColumn28, UltraDataColumn29, UltraDataColumn39, UltraDataColumn40, UltraDataColumn41, UltraDataColumn42, UltraDataColumn43, UltraDataColumn44, UltraDataColumn66})
        Me.dgActivityPlan.DisplayLayout.BandsSerializer.Add(UltraDataBand1)
        Me.dgActivityPlan.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgActivityPlan.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance36.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance36.BorderColor = System.Drawing.SystemColors.Window
        Me.dgActivityPlan.DisplayLayout.GroupByBox.Appearance = Appearance36
        Appearance37.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgActivityPlan.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance37
        Me.dgActivityPlan.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgActivityPlan.DisplayLayout.GroupByBox.Hidden = True
        Appearance38.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance38.BackColor2 = System.Drawing.SystemColors.Control
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance38.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgActivityPlan.DisplayLayout.GroupByBox.PromptAppearance = Appearance38
        Me.dgActivityPlan.DisplayLayout.MaxBandDepth = 1
        Me.dgActivityPlan.DisplayLayout.MaxColScrollRegions = 1
        Me.dgActivityPlan.DisplayLayout.MaxRowScrollRegions = 1
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgActivityPlan.DisplayLayout.Override.ActiveCellAppearance = Appearance39
        Appearance40.BackColor = System.Drawing.SystemColors.Highlight
        Appearance40.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgActivityPlan.DisplayLayout.Override.ActiveRowAppearance = Appearance40
        Me.dgActivityPlan.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgActivityPlan.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Me.dgActivityPlan.DisplayLayout.Override.CardAreaAppearance = Appearance41
        Appearance42.BorderColor = System.Drawing.Color.Silver
        Appearance42.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgActivityPlan.DisplayLayout.Override.CellAppearance = Appearance42
        Me.dgActivityPlan.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgActivityPlan.DisplayLayout.Override.CellPadding = 0
        Appearance43.BackColor = System.Drawing.SystemColors.Control
        Appearance43.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance43.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance43.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance43.BorderColor = System.Drawing.SystemColors.Window
        Me.dgActivityPlan.DisplayLayout.Override.GroupByRowAppearance = Appearance43
        Appearance44.TextHAlignAsString = "Left"
        Me.dgActivityPlan.DisplayLayout.Override.HeaderAppearance = Appearance44
        Me.dgActivityPlan.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgActivityPlan.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Appearance45.BorderColor = System.Drawing.Color.Silver
        Me.dgActivityPlan.DisplayLayout.Override.RowAppearance = Appearance45
        Me.dgActivityPlan.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance47.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgActivityPlan.DisplayLayout.Override.TemplateAddRowAppearance = Appearance47
        Me.dgActivityPlan.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgActivityPlan.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        ValueList1.Key = "vlDays"
        ValueListItem9.DataValue = CType(1, Byte)
        ValueListItem9.DisplayText = "Sun"
        ValueListItem10.DataValue = CType(2, Byte)
        ValueListItem10.DisplayText = "Mon"
        ValueListItem11.DataValue = CType(3, Byte)
        ValueListItem11.DisplayText = "Tue"
        ValueListItem12.DataValue = CType(4, Byte)
        ValueListItem12.DisplayText = "Wed"
        ValueListItem13.DataValue = CType(5, Byte)
        ValueListItem13.DisplayText = "Thu"
        ValueListItem14.DataValue = CType(6, Byte)
        ValueListItem14.DisplayText = "Fri"
        ValueListItem15.DataValue = CType(7, Byte)
        ValueListItem15.DisplayText = "Sat"
        ValueListItem16.DataValue = CType(0, Byte)
        ValueListItem16.DisplayText = "-"
        ValueListItem17.DisplayText = "NA"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem9, ValueListItem10, ValueListItem11, ValueListItem12, ValueListItem13, ValueListItem14, ValueListItem15, ValueListItem16, ValueListItem17})
        Me.dgActivityPlan.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1})
        Me.dgActivityPlan.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgActivityPlan.Location = New System.Drawing.Point(222, 277)
        Me.dgActivityPlan.Name = "dgActivityPlan"
        Me.dgActivityPlan.Size = New System.Drawing.Size(399, 172)
        Me.dgActivityPlan.TabIndex = 172
        UltraToolTipInfo30.ToolTipText = "available activity plans"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgActivityPlan, UltraToolTipInfo30)
        '
        'bsActivityPlan
        '
        Me.bsActivityPlan.DataSource = GetType(Tortenix.DataObject.Models.tblActivityPlan)
        '
        'lblNoActivityPlans
        '
        Me.lblNoActivityPlans.Location = New System.Drawing.Point(241, 310)
        Me.lblNoActivityPlans.Name = "lblNoActivityPlans"
        Me.lblNoActivityPlans.Size = New System.Drawing.Size(350, 23)
        Me.lblNoActivityPlans.TabIndex = 174
        Me.lblNoActivityPlans.Text = "There are no available Activity Plans"
        '
        'frmPupilCourse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(928, 656)
        Me.Name = "frmPupilCourse"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Pupil Course Module"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCourseModule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTuitionRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTuitionRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAssessment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxTuition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTuition.ResumeLayout(False)
        Me.gbxTuition.PerformLayout()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAcedemicYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCourse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStartTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optLessonType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPayer.ResumeLayout(False)
        Me.pnlPayer.PerformLayout()
        CType(Me.gbxCourse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxCourse.ResumeLayout(False)
        Me.gbxCourse.PerformLayout()
        CType(Me.chkUnaccompaniedLeaver, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAuditionRequired, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartGrade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrevYearsInTuition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgActivityPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsActivityPlan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxCourse As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkAuditionRequired As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtStartGrade As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPrevYearsInTuition As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkUnaccompaniedLeaver As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpStartTime As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents txtDuration As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents chkTime As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblDuration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCentre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxCentre As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblCourseModule As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxCourseModule As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblCourse As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxCourse As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dgActivityPlan As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cbxAcedemicYear As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents bsActivityPlan As System.Windows.Forms.BindingSource
    Friend WithEvents lblSubject As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxSubject As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxDay As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblNoActivityPlans As Infragistics.Win.Misc.UltraLabel

End Class
