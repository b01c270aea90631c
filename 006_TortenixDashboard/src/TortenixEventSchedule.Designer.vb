Partial Class TortenixEventSchedule
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblEventSchedule", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueName")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventTitle")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventSchedule")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventID")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventMinimumNumber")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventMaximumNumber")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Sessions")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SellPrice")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueCostBasis")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueCost")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FoodCostBasis")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FoodCost")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartTime")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FinishTime")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status", -1, 888401766)
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventCancelReasonID")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AdditionalChildCost")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AccessSpaces")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AccessCost")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEvent")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventAddOns")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventCancelReason")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventDelegates")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventGroupBookings")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventScheduleTeachers")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationLines")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblEventAddOns", 0)
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NoPurchased")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventAddOnID")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventSchedule")
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventAddOnDsc")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Price")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Available")
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NoAvailable")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventDelegateAddOns")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationAddOns")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventSchedule")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblEventDelegateAddOns", 1)
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddOnDsc")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventDelegateAddOnID")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventDelegate")
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventAddOnID")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Price")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventAddOn")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventDelegate")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblOnlineApplicationAddOns", 1)
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OnlineApplicationAddOnID")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OnlineApplicationLineID")
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventAddOnID")
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventAddOn")
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationLine")
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand5 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblEventDelegates", 0)
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebtorName")
        Dim UltraGridColumn59 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilName")
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FSM")
        Dim UltraGridColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventDelegate")
        Dim UltraGridColumn62 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn63 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventSchedule")
        Dim UltraGridColumn64 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Payer")
        Dim UltraGridColumn65 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventInterestSource")
        Dim UltraGridColumn66 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OtherInterestSource")
        Dim UltraGridColumn67 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DietaryNeeds")
        Dim UltraGridColumn68 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SpecialRequirements")
        Dim UltraGridColumn69 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn70 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceTransID")
        Dim UltraGridColumn71 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Charge")
        Dim UltraGridColumn72 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OnlineApplicationLineID")
        Dim UltraGridColumn73 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Attended")
        Dim UltraGridColumn74 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoice")
        Dim UltraGridColumn75 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventInterestSource")
        Dim UltraGridColumn76 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventDelegateAddOns")
        Dim UltraGridColumn77 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventSchedule")
        Dim UltraGridColumn78 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn79 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn80 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationLine")
        Dim UltraGridColumn81 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand6 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblEventDelegateAddOns", 4)
        Dim UltraGridColumn82 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddOnDsc")
        Dim UltraGridColumn83 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventDelegateAddOnID")
        Dim UltraGridColumn84 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventDelegate")
        Dim UltraGridColumn85 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventAddOnID")
        Dim UltraGridColumn86 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Price")
        Dim UltraGridColumn87 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn88 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventAddOn")
        Dim UltraGridColumn89 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventDelegate")
        Dim UltraGridColumn90 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand7 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblEventGroupBookings", 0)
        Dim UltraGridColumn91 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SchoolName")
        Dim UltraGridColumn92 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactName")
        Dim UltraGridColumn93 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventGroupBookingID")
        Dim UltraGridColumn94 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventSchedule")
        Dim UltraGridColumn95 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SchoolID")
        Dim UltraGridColumn96 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn97 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NoOfPupils")
        Dim UltraGridColumn98 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn99 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NoAttended")
        Dim UltraGridColumn100 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FSM")
        Dim UltraGridColumn101 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventSchedule")
        Dim UltraGridColumn102 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchool")
        Dim UltraGridColumn103 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn104 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand8 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblEventScheduleTeachers", 0)
        Dim UltraGridColumn105 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherName")
        Dim UltraGridColumn106 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FacultyDsc")
        Dim UltraGridColumn107 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventScheduleTeacher")
        Dim UltraGridColumn108 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventSchedule")
        Dim UltraGridColumn109 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherID")
        Dim UltraGridColumn110 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherPaymentType", -1, 1617274547)
        Dim UltraGridColumn111 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScalePoint")
        Dim UltraGridColumn112 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AdhocPayment")
        Dim UltraGridColumn113 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale")
        Dim UltraGridColumn114 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayClaimProcessed")
        Dim UltraGridColumn115 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsLeadTeacher")
        Dim UltraGridColumn116 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DisplayOnline")
        Dim UltraGridColumn117 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Role")
        Dim UltraGridColumn118 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Duration")
        Dim UltraGridColumn119 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TaskResult")
        Dim UltraGridColumn120 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventSchedule")
        Dim UltraGridColumn121 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn122 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPayScale")
        Dim UltraGridColumn123 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand9 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblOnlineApplicationLines", 0)
        Dim UltraGridColumn124 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventDelegateID")
        Dim UltraGridColumn125 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OnlineApplicationLineID")
        Dim UltraGridColumn126 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OnlineApplicationID")
        Dim UltraGridColumn127 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent1RelationshipType")
        Dim UltraGridColumn128 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent2RelationshipType")
        Dim UltraGridColumn129 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Activity")
        Dim UltraGridColumn130 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate")
        Dim UltraGridColumn131 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn132 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn133 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProspectusActivity")
        Dim UltraGridColumn134 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Cost")
        Dim UltraGridColumn135 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionAmt")
        Dim UltraGridColumn136 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueContactID")
        Dim UltraGridColumn137 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Remission")
        Dim UltraGridColumn138 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subject")
        Dim UltraGridColumn139 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingType")
        Dim UltraGridColumn140 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn141 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilIsDebtor")
        Dim UltraGridColumn142 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilTitle")
        Dim UltraGridColumn143 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilFirstName")
        Dim UltraGridColumn144 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilLastName")
        Dim UltraGridColumn145 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilDOB")
        Dim UltraGridColumn146 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilAddressLine1")
        Dim UltraGridColumn147 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilAddressLine2")
        Dim UltraGridColumn148 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilTown")
        Dim UltraGridColumn149 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilCounty")
        Dim UltraGridColumn150 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilPostCode")
        Dim UltraGridColumn151 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilEthnicGroup")
        Dim UltraGridColumn152 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilFunding")
        Dim UltraGridColumn153 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilAdult")
        Dim UltraGridColumn154 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilGender")
        Dim UltraGridColumn155 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilEmergencyContactNo")
        Dim UltraGridColumn156 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilEmail")
        Dim UltraGridColumn157 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilMobile")
        Dim UltraGridColumn158 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilLandline")
        Dim UltraGridColumn159 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent1Title")
        Dim UltraGridColumn160 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent1FirstName")
        Dim UltraGridColumn161 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent1LastName")
        Dim UltraGridColumn162 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent1AddressLine1")
        Dim UltraGridColumn163 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent1AddressLine2")
        Dim UltraGridColumn164 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent1Town")
        Dim UltraGridColumn165 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent1County")
        Dim UltraGridColumn166 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent1PostCode")
        Dim UltraGridColumn167 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent1Landline1")
        Dim UltraGridColumn168 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent1Mobile1")
        Dim UltraGridColumn169 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent1Email")
        Dim UltraGridColumn170 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebtorIsParent1")
        Dim UltraGridColumn171 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent2Title")
        Dim UltraGridColumn172 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent2FirstName")
        Dim UltraGridColumn173 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent2LastName")
        Dim UltraGridColumn174 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent2AddressLine1")
        Dim UltraGridColumn175 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent2AddressLine2")
        Dim UltraGridColumn176 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent2Town")
        Dim UltraGridColumn177 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent2County")
        Dim UltraGridColumn178 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent2PostCode")
        Dim UltraGridColumn179 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent2Landline1")
        Dim UltraGridColumn180 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent2Mobile1")
        Dim UltraGridColumn181 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Parent2Email")
        Dim UltraGridColumn182 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ConsentDate1")
        Dim UltraGridColumn183 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ConsentDate2")
        Dim UltraGridColumn184 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ConsentDate3")
        Dim UltraGridColumn185 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ConsentDate4")
        Dim UltraGridColumn186 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FSM")
        Dim UltraGridColumn187 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LAC")
        Dim UltraGridColumn188 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SEN")
        Dim UltraGridColumn189 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilMiddleName")
        Dim UltraGridColumn190 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("hasSEN")
        Dim UltraGridColumn191 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Disability")
        Dim UltraGridColumn192 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HireRequired")
        Dim UltraGridColumn193 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupNotes")
        Dim UltraGridColumn194 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventScheduleID")
        Dim UltraGridColumn195 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilMedicalNotes")
        Dim UltraGridColumn196 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventInterestSourceID")
        Dim UltraGridColumn197 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OtherEventInterestSource")
        Dim UltraGridColumn198 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Assessment")
        Dim UltraGridColumn199 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilSchool")
        Dim UltraGridColumn200 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivity")
        Dim UltraGridColumn201 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn202 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblAssessment")
        Dim UltraGridColumn203 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingType")
        Dim UltraGridColumn204 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn205 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventDelegates")
        Dim UltraGridColumn206 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventInterestSource")
        Dim UltraGridColumn207 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventSchedule")
        Dim UltraGridColumn208 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroupWaitingLists")
        Dim UltraGridColumn209 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblLiveProspectusActivity")
        Dim UltraGridColumn210 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplication")
        Dim UltraGridColumn211 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationAddOns")
        Dim UltraGridColumn212 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRelationshipTypeByParent1RelationshipType")
        Dim UltraGridColumn213 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRelationshipTypeByParent2RelationshipType")
        Dim UltraGridColumn214 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemission")
        Dim UltraGridColumn215 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchool")
        Dim UltraGridColumn216 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubject")
        Dim UltraGridColumn217 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilWaitingLists")
        Dim UltraGridColumn218 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand10 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblEventDelegates", 8)
        Dim UltraGridColumn219 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebtorName")
        Dim UltraGridColumn220 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilName")
        Dim UltraGridColumn221 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FSM")
        Dim UltraGridColumn222 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventDelegate")
        Dim UltraGridColumn223 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn224 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventSchedule")
        Dim UltraGridColumn225 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Payer")
        Dim UltraGridColumn226 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventInterestSource")
        Dim UltraGridColumn227 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OtherInterestSource")
        Dim UltraGridColumn228 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DietaryNeeds")
        Dim UltraGridColumn229 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SpecialRequirements")
        Dim UltraGridColumn230 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn231 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceTransID")
        Dim UltraGridColumn232 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Charge")
        Dim UltraGridColumn233 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OnlineApplicationLineID")
        Dim UltraGridColumn234 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Attended")
        Dim UltraGridColumn235 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoice")
        Dim UltraGridColumn236 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventInterestSource")
        Dim UltraGridColumn237 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventDelegateAddOns")
        Dim UltraGridColumn238 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventSchedule")
        Dim UltraGridColumn239 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn240 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn241 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationLine")
        Dim UltraGridColumn242 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand11 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblEventDelegateAddOns", 9)
        Dim UltraGridColumn243 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddOnDsc")
        Dim UltraGridColumn244 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventDelegateAddOnID")
        Dim UltraGridColumn245 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventDelegate")
        Dim UltraGridColumn246 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventAddOnID")
        Dim UltraGridColumn247 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Price")
        Dim UltraGridColumn248 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn249 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventAddOn")
        Dim UltraGridColumn250 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventDelegate")
        Dim UltraGridColumn251 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand12 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblGroupWaitingLists", 8)
        Dim UltraGridColumn252 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilFirstName")
        Dim UltraGridColumn253 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilLastName")
        Dim UltraGridColumn254 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerName")
        Dim UltraGridColumn255 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupWaitingListID")
        Dim UltraGridColumn256 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn257 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupID")
        Dim UltraGridColumn258 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceSource")
        Dim UltraGridColumn259 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ApplicationDate")
        Dim UltraGridColumn260 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn261 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn262 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentType")
        Dim UltraGridColumn263 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChequeNo")
        Dim UltraGridColumn264 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentNotes")
        Dim UltraGridColumn265 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidWithApplication")
        Dim UltraGridColumn266 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayslipTransID")
        Dim UltraGridColumn267 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayslipLineNo")
        Dim UltraGridColumn268 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim UltraGridColumn269 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherID")
        Dim UltraGridColumn270 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subject")
        Dim UltraGridColumn271 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Remission")
        Dim UltraGridColumn272 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupMemberID")
        Dim UltraGridColumn273 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate")
        Dim UltraGridColumn274 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingType")
        Dim UltraGridColumn275 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceGroup")
        Dim UltraGridColumn276 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OnlineApplicationLineID")
        Dim UltraGridColumn277 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn278 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingType")
        Dim UltraGridColumn279 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroup")
        Dim UltraGridColumn280 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroupMember")
        Dim UltraGridColumn281 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPayslip")
        Dim UltraGridColumn282 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceGroup")
        Dim UltraGridColumn283 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn284 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn285 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn286 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemission")
        Dim UltraGridColumn287 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubject")
        Dim UltraGridColumn288 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationLine")
        Dim UltraGridColumn289 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand13 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblOnlineApplicationAddOns", 8)
        Dim UltraGridColumn290 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OnlineApplicationAddOnID")
        Dim UltraGridColumn291 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OnlineApplicationLineID")
        Dim UltraGridColumn292 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventAddOnID")
        Dim UltraGridColumn293 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventAddOn")
        Dim UltraGridColumn294 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationLine")
        Dim UltraGridColumn295 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand14 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblPupilWaitingLists", 8)
        Dim UltraGridColumn296 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherName")
        Dim UltraGridColumn297 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilFirstName")
        Dim UltraGridColumn298 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilLastName")
        Dim UltraGridColumn299 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerName")
        Dim UltraGridColumn300 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueDsc")
        Dim UltraGridColumn301 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilWaitingID")
        Dim UltraGridColumn302 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn303 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn304 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceSource")
        Dim UltraGridColumn305 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ApplicationDate")
        Dim UltraGridColumn306 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn307 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn308 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentType")
        Dim UltraGridColumn309 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChequeNo")
        Dim UltraGridColumn310 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentNotes")
        Dim UltraGridColumn311 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidWithApplication")
        Dim UltraGridColumn312 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayslipTransID")
        Dim UltraGridColumn313 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayslipLineNo")
        Dim UltraGridColumn314 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim UltraGridColumn315 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Activity")
        Dim UltraGridColumn316 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherID")
        Dim UltraGridColumn317 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subject")
        Dim UltraGridColumn318 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Remission")
        Dim UltraGridColumn319 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilTuitionID")
        Dim UltraGridColumn320 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate")
        Dim UltraGridColumn321 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingType")
        Dim UltraGridColumn322 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceGroup")
        Dim UltraGridColumn323 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherLetterSentDate")
        Dim UltraGridColumn324 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AdmissionStatus")
        Dim UltraGridColumn325 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subsidy")
        Dim UltraGridColumn326 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Assessment")
        Dim UltraGridColumn327 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OnlineApplicationLineID")
        Dim UltraGridColumn328 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivity")
        Dim UltraGridColumn329 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn330 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblAssessment")
        Dim UltraGridColumn331 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingType")
        Dim UltraGridColumn332 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn333 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilTuition")
        Dim UltraGridColumn334 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceGroup")
        Dim UltraGridColumn335 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubsidy")
        Dim UltraGridColumn336 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn337 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn338 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn339 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemission")
        Dim UltraGridColumn340 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubject")
        Dim UltraGridColumn341 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationLine")
        Dim UltraGridColumn342 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(888401766)
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(1617274547)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraGridBand15 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblEventGroupBooking", -1)
        Dim UltraGridColumn343 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SchoolName")
        Dim UltraGridColumn344 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactName")
        Dim UltraGridColumn345 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventGroupBookingID")
        Dim UltraGridColumn346 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventSchedule")
        Dim UltraGridColumn347 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SchoolID")
        Dim UltraGridColumn348 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn349 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NoOfPupils")
        Dim UltraGridColumn350 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn351 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NoAttended")
        Dim UltraGridColumn352 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FSM")
        Dim UltraGridColumn353 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventSchedule")
        Dim UltraGridColumn354 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSchool")
        Dim UltraGridColumn355 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn356 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand16 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblEventDelegate", -1)
        Dim UltraGridColumn357 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebtorName")
        Dim UltraGridColumn358 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilName")
        Dim UltraGridColumn359 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FSM")
        Dim UltraGridColumn360 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventDelegate")
        Dim UltraGridColumn361 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn362 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventSchedule")
        Dim UltraGridColumn363 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Payer")
        Dim UltraGridColumn364 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventInterestSource")
        Dim UltraGridColumn365 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OtherInterestSource")
        Dim UltraGridColumn366 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DietaryNeeds")
        Dim UltraGridColumn367 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SpecialRequirements")
        Dim UltraGridColumn368 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn369 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceTransID")
        Dim UltraGridColumn370 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Charge")
        Dim UltraGridColumn371 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OnlineApplicationLineID")
        Dim UltraGridColumn372 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Attended")
        Dim UltraGridColumn373 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoice")
        Dim UltraGridColumn374 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventInterestSource")
        Dim UltraGridColumn375 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventDelegateAddOns")
        Dim UltraGridColumn376 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventSchedule")
        Dim UltraGridColumn377 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn378 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn379 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationLine")
        Dim UltraGridColumn380 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand17 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblEventDelegateAddOns", 0)
        Dim UltraGridColumn381 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddOnDsc")
        Dim UltraGridColumn382 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventDelegateAddOnID")
        Dim UltraGridColumn383 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventDelegate")
        Dim UltraGridColumn384 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EventAddOnID")
        Dim UltraGridColumn385 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Price")
        Dim UltraGridColumn386 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn387 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventAddOn")
        Dim UltraGridColumn388 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblEventDelegate")
        Dim UltraGridColumn389 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Schedules")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Schedules")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewSchedule")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveSchedule")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Teachers")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewTeacher")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveTeacher")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("AddOns")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewAddOn")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAddOn")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Delegates")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewDelegate")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditDelegate")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveDelegate")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewAddOnDelegate")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAddOnDelegate")
        Dim RibbonGroup5 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("GroupBookings")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGroupBooking")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditGroupBooking")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveGroupBooking")
        Dim RibbonGroup6 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Communicate")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DelegatesText")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DelegatesEmail")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TeachersText")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TeachersEmail")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewSchedule")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveSchedule")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewTeacher")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveTeacher")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewDelegate")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveDelegate")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewAddOn")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAddOn")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewAddOnDelegate")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAddOnDelegate")
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGroupBooking")
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveGroupBooking")
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditDelegate")
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DelegatesText")
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DelegatesEmail")
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TeachersText")
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TeachersEmail")
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditGroupBooking")
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxCentre = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCancelReason = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxPayScale = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxTaskResult = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TortenixExams_Fill_Panel = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgEventSchedules = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.TblEventScheduleBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.dgGroupBookings = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.tblEventGroupBookingBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.dgEventDelegates = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.tblEventDelegateBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblAttended = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDelegateCnt = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMax = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMin = New Infragistics.Win.Misc.UltraLabel()
        Me._TortenixExams_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbEventSchedules = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixExams_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixExams_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixExams_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCancelReason, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPayScale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTaskResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TortenixExams_Fill_Panel.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgEventSchedules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TblEventScheduleBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.dgGroupBookings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tblEventGroupBookingBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgEventDelegates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tblEventDelegateBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbEventSchedules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxCentre
        '
        Me.cbxCentre.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxCentre.Location = New System.Drawing.Point(355, 143)
        Me.cbxCentre.MaxDropDownItems = 15
        Me.cbxCentre.Name = "cbxCentre"
        Me.cbxCentre.Size = New System.Drawing.Size(148, 22)
        Me.cbxCentre.TabIndex = 7
        Me.cbxCentre.Visible = False
        '
        'cbxCancelReason
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxCancelReason.DisplayLayout.Appearance = Appearance1
        Me.cbxCancelReason.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxCancelReason.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance5.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCancelReason.DisplayLayout.GroupByBox.Appearance = Appearance5
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCancelReason.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance2
        Me.cbxCancelReason.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance3.BackColor2 = System.Drawing.SystemColors.Control
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCancelReason.DisplayLayout.GroupByBox.PromptAppearance = Appearance3
        Me.cbxCancelReason.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxCancelReason.DisplayLayout.MaxRowScrollRegions = 1
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxCancelReason.DisplayLayout.Override.ActiveCellAppearance = Appearance4
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxCancelReason.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.cbxCancelReason.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxCancelReason.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Me.cbxCancelReason.DisplayLayout.Override.CardAreaAppearance = Appearance11
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxCancelReason.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxCancelReason.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxCancelReason.DisplayLayout.Override.CellPadding = 0
        Appearance12.BackColor = System.Drawing.SystemColors.Control
        Appearance12.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance12.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance12.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCancelReason.DisplayLayout.Override.GroupByRowAppearance = Appearance12
        Appearance13.TextHAlignAsString = "Left"
        Me.cbxCancelReason.DisplayLayout.Override.HeaderAppearance = Appearance13
        Me.cbxCancelReason.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxCancelReason.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Me.cbxCancelReason.DisplayLayout.Override.RowAppearance = Appearance9
        Me.cbxCancelReason.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance10.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxCancelReason.DisplayLayout.Override.TemplateAddRowAppearance = Appearance10
        Me.cbxCancelReason.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxCancelReason.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxCancelReason.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxCancelReason.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxCancelReason.Location = New System.Drawing.Point(233, 143)
        Me.cbxCancelReason.MaxDropDownItems = 15
        Me.cbxCancelReason.Name = "cbxCancelReason"
        Me.cbxCancelReason.Size = New System.Drawing.Size(100, 22)
        Me.cbxCancelReason.TabIndex = 8
        Me.cbxCancelReason.Visible = False
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Location = New System.Drawing.Point(54, 143)
        Me.cbxTeacher.MaxDropDownItems = 15
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(148, 22)
        Me.cbxTeacher.TabIndex = 6
        Me.cbxTeacher.Visible = False
        '
        'cbxPayScale
        '
        Me.cbxPayScale.Location = New System.Drawing.Point(185, 171)
        Me.cbxPayScale.MaxDropDownItems = 15
        Me.cbxPayScale.Name = "cbxPayScale"
        Me.cbxPayScale.Size = New System.Drawing.Size(148, 22)
        Me.cbxPayScale.TabIndex = 9
        Me.cbxPayScale.Visible = False
        '
        'cbxTaskResult
        '
        Me.cbxTaskResult.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxTaskResult.Location = New System.Drawing.Point(355, 185)
        Me.cbxTaskResult.MaxDropDownItems = 15
        Me.cbxTaskResult.Name = "cbxTaskResult"
        Me.cbxTaskResult.Size = New System.Drawing.Size(148, 22)
        Me.cbxTaskResult.TabIndex = 10
        Me.cbxTaskResult.Visible = False
        '
        'TortenixExams_Fill_Panel
        '
        Me.TortenixExams_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.TortenixExams_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TortenixExams_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixExams_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.TortenixExams_Fill_Panel.Name = "TortenixExams_Fill_Panel"
        Me.TortenixExams_Fill_Panel.Size = New System.Drawing.Size(1255, 455)
        Me.TortenixExams_Fill_Panel.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxTaskResult)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxPayScale)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxCancelReason)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxTeacher)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxCentre)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgEventSchedules)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1255, 455)
        Me.SplitContainer1.SplitterDistance = 719
        Me.SplitContainer1.TabIndex = 8
        '
        'dgEventSchedules
        '
        Me.dgEventSchedules.DataSource = Me.TblEventScheduleBindingSource
        Me.dgEventSchedules.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.Caption = "Venue Name"
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn1.Width = 183
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.Header.Caption = "Min"
        UltraGridColumn5.Header.VisiblePosition = 8
        UltraGridColumn5.InvalidValueBehavior = Infragistics.Win.UltraWinGrid.InvalidValueBehavior.RetainValueAndFocus
        UltraGridColumn5.Nullable = Infragistics.Win.UltraWinGrid.Nullable.Disallow
        UltraGridColumn5.Width = 96
        UltraGridColumn6.Header.Caption = "Max"
        UltraGridColumn6.Header.VisiblePosition = 9
        UltraGridColumn6.InvalidValueBehavior = Infragistics.Win.UltraWinGrid.InvalidValueBehavior.RetainValueAndFocus
        UltraGridColumn6.Nullable = Infragistics.Win.UltraWinGrid.Nullable.Disallow
        UltraGridColumn6.Width = 76
        UltraGridColumn7.EditorComponent = Me.cbxCentre
        UltraGridColumn7.Header.Caption = "Venue"
        UltraGridColumn7.Header.VisiblePosition = 4
        UltraGridColumn7.InvalidValueBehavior = Infragistics.Win.UltraWinGrid.InvalidValueBehavior.RetainValueAndFocus
        UltraGridColumn7.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        UltraGridColumn7.Width = 200
        UltraGridColumn8.Header.VisiblePosition = 10
        UltraGridColumn8.InvalidValueBehavior = Infragistics.Win.UltraWinGrid.InvalidValueBehavior.RetainValueAndFocus
        UltraGridColumn8.Nullable = Infragistics.Win.UltraWinGrid.Nullable.Disallow
        UltraGridColumn8.Width = 73
        UltraGridColumn9.Format = "c"
        UltraGridColumn9.Header.Caption = "Price"
        UltraGridColumn9.Header.VisiblePosition = 11
        UltraGridColumn9.InvalidValueBehavior = Infragistics.Win.UltraWinGrid.InvalidValueBehavior.RetainValueAndFocus
        UltraGridColumn9.Nullable = Infragistics.Win.UltraWinGrid.Nullable.Disallow
        UltraGridColumn9.Width = 92
        UltraGridColumn10.Header.VisiblePosition = 12
        UltraGridColumn10.Hidden = True
        UltraGridColumn11.Header.VisiblePosition = 14
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.Header.VisiblePosition = 16
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.Header.VisiblePosition = 18
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.Header.Caption = "Start Date"
        UltraGridColumn14.Header.VisiblePosition = 5
        UltraGridColumn14.InvalidValueBehavior = Infragistics.Win.UltraWinGrid.InvalidValueBehavior.RetainValueAndFocus
        UltraGridColumn14.Nullable = Infragistics.Win.UltraWinGrid.Nullable.Disallow
        UltraGridColumn14.Width = 181
        UltraGridColumn15.Format = "HH:mm"
        UltraGridColumn15.Header.Caption = "Start"
        UltraGridColumn15.Header.VisiblePosition = 6
        UltraGridColumn15.InvalidValueBehavior = Infragistics.Win.UltraWinGrid.InvalidValueBehavior.RetainValueAndFocus
        UltraGridColumn15.Nullable = Infragistics.Win.UltraWinGrid.Nullable.Disallow
        UltraGridColumn15.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.TimeSpan
        UltraGridColumn15.Width = 117
        UltraGridColumn16.Format = "HH:mm"
        UltraGridColumn16.Header.Caption = "Finish"
        UltraGridColumn16.Header.VisiblePosition = 7
        UltraGridColumn16.InvalidValueBehavior = Infragistics.Win.UltraWinGrid.InvalidValueBehavior.RetainValueAndFocus
        UltraGridColumn16.Nullable = Infragistics.Win.UltraWinGrid.Nullable.Disallow
        UltraGridColumn16.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.TimeSpan
        UltraGridColumn16.Width = 96
        UltraGridColumn17.Header.VisiblePosition = 19
        UltraGridColumn17.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        UltraGridColumn18.EditorComponent = Me.cbxCancelReason
        UltraGridColumn18.Header.Caption = "Cancel Reason"
        UltraGridColumn18.Header.VisiblePosition = 21
        UltraGridColumn18.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        UltraGridColumn19.Format = "c"
        UltraGridColumn19.Header.Caption = "Additional Cost"
        UltraGridColumn19.Header.VisiblePosition = 13
        UltraGridColumn20.Header.Caption = "Access Spaces"
        UltraGridColumn20.Header.VisiblePosition = 15
        UltraGridColumn21.Format = "c"
        UltraGridColumn21.Header.Caption = "Access Cost"
        UltraGridColumn21.Header.VisiblePosition = 17
        UltraGridColumn22.Header.VisiblePosition = 22
        UltraGridColumn23.Header.VisiblePosition = 23
        UltraGridColumn23.Hidden = True
        UltraGridColumn24.Header.VisiblePosition = 30
        UltraGridColumn25.Header.Caption = "Cancel Reason"
        UltraGridColumn25.Header.VisiblePosition = 25
        UltraGridColumn25.Hidden = True
        UltraGridColumn26.Header.VisiblePosition = 26
        UltraGridColumn27.Header.VisiblePosition = 28
        UltraGridColumn28.Header.VisiblePosition = 27
        UltraGridColumn29.Header.VisiblePosition = 20
        UltraGridColumn29.Hidden = True
        UltraGridColumn30.Header.VisiblePosition = 29
        UltraGridColumn31.Header.VisiblePosition = 24
        UltraGridColumn31.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31})
        UltraGridColumn32.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn32.Header.Caption = "Purchased"
        UltraGridColumn32.Header.VisiblePosition = 8
        UltraGridColumn33.Header.VisiblePosition = 0
        UltraGridColumn33.Hidden = True
        UltraGridColumn34.Header.VisiblePosition = 1
        UltraGridColumn34.Hidden = True
        UltraGridColumn35.Header.Caption = "Add On"
        UltraGridColumn35.Header.VisiblePosition = 2
        UltraGridColumn35.Width = 181
        UltraGridColumn36.Format = "c"
        UltraGridColumn36.Header.VisiblePosition = 3
        UltraGridColumn36.Width = 181
        UltraGridColumn37.Header.VisiblePosition = 4
        UltraGridColumn37.Width = 117
        UltraGridColumn38.Header.Caption = "No Available"
        UltraGridColumn38.Header.VisiblePosition = 6
        UltraGridColumn39.Header.VisiblePosition = 9
        UltraGridColumn40.Header.VisiblePosition = 10
        UltraGridColumn41.Header.VisiblePosition = 5
        UltraGridColumn41.Hidden = True
        UltraGridColumn42.Header.VisiblePosition = 7
        UltraGridColumn42.Hidden = True
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42})
        UltraGridColumn43.Header.VisiblePosition = 0
        UltraGridColumn44.Header.VisiblePosition = 1
        UltraGridColumn45.Header.VisiblePosition = 2
        UltraGridColumn46.Header.VisiblePosition = 3
        UltraGridColumn47.Header.VisiblePosition = 4
        UltraGridColumn48.Header.VisiblePosition = 5
        UltraGridColumn49.Header.VisiblePosition = 6
        UltraGridColumn50.Header.VisiblePosition = 7
        UltraGridColumn51.Header.VisiblePosition = 8
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51})
        UltraGridBand3.Hidden = True
        UltraGridColumn52.Header.VisiblePosition = 0
        UltraGridColumn53.Header.VisiblePosition = 1
        UltraGridColumn54.Header.VisiblePosition = 2
        UltraGridColumn55.Header.VisiblePosition = 3
        UltraGridColumn56.Header.VisiblePosition = 4
        UltraGridColumn57.Header.VisiblePosition = 5
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn52, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn56, UltraGridColumn57})
        UltraGridBand4.Hidden = True
        UltraGridColumn58.Header.VisiblePosition = 0
        UltraGridColumn59.Header.VisiblePosition = 2
        UltraGridColumn60.Header.VisiblePosition = 3
        UltraGridColumn61.Header.VisiblePosition = 1
        UltraGridColumn62.Header.VisiblePosition = 4
        UltraGridColumn63.Header.VisiblePosition = 5
        UltraGridColumn64.Header.VisiblePosition = 6
        UltraGridColumn65.Header.VisiblePosition = 7
        UltraGridColumn66.Header.VisiblePosition = 8
        UltraGridColumn66.Hidden = True
        UltraGridColumn67.Header.VisiblePosition = 9
        UltraGridColumn68.Header.VisiblePosition = 10
        UltraGridColumn69.Header.VisiblePosition = 11
        UltraGridColumn70.Header.VisiblePosition = 12
        UltraGridColumn70.Hidden = True
        UltraGridColumn71.Header.VisiblePosition = 14
        UltraGridColumn72.Header.VisiblePosition = 17
        UltraGridColumn72.Hidden = True
        UltraGridColumn73.Header.VisiblePosition = 15
        UltraGridColumn74.Header.VisiblePosition = 20
        UltraGridColumn74.Hidden = True
        UltraGridColumn75.Header.VisiblePosition = 16
        UltraGridColumn75.Hidden = True
        UltraGridColumn76.Header.VisiblePosition = 23
        UltraGridColumn77.Header.VisiblePosition = 18
        UltraGridColumn77.Hidden = True
        UltraGridColumn78.Header.VisiblePosition = 22
        UltraGridColumn78.Hidden = True
        UltraGridColumn79.Header.VisiblePosition = 13
        UltraGridColumn79.Hidden = True
        UltraGridColumn80.Header.VisiblePosition = 21
        UltraGridColumn80.Hidden = True
        UltraGridColumn81.Header.VisiblePosition = 19
        UltraGridColumn81.Hidden = True
        UltraGridBand5.Columns.AddRange(New Object() {UltraGridColumn58, UltraGridColumn59, UltraGridColumn60, UltraGridColumn61, UltraGridColumn62, UltraGridColumn63, UltraGridColumn64, UltraGridColumn65, UltraGridColumn66, UltraGridColumn67, UltraGridColumn68, UltraGridColumn69, UltraGridColumn70, UltraGridColumn71, UltraGridColumn72, UltraGridColumn73, UltraGridColumn74, UltraGridColumn75, UltraGridColumn76, UltraGridColumn77, UltraGridColumn78, UltraGridColumn79, UltraGridColumn80, UltraGridColumn81})
        UltraGridBand5.Hidden = True
        UltraGridColumn82.Header.VisiblePosition = 0
        UltraGridColumn83.Header.VisiblePosition = 1
        UltraGridColumn84.Header.VisiblePosition = 2
        UltraGridColumn85.Header.VisiblePosition = 3
        UltraGridColumn86.Header.VisiblePosition = 4
        UltraGridColumn87.Header.VisiblePosition = 5
        UltraGridColumn88.Header.VisiblePosition = 6
        UltraGridColumn89.Header.VisiblePosition = 7
        UltraGridColumn90.Header.VisiblePosition = 8
        UltraGridBand6.Columns.AddRange(New Object() {UltraGridColumn82, UltraGridColumn83, UltraGridColumn84, UltraGridColumn85, UltraGridColumn86, UltraGridColumn87, UltraGridColumn88, UltraGridColumn89, UltraGridColumn90})
        UltraGridBand6.Hidden = True
        UltraGridColumn91.Header.VisiblePosition = 0
        UltraGridColumn92.Header.VisiblePosition = 2
        UltraGridColumn93.Header.VisiblePosition = 1
        UltraGridColumn94.Header.VisiblePosition = 3
        UltraGridColumn95.Header.VisiblePosition = 4
        UltraGridColumn96.Header.VisiblePosition = 5
        UltraGridColumn97.Header.VisiblePosition = 6
        UltraGridColumn98.Header.VisiblePosition = 7
        UltraGridColumn99.Header.VisiblePosition = 8
        UltraGridColumn100.Header.VisiblePosition = 9
        UltraGridColumn101.Header.VisiblePosition = 11
        UltraGridColumn102.Header.VisiblePosition = 12
        UltraGridColumn103.Header.VisiblePosition = 10
        UltraGridColumn104.Header.VisiblePosition = 13
        UltraGridBand7.Columns.AddRange(New Object() {UltraGridColumn91, UltraGridColumn92, UltraGridColumn93, UltraGridColumn94, UltraGridColumn95, UltraGridColumn96, UltraGridColumn97, UltraGridColumn98, UltraGridColumn99, UltraGridColumn100, UltraGridColumn101, UltraGridColumn102, UltraGridColumn103, UltraGridColumn104})
        UltraGridBand7.Hidden = True
        UltraGridColumn105.Header.Caption = "Teacher Name"
        UltraGridColumn105.Header.VisiblePosition = 0
        UltraGridColumn105.Hidden = True
        UltraGridColumn105.Width = 164
        UltraGridColumn106.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn106.Header.Caption = "Faculty"
        UltraGridColumn106.Header.VisiblePosition = 5
        UltraGridColumn106.Width = 117
        UltraGridColumn107.Header.VisiblePosition = 1
        UltraGridColumn107.Hidden = True
        UltraGridColumn107.Width = 79
        UltraGridColumn108.Header.VisiblePosition = 2
        UltraGridColumn108.Hidden = True
        UltraGridColumn108.Width = 105
        UltraGridColumn109.EditorComponent = Me.cbxTeacher
        UltraGridColumn109.Header.Caption = "Teacher"
        UltraGridColumn109.Header.VisiblePosition = 3
        UltraGridColumn109.Width = 181
        UltraGridColumn110.Header.Caption = "Payment Type"
        UltraGridColumn110.Header.VisiblePosition = 10
        UltraGridColumn110.Width = 92
        UltraGridColumn111.Header.Caption = "Pay Scale Point"
        UltraGridColumn111.Header.VisiblePosition = 12
        UltraGridColumn111.Width = 93
        UltraGridColumn112.Header.Caption = "Adhoc Payment"
        UltraGridColumn112.Header.VisiblePosition = 14
        UltraGridColumn112.Width = 92
        UltraGridColumn113.EditorComponent = Me.cbxPayScale
        UltraGridColumn113.Header.Caption = "Pay Scale"
        UltraGridColumn113.Header.VisiblePosition = 11
        UltraGridColumn113.Width = 92
        UltraGridColumn114.Header.VisiblePosition = 13
        UltraGridColumn114.Hidden = True
        UltraGridColumn114.Width = 80
        UltraGridColumn115.Header.Caption = "Lead Teacher"
        UltraGridColumn115.Header.VisiblePosition = 6
        UltraGridColumn115.Width = 96
        UltraGridColumn116.Header.Caption = "Show Online"
        UltraGridColumn116.Header.VisiblePosition = 7
        UltraGridColumn116.Width = 96
        UltraGridColumn117.Header.VisiblePosition = 4
        UltraGridColumn118.Header.VisiblePosition = 9
        UltraGridColumn119.EditorComponent = Me.cbxTaskResult
        UltraGridColumn119.Header.Caption = "Task Result"
        UltraGridColumn119.Header.VisiblePosition = 8
        UltraGridColumn120.Header.VisiblePosition = 15
        UltraGridColumn120.Hidden = True
        UltraGridColumn121.Header.VisiblePosition = 17
        UltraGridColumn121.Hidden = True
        UltraGridColumn122.Header.VisiblePosition = 16
        UltraGridColumn122.Hidden = True
        UltraGridColumn123.Header.VisiblePosition = 18
        UltraGridColumn123.Hidden = True
        UltraGridBand8.Columns.AddRange(New Object() {UltraGridColumn105, UltraGridColumn106, UltraGridColumn107, UltraGridColumn108, UltraGridColumn109, UltraGridColumn110, UltraGridColumn111, UltraGridColumn112, UltraGridColumn113, UltraGridColumn114, UltraGridColumn115, UltraGridColumn116, UltraGridColumn117, UltraGridColumn118, UltraGridColumn119, UltraGridColumn120, UltraGridColumn121, UltraGridColumn122, UltraGridColumn123})
        UltraGridColumn124.Header.VisiblePosition = 0
        UltraGridColumn125.Header.VisiblePosition = 1
        UltraGridColumn126.Header.VisiblePosition = 2
        UltraGridColumn127.Header.VisiblePosition = 3
        UltraGridColumn128.Header.VisiblePosition = 4
        UltraGridColumn129.Header.VisiblePosition = 5
        UltraGridColumn130.Header.VisiblePosition = 6
        UltraGridColumn131.Header.VisiblePosition = 7
        UltraGridColumn132.Header.VisiblePosition = 8
        UltraGridColumn133.Header.VisiblePosition = 9
        UltraGridColumn134.Header.VisiblePosition = 10
        UltraGridColumn135.Header.VisiblePosition = 11
        UltraGridColumn136.Header.VisiblePosition = 12
        UltraGridColumn137.Header.VisiblePosition = 13
        UltraGridColumn138.Header.VisiblePosition = 14
        UltraGridColumn139.Header.VisiblePosition = 15
        UltraGridColumn140.Header.VisiblePosition = 16
        UltraGridColumn141.Header.VisiblePosition = 17
        UltraGridColumn142.Header.VisiblePosition = 18
        UltraGridColumn143.Header.VisiblePosition = 19
        UltraGridColumn144.Header.VisiblePosition = 20
        UltraGridColumn145.Header.VisiblePosition = 21
        UltraGridColumn146.Header.VisiblePosition = 22
        UltraGridColumn147.Header.VisiblePosition = 23
        UltraGridColumn148.Header.VisiblePosition = 24
        UltraGridColumn149.Header.VisiblePosition = 25
        UltraGridColumn150.Header.VisiblePosition = 26
        UltraGridColumn151.Header.VisiblePosition = 27
        UltraGridColumn152.Header.VisiblePosition = 28
        UltraGridColumn153.Header.VisiblePosition = 29
        UltraGridColumn154.Header.VisiblePosition = 30
        UltraGridColumn155.Header.VisiblePosition = 31
        UltraGridColumn156.Header.VisiblePosition = 32
        UltraGridColumn157.Header.VisiblePosition = 33
        UltraGridColumn158.Header.VisiblePosition = 34
        UltraGridColumn159.Header.VisiblePosition = 35
        UltraGridColumn160.Header.VisiblePosition = 36
        UltraGridColumn161.Header.VisiblePosition = 37
        UltraGridColumn162.Header.VisiblePosition = 38
        UltraGridColumn163.Header.VisiblePosition = 39
        UltraGridColumn164.Header.VisiblePosition = 40
        UltraGridColumn165.Header.VisiblePosition = 41
        UltraGridColumn166.Header.VisiblePosition = 42
        UltraGridColumn167.Header.VisiblePosition = 43
        UltraGridColumn168.Header.VisiblePosition = 44
        UltraGridColumn169.Header.VisiblePosition = 45
        UltraGridColumn170.Header.VisiblePosition = 46
        UltraGridColumn171.Header.VisiblePosition = 47
        UltraGridColumn172.Header.VisiblePosition = 48
        UltraGridColumn173.Header.VisiblePosition = 49
        UltraGridColumn174.Header.VisiblePosition = 50
        UltraGridColumn175.Header.VisiblePosition = 51
        UltraGridColumn176.Header.VisiblePosition = 52
        UltraGridColumn177.Header.VisiblePosition = 53
        UltraGridColumn178.Header.VisiblePosition = 54
        UltraGridColumn179.Header.VisiblePosition = 55
        UltraGridColumn180.Header.VisiblePosition = 56
        UltraGridColumn181.Header.VisiblePosition = 57
        UltraGridColumn182.Header.VisiblePosition = 58
        UltraGridColumn183.Header.VisiblePosition = 59
        UltraGridColumn184.Header.VisiblePosition = 60
        UltraGridColumn185.Header.VisiblePosition = 61
        UltraGridColumn186.Header.VisiblePosition = 62
        UltraGridColumn187.Header.VisiblePosition = 63
        UltraGridColumn188.Header.VisiblePosition = 64
        UltraGridColumn189.Header.VisiblePosition = 65
        UltraGridColumn190.Header.VisiblePosition = 66
        UltraGridColumn191.Header.VisiblePosition = 67
        UltraGridColumn192.Header.VisiblePosition = 68
        UltraGridColumn193.Header.VisiblePosition = 69
        UltraGridColumn194.Header.VisiblePosition = 70
        UltraGridColumn195.Header.VisiblePosition = 72
        UltraGridColumn196.Header.VisiblePosition = 73
        UltraGridColumn197.Header.VisiblePosition = 74
        UltraGridColumn198.Header.VisiblePosition = 75
        UltraGridColumn199.Header.VisiblePosition = 76
        UltraGridColumn200.Header.VisiblePosition = 71
        UltraGridColumn201.Header.VisiblePosition = 77
        UltraGridColumn202.Header.VisiblePosition = 79
        UltraGridColumn203.Header.VisiblePosition = 78
        UltraGridColumn204.Header.VisiblePosition = 80
        UltraGridColumn205.Header.VisiblePosition = 91
        UltraGridColumn206.Header.VisiblePosition = 89
        UltraGridColumn207.Header.VisiblePosition = 81
        UltraGridColumn208.Header.VisiblePosition = 93
        UltraGridColumn209.Header.VisiblePosition = 82
        UltraGridColumn210.Header.VisiblePosition = 83
        UltraGridColumn211.Header.VisiblePosition = 92
        UltraGridColumn212.Header.VisiblePosition = 84
        UltraGridColumn213.Header.VisiblePosition = 85
        UltraGridColumn214.Header.VisiblePosition = 86
        UltraGridColumn215.Header.VisiblePosition = 90
        UltraGridColumn216.Header.VisiblePosition = 87
        UltraGridColumn217.Header.VisiblePosition = 94
        UltraGridColumn218.Header.VisiblePosition = 88
        UltraGridBand9.Columns.AddRange(New Object() {UltraGridColumn124, UltraGridColumn125, UltraGridColumn126, UltraGridColumn127, UltraGridColumn128, UltraGridColumn129, UltraGridColumn130, UltraGridColumn131, UltraGridColumn132, UltraGridColumn133, UltraGridColumn134, UltraGridColumn135, UltraGridColumn136, UltraGridColumn137, UltraGridColumn138, UltraGridColumn139, UltraGridColumn140, UltraGridColumn141, UltraGridColumn142, UltraGridColumn143, UltraGridColumn144, UltraGridColumn145, UltraGridColumn146, UltraGridColumn147, UltraGridColumn148, UltraGridColumn149, UltraGridColumn150, UltraGridColumn151, UltraGridColumn152, UltraGridColumn153, UltraGridColumn154, UltraGridColumn155, UltraGridColumn156, UltraGridColumn157, UltraGridColumn158, UltraGridColumn159, UltraGridColumn160, UltraGridColumn161, UltraGridColumn162, UltraGridColumn163, UltraGridColumn164, UltraGridColumn165, UltraGridColumn166, UltraGridColumn167, UltraGridColumn168, UltraGridColumn169, UltraGridColumn170, UltraGridColumn171, UltraGridColumn172, UltraGridColumn173, UltraGridColumn174, UltraGridColumn175, UltraGridColumn176, UltraGridColumn177, UltraGridColumn178, UltraGridColumn179, UltraGridColumn180, UltraGridColumn181, UltraGridColumn182, UltraGridColumn183, UltraGridColumn184, UltraGridColumn185, UltraGridColumn186, UltraGridColumn187, UltraGridColumn188, UltraGridColumn189, UltraGridColumn190, UltraGridColumn191, UltraGridColumn192, UltraGridColumn193, UltraGridColumn194, UltraGridColumn195, UltraGridColumn196, UltraGridColumn197, UltraGridColumn198, UltraGridColumn199, UltraGridColumn200, UltraGridColumn201, UltraGridColumn202, UltraGridColumn203, UltraGridColumn204, UltraGridColumn205, UltraGridColumn206, UltraGridColumn207, UltraGridColumn208, UltraGridColumn209, UltraGridColumn210, UltraGridColumn211, UltraGridColumn212, UltraGridColumn213, UltraGridColumn214, UltraGridColumn215, UltraGridColumn216, UltraGridColumn217, UltraGridColumn218})
        UltraGridBand9.Hidden = True
        UltraGridColumn219.Header.VisiblePosition = 0
        UltraGridColumn220.Header.VisiblePosition = 1
        UltraGridColumn221.Header.VisiblePosition = 2
        UltraGridColumn222.Header.VisiblePosition = 3
        UltraGridColumn223.Header.VisiblePosition = 4
        UltraGridColumn224.Header.VisiblePosition = 5
        UltraGridColumn225.Header.VisiblePosition = 6
        UltraGridColumn226.Header.VisiblePosition = 7
        UltraGridColumn227.Header.VisiblePosition = 8
        UltraGridColumn228.Header.VisiblePosition = 9
        UltraGridColumn229.Header.VisiblePosition = 10
        UltraGridColumn230.Header.VisiblePosition = 11
        UltraGridColumn231.Header.VisiblePosition = 12
        UltraGridColumn232.Header.VisiblePosition = 13
        UltraGridColumn233.Header.VisiblePosition = 14
        UltraGridColumn234.Header.VisiblePosition = 15
        UltraGridColumn235.Header.VisiblePosition = 17
        UltraGridColumn236.Header.VisiblePosition = 18
        UltraGridColumn237.Header.VisiblePosition = 23
        UltraGridColumn238.Header.VisiblePosition = 19
        UltraGridColumn239.Header.VisiblePosition = 21
        UltraGridColumn240.Header.VisiblePosition = 16
        UltraGridColumn241.Header.VisiblePosition = 20
        UltraGridColumn242.Header.VisiblePosition = 22
        UltraGridBand10.Columns.AddRange(New Object() {UltraGridColumn219, UltraGridColumn220, UltraGridColumn221, UltraGridColumn222, UltraGridColumn223, UltraGridColumn224, UltraGridColumn225, UltraGridColumn226, UltraGridColumn227, UltraGridColumn228, UltraGridColumn229, UltraGridColumn230, UltraGridColumn231, UltraGridColumn232, UltraGridColumn233, UltraGridColumn234, UltraGridColumn235, UltraGridColumn236, UltraGridColumn237, UltraGridColumn238, UltraGridColumn239, UltraGridColumn240, UltraGridColumn241, UltraGridColumn242})
        UltraGridBand10.Hidden = True
        UltraGridColumn243.Header.VisiblePosition = 0
        UltraGridColumn244.Header.VisiblePosition = 1
        UltraGridColumn245.Header.VisiblePosition = 2
        UltraGridColumn246.Header.VisiblePosition = 3
        UltraGridColumn247.Header.VisiblePosition = 4
        UltraGridColumn248.Header.VisiblePosition = 5
        UltraGridColumn249.Header.VisiblePosition = 6
        UltraGridColumn250.Header.VisiblePosition = 7
        UltraGridColumn251.Header.VisiblePosition = 8
        UltraGridBand11.Columns.AddRange(New Object() {UltraGridColumn243, UltraGridColumn244, UltraGridColumn245, UltraGridColumn246, UltraGridColumn247, UltraGridColumn248, UltraGridColumn249, UltraGridColumn250, UltraGridColumn251})
        UltraGridBand11.Hidden = True
        UltraGridColumn252.Header.VisiblePosition = 0
        UltraGridColumn253.Header.VisiblePosition = 1
        UltraGridColumn254.Header.VisiblePosition = 2
        UltraGridColumn255.Header.VisiblePosition = 3
        UltraGridColumn256.Header.VisiblePosition = 4
        UltraGridColumn257.Header.VisiblePosition = 5
        UltraGridColumn258.Header.VisiblePosition = 6
        UltraGridColumn259.Header.VisiblePosition = 7
        UltraGridColumn260.Header.VisiblePosition = 8
        UltraGridColumn261.Header.VisiblePosition = 9
        UltraGridColumn262.Header.VisiblePosition = 10
        UltraGridColumn263.Header.VisiblePosition = 11
        UltraGridColumn264.Header.VisiblePosition = 12
        UltraGridColumn265.Header.VisiblePosition = 13
        UltraGridColumn266.Header.VisiblePosition = 14
        UltraGridColumn267.Header.VisiblePosition = 15
        UltraGridColumn268.Header.VisiblePosition = 16
        UltraGridColumn269.Header.VisiblePosition = 17
        UltraGridColumn270.Header.VisiblePosition = 18
        UltraGridColumn271.Header.VisiblePosition = 19
        UltraGridColumn272.Header.VisiblePosition = 20
        UltraGridColumn273.Header.VisiblePosition = 21
        UltraGridColumn274.Header.VisiblePosition = 22
        UltraGridColumn275.Header.VisiblePosition = 23
        UltraGridColumn276.Header.VisiblePosition = 24
        UltraGridColumn277.Header.VisiblePosition = 25
        UltraGridColumn278.Header.VisiblePosition = 26
        UltraGridColumn279.Header.VisiblePosition = 28
        UltraGridColumn280.Header.VisiblePosition = 29
        UltraGridColumn281.Header.VisiblePosition = 31
        UltraGridColumn282.Header.VisiblePosition = 34
        UltraGridColumn283.Header.VisiblePosition = 36
        UltraGridColumn284.Header.VisiblePosition = 32
        UltraGridColumn285.Header.VisiblePosition = 27
        UltraGridColumn286.Header.VisiblePosition = 33
        UltraGridColumn287.Header.VisiblePosition = 35
        UltraGridColumn288.Header.VisiblePosition = 30
        UltraGridColumn289.Header.VisiblePosition = 37
        UltraGridBand12.Columns.AddRange(New Object() {UltraGridColumn252, UltraGridColumn253, UltraGridColumn254, UltraGridColumn255, UltraGridColumn256, UltraGridColumn257, UltraGridColumn258, UltraGridColumn259, UltraGridColumn260, UltraGridColumn261, UltraGridColumn262, UltraGridColumn263, UltraGridColumn264, UltraGridColumn265, UltraGridColumn266, UltraGridColumn267, UltraGridColumn268, UltraGridColumn269, UltraGridColumn270, UltraGridColumn271, UltraGridColumn272, UltraGridColumn273, UltraGridColumn274, UltraGridColumn275, UltraGridColumn276, UltraGridColumn277, UltraGridColumn278, UltraGridColumn279, UltraGridColumn280, UltraGridColumn281, UltraGridColumn282, UltraGridColumn283, UltraGridColumn284, UltraGridColumn285, UltraGridColumn286, UltraGridColumn287, UltraGridColumn288, UltraGridColumn289})
        UltraGridColumn290.Header.VisiblePosition = 0
        UltraGridColumn291.Header.VisiblePosition = 1
        UltraGridColumn292.Header.VisiblePosition = 2
        UltraGridColumn293.Header.VisiblePosition = 3
        UltraGridColumn294.Header.VisiblePosition = 4
        UltraGridColumn295.Header.VisiblePosition = 5
        UltraGridBand13.Columns.AddRange(New Object() {UltraGridColumn290, UltraGridColumn291, UltraGridColumn292, UltraGridColumn293, UltraGridColumn294, UltraGridColumn295})
        UltraGridBand13.Hidden = True
        UltraGridColumn296.Header.VisiblePosition = 0
        UltraGridColumn297.Header.VisiblePosition = 1
        UltraGridColumn298.Header.VisiblePosition = 2
        UltraGridColumn299.Header.VisiblePosition = 3
        UltraGridColumn300.Header.VisiblePosition = 4
        UltraGridColumn301.Header.VisiblePosition = 5
        UltraGridColumn302.Header.VisiblePosition = 6
        UltraGridColumn303.Header.VisiblePosition = 7
        UltraGridColumn304.Header.VisiblePosition = 8
        UltraGridColumn305.Header.VisiblePosition = 9
        UltraGridColumn306.Header.VisiblePosition = 10
        UltraGridColumn307.Header.VisiblePosition = 11
        UltraGridColumn308.Header.VisiblePosition = 12
        UltraGridColumn309.Header.VisiblePosition = 13
        UltraGridColumn310.Header.VisiblePosition = 14
        UltraGridColumn311.Header.VisiblePosition = 15
        UltraGridColumn312.Header.VisiblePosition = 16
        UltraGridColumn313.Header.VisiblePosition = 17
        UltraGridColumn314.Header.VisiblePosition = 18
        UltraGridColumn315.Header.VisiblePosition = 19
        UltraGridColumn316.Header.VisiblePosition = 20
        UltraGridColumn317.Header.VisiblePosition = 21
        UltraGridColumn318.Header.VisiblePosition = 22
        UltraGridColumn319.Header.VisiblePosition = 23
        UltraGridColumn320.Header.VisiblePosition = 24
        UltraGridColumn321.Header.VisiblePosition = 25
        UltraGridColumn322.Header.VisiblePosition = 26
        UltraGridColumn323.Header.VisiblePosition = 27
        UltraGridColumn324.Header.VisiblePosition = 28
        UltraGridColumn325.Header.VisiblePosition = 29
        UltraGridColumn326.Header.VisiblePosition = 30
        UltraGridColumn327.Header.VisiblePosition = 31
        UltraGridColumn328.Header.VisiblePosition = 32
        UltraGridColumn329.Header.VisiblePosition = 33
        UltraGridColumn330.Header.VisiblePosition = 34
        UltraGridColumn331.Header.VisiblePosition = 35
        UltraGridColumn332.Header.VisiblePosition = 36
        UltraGridColumn333.Header.VisiblePosition = 40
        UltraGridColumn334.Header.VisiblePosition = 42
        UltraGridColumn335.Header.VisiblePosition = 44
        UltraGridColumn336.Header.VisiblePosition = 45
        UltraGridColumn337.Header.VisiblePosition = 39
        UltraGridColumn338.Header.VisiblePosition = 37
        UltraGridColumn339.Header.VisiblePosition = 41
        UltraGridColumn340.Header.VisiblePosition = 43
        UltraGridColumn341.Header.VisiblePosition = 38
        UltraGridColumn342.Header.VisiblePosition = 46
        UltraGridBand14.Columns.AddRange(New Object() {UltraGridColumn296, UltraGridColumn297, UltraGridColumn298, UltraGridColumn299, UltraGridColumn300, UltraGridColumn301, UltraGridColumn302, UltraGridColumn303, UltraGridColumn304, UltraGridColumn305, UltraGridColumn306, UltraGridColumn307, UltraGridColumn308, UltraGridColumn309, UltraGridColumn310, UltraGridColumn311, UltraGridColumn312, UltraGridColumn313, UltraGridColumn314, UltraGridColumn315, UltraGridColumn316, UltraGridColumn317, UltraGridColumn318, UltraGridColumn319, UltraGridColumn320, UltraGridColumn321, UltraGridColumn322, UltraGridColumn323, UltraGridColumn324, UltraGridColumn325, UltraGridColumn326, UltraGridColumn327, UltraGridColumn328, UltraGridColumn329, UltraGridColumn330, UltraGridColumn331, UltraGridColumn332, UltraGridColumn333, UltraGridColumn334, UltraGridColumn335, UltraGridColumn336, UltraGridColumn337, UltraGridColumn338, UltraGridColumn339, UltraGridColumn340, UltraGridColumn341, UltraGridColumn342})
        Me.dgEventSchedules.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgEventSchedules.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgEventSchedules.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.dgEventSchedules.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Me.dgEventSchedules.DisplayLayout.BandsSerializer.Add(UltraGridBand5)
        Me.dgEventSchedules.DisplayLayout.BandsSerializer.Add(UltraGridBand6)
        Me.dgEventSchedules.DisplayLayout.BandsSerializer.Add(UltraGridBand7)
        Me.dgEventSchedules.DisplayLayout.BandsSerializer.Add(UltraGridBand8)
        Me.dgEventSchedules.DisplayLayout.BandsSerializer.Add(UltraGridBand9)
        Me.dgEventSchedules.DisplayLayout.BandsSerializer.Add(UltraGridBand10)
        Me.dgEventSchedules.DisplayLayout.BandsSerializer.Add(UltraGridBand11)
        Me.dgEventSchedules.DisplayLayout.BandsSerializer.Add(UltraGridBand12)
        Me.dgEventSchedules.DisplayLayout.BandsSerializer.Add(UltraGridBand13)
        Me.dgEventSchedules.DisplayLayout.BandsSerializer.Add(UltraGridBand14)
        Me.dgEventSchedules.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        ValueList2.Key = "vlStatus"
        ValueListItem3.DataValue = CType(0, Byte)
        ValueListItem3.DisplayText = "Scheduled"
        ValueListItem4.DataValue = CType(1, Byte)
        ValueListItem4.DisplayText = "Cancelled"
        ValueList2.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        ValueList1.Key = "vlPaymentTypes"
        ValueListItem1.DataValue = "C"
        ValueListItem1.DisplayText = "Contract"
        ValueListItem2.DataValue = "P"
        ValueListItem2.DisplayText = "Payscale (claim)"
        ValueListItem5.DataValue = "A"
        ValueListItem5.DisplayText = "Adhoc (claim)"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem5})
        Me.dgEventSchedules.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList2, ValueList1})
        Me.dgEventSchedules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgEventSchedules.Location = New System.Drawing.Point(0, 0)
        Me.dgEventSchedules.Name = "dgEventSchedules"
        Me.dgEventSchedules.Size = New System.Drawing.Size(719, 455)
        Me.dgEventSchedules.TabIndex = 4
        '
        'TblEventScheduleBindingSource
        '
        Me.TblEventScheduleBindingSource.DataSource = GetType(Tortenix.DataObject.Models.tblEventSchedule)
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.dgGroupBookings)
        Me.SplitContainer2.Panel1.Controls.Add(Me.dgEventDelegates)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.lblAttended)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lblDelegateCnt)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lblMax)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lblMin)
        Me.SplitContainer2.Size = New System.Drawing.Size(532, 455)
        Me.SplitContainer2.SplitterDistance = 420
        Me.SplitContainer2.TabIndex = 6
        '
        'dgGroupBookings
        '
        Me.dgGroupBookings.DataSource = Me.tblEventGroupBookingBindingSource
        Me.dgGroupBookings.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn343.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn343.Header.Caption = "School"
        UltraGridColumn343.Header.VisiblePosition = 0
        UltraGridColumn344.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn344.Header.Caption = "Contact"
        UltraGridColumn344.Header.VisiblePosition = 2
        UltraGridColumn345.Header.VisiblePosition = 1
        UltraGridColumn345.Hidden = True
        UltraGridColumn346.Header.VisiblePosition = 5
        UltraGridColumn346.Hidden = True
        UltraGridColumn347.Header.VisiblePosition = 3
        UltraGridColumn347.Hidden = True
        UltraGridColumn348.Header.VisiblePosition = 4
        UltraGridColumn348.Hidden = True
        UltraGridColumn349.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn349.Header.Caption = "Number"
        UltraGridColumn349.Header.VisiblePosition = 7
        UltraGridColumn350.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn350.Header.VisiblePosition = 6
        UltraGridColumn351.Header.Caption = "Attended"
        UltraGridColumn351.Header.VisiblePosition = 8
        UltraGridColumn352.Header.VisiblePosition = 9
        UltraGridColumn352.Hidden = True
        UltraGridColumn353.Header.VisiblePosition = 11
        UltraGridColumn353.Hidden = True
        UltraGridColumn354.Header.VisiblePosition = 10
        UltraGridColumn354.Hidden = True
        UltraGridColumn355.Header.VisiblePosition = 12
        UltraGridColumn355.Hidden = True
        UltraGridColumn356.Header.VisiblePosition = 13
        UltraGridColumn356.Hidden = True
        UltraGridBand15.Columns.AddRange(New Object() {UltraGridColumn343, UltraGridColumn344, UltraGridColumn345, UltraGridColumn346, UltraGridColumn347, UltraGridColumn348, UltraGridColumn349, UltraGridColumn350, UltraGridColumn351, UltraGridColumn352, UltraGridColumn353, UltraGridColumn354, UltraGridColumn355, UltraGridColumn356})
        Me.dgGroupBookings.DisplayLayout.BandsSerializer.Add(UltraGridBand15)
        Me.dgGroupBookings.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgGroupBookings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgGroupBookings.Location = New System.Drawing.Point(0, 0)
        Me.dgGroupBookings.Name = "dgGroupBookings"
        Me.dgGroupBookings.Size = New System.Drawing.Size(532, 420)
        Me.dgGroupBookings.TabIndex = 6
        '
        'tblEventGroupBookingBindingSource
        '
        Me.tblEventGroupBookingBindingSource.DataSource = GetType(Tortenix.DataObject.Models.tblEventGroupBooking)
        '
        'dgEventDelegates
        '
        Me.dgEventDelegates.DataSource = Me.tblEventDelegateBindingSource
        Me.dgEventDelegates.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn357.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn357.Header.Caption = "Debtor"
        UltraGridColumn357.Header.VisiblePosition = 4
        UltraGridColumn357.Width = 125
        UltraGridColumn358.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn358.Header.Caption = "Pupil"
        UltraGridColumn358.Header.VisiblePosition = 1
        UltraGridColumn359.Header.VisiblePosition = 2
        UltraGridColumn359.Hidden = True
        UltraGridColumn360.Header.VisiblePosition = 0
        UltraGridColumn360.Hidden = True
        UltraGridColumn361.Header.VisiblePosition = 3
        UltraGridColumn361.Hidden = True
        UltraGridColumn362.Header.VisiblePosition = 5
        UltraGridColumn362.Hidden = True
        UltraGridColumn363.Header.VisiblePosition = 6
        UltraGridColumn363.Hidden = True
        UltraGridColumn364.Header.VisiblePosition = 7
        UltraGridColumn364.Hidden = True
        UltraGridColumn365.Header.VisiblePosition = 8
        UltraGridColumn365.Hidden = True
        UltraGridColumn366.Header.VisiblePosition = 9
        UltraGridColumn366.Hidden = True
        UltraGridColumn367.Header.VisiblePosition = 10
        UltraGridColumn367.Hidden = True
        UltraGridColumn368.Header.VisiblePosition = 11
        UltraGridColumn368.Hidden = True
        UltraGridColumn369.Header.VisiblePosition = 13
        UltraGridColumn369.Hidden = True
        UltraGridColumn370.Header.VisiblePosition = 15
        UltraGridColumn370.Hidden = True
        UltraGridColumn371.Header.VisiblePosition = 18
        UltraGridColumn371.Hidden = True
        UltraGridColumn372.Header.VisiblePosition = 16
        UltraGridColumn373.Header.VisiblePosition = 20
        UltraGridColumn373.Hidden = True
        UltraGridColumn374.Header.VisiblePosition = 14
        UltraGridColumn374.Hidden = True
        UltraGridColumn375.Header.VisiblePosition = 23
        UltraGridColumn376.Header.VisiblePosition = 17
        UltraGridColumn376.Hidden = True
        UltraGridColumn377.Header.VisiblePosition = 22
        UltraGridColumn377.Hidden = True
        UltraGridColumn378.Header.VisiblePosition = 12
        UltraGridColumn378.Hidden = True
        UltraGridColumn379.Header.VisiblePosition = 21
        UltraGridColumn379.Hidden = True
        UltraGridColumn380.Header.VisiblePosition = 19
        UltraGridColumn380.Hidden = True
        UltraGridBand16.Columns.AddRange(New Object() {UltraGridColumn357, UltraGridColumn358, UltraGridColumn359, UltraGridColumn360, UltraGridColumn361, UltraGridColumn362, UltraGridColumn363, UltraGridColumn364, UltraGridColumn365, UltraGridColumn366, UltraGridColumn367, UltraGridColumn368, UltraGridColumn369, UltraGridColumn370, UltraGridColumn371, UltraGridColumn372, UltraGridColumn373, UltraGridColumn374, UltraGridColumn375, UltraGridColumn376, UltraGridColumn377, UltraGridColumn378, UltraGridColumn379, UltraGridColumn380})
        UltraGridColumn381.Header.Caption = "Add On"
        UltraGridColumn381.Header.VisiblePosition = 0
        UltraGridColumn382.Header.VisiblePosition = 1
        UltraGridColumn382.Hidden = True
        UltraGridColumn383.Header.VisiblePosition = 2
        UltraGridColumn383.Hidden = True
        UltraGridColumn384.Header.Caption = "Add On"
        UltraGridColumn384.Header.VisiblePosition = 3
        UltraGridColumn384.Hidden = True
        UltraGridColumn385.Header.VisiblePosition = 4
        UltraGridColumn385.Hidden = True
        UltraGridColumn386.Header.VisiblePosition = 5
        UltraGridColumn386.Hidden = True
        UltraGridColumn387.Header.VisiblePosition = 6
        UltraGridColumn387.Hidden = True
        UltraGridColumn388.Header.VisiblePosition = 7
        UltraGridColumn388.Hidden = True
        UltraGridColumn389.Header.VisiblePosition = 8
        UltraGridColumn389.Hidden = True
        UltraGridBand17.Columns.AddRange(New Object() {UltraGridColumn381, UltraGridColumn382, UltraGridColumn383, UltraGridColumn384, UltraGridColumn385, UltraGridColumn386, UltraGridColumn387, UltraGridColumn388, UltraGridColumn389})
        Me.dgEventDelegates.DisplayLayout.BandsSerializer.Add(UltraGridBand16)
        Me.dgEventDelegates.DisplayLayout.BandsSerializer.Add(UltraGridBand17)
        Me.dgEventDelegates.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgEventDelegates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgEventDelegates.Location = New System.Drawing.Point(0, 0)
        Me.dgEventDelegates.Name = "dgEventDelegates"
        Me.dgEventDelegates.Size = New System.Drawing.Size(532, 420)
        Me.dgEventDelegates.TabIndex = 5
        '
        'tblEventDelegateBindingSource
        '
        Me.tblEventDelegateBindingSource.DataSource = GetType(Tortenix.DataObject.Models.tblEventDelegate)
        '
        'lblAttended
        '
        Me.lblAttended.Location = New System.Drawing.Point(138, 8)
        Me.lblAttended.Name = "lblAttended"
        Me.lblAttended.Size = New System.Drawing.Size(62, 20)
        Me.lblAttended.TabIndex = 4
        Me.lblAttended.Text = "Att:"
        '
        'lblDelegateCnt
        '
        Me.lblDelegateCnt.Location = New System.Drawing.Point(4, 8)
        Me.lblDelegateCnt.Name = "lblDelegateCnt"
        Me.lblDelegateCnt.Size = New System.Drawing.Size(131, 20)
        Me.lblDelegateCnt.TabIndex = 3
        Me.lblDelegateCnt.Text = "No of Delegates:"
        '
        'lblMax
        '
        Me.lblMax.Location = New System.Drawing.Point(281, 8)
        Me.lblMax.Name = "lblMax"
        Me.lblMax.Size = New System.Drawing.Size(59, 20)
        Me.lblMax.TabIndex = 2
        Me.lblMax.Text = "Max:"
        '
        'lblMin
        '
        Me.lblMin.Location = New System.Drawing.Point(211, 8)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(57, 20)
        Me.lblMin.TabIndex = 1
        Me.lblMin.Text = "Min:"
        '
        '_TortenixExams_Toolbars_Dock_Area_Left
        '
        Me._TortenixExams_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixExams_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixExams_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixExams_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixExams_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._TortenixExams_Toolbars_Dock_Area_Left.Name = "_TortenixExams_Toolbars_Dock_Area_Left"
        Me._TortenixExams_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 455)
        Me._TortenixExams_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbEventSchedules
        '
        'tbEventSchedules
        '
        Me.tbEventSchedules.DesignerFlags = 1
        Me.tbEventSchedules.DockWithinContainer = Me
        Me.tbEventSchedules.Office2007UICompatibility = False
        RibbonTab1.Caption = "Schedules"
        RibbonGroup1.Caption = "Schedules"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonGroup2.Caption = "Teachers"
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        RibbonGroup3.Caption = "Add Ons"
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6})
        RibbonGroup4.Caption = "Delegates"
        ButtonTool7.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool8.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool9.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool10.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool11.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11})
        RibbonGroup5.Caption = "Group Bookings"
        ButtonTool12.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool13.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool14.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool12, ButtonTool13, ButtonTool14})
        RibbonGroup6.Caption = "Communicate"
        ButtonTool15.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool16.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool17.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool18.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup6.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool15, ButtonTool16, ButtonTool17, ButtonTool18})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2, RibbonGroup3, RibbonGroup4, RibbonGroup5, RibbonGroup6})
        Me.tbEventSchedules.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbEventSchedules.Ribbon.Visible = True
        Me.tbEventSchedules.ShowFullMenusDelay = 500
        Appearance17.Image = My.Resources.Resources.New32
        ButtonTool19.SharedPropsInternal.AppearancesLarge.Appearance = Appearance17
        Appearance18.Image = My.Resources.Resources.New16
        ButtonTool19.SharedPropsInternal.AppearancesSmall.Appearance = Appearance18
        ButtonTool19.SharedPropsInternal.Caption = "New Schedule"
        Appearance20.Image = My.Resources.Resources.Delete32
        ButtonTool20.SharedPropsInternal.AppearancesLarge.Appearance = Appearance20
        Appearance21.Image = My.Resources.Resources.Delete16
        ButtonTool20.SharedPropsInternal.AppearancesSmall.Appearance = Appearance21
        ButtonTool20.SharedPropsInternal.Caption = "Remove Schedule"
        Appearance22.Image = My.Resources.Resources.New32
        ButtonTool21.SharedPropsInternal.AppearancesLarge.Appearance = Appearance22
        Appearance23.Image = My.Resources.Resources.New16
        ButtonTool21.SharedPropsInternal.AppearancesSmall.Appearance = Appearance23
        ButtonTool21.SharedPropsInternal.Caption = "New Teacher"
        Appearance24.Image = My.Resources.Resources.Delete32
        ButtonTool22.SharedPropsInternal.AppearancesLarge.Appearance = Appearance24
        Appearance25.Image = My.Resources.Resources.Delete16
        ButtonTool22.SharedPropsInternal.AppearancesSmall.Appearance = Appearance25
        ButtonTool22.SharedPropsInternal.Caption = "Remove Teacher"
        Appearance26.Image = My.Resources.Resources.New32
        ButtonTool23.SharedPropsInternal.AppearancesLarge.Appearance = Appearance26
        Appearance27.Image = My.Resources.Resources.New16
        ButtonTool23.SharedPropsInternal.AppearancesSmall.Appearance = Appearance27
        ButtonTool23.SharedPropsInternal.Caption = "New Delegate"
        Appearance28.Image = My.Resources.Resources.Delete32
        ButtonTool24.SharedPropsInternal.AppearancesLarge.Appearance = Appearance28
        Appearance29.Image = My.Resources.Resources.Delete16
        ButtonTool24.SharedPropsInternal.AppearancesSmall.Appearance = Appearance29
        ButtonTool24.SharedPropsInternal.Caption = "Remove Delegate"
        Appearance30.Image = My.Resources.Resources.New32
        ButtonTool25.SharedPropsInternal.AppearancesLarge.Appearance = Appearance30
        Appearance31.Image = My.Resources.Resources.New16
        ButtonTool25.SharedPropsInternal.AppearancesSmall.Appearance = Appearance31
        ButtonTool25.SharedPropsInternal.Caption = "New Add On"
        Appearance32.Image = My.Resources.Resources.Delete32
        ButtonTool26.SharedPropsInternal.AppearancesLarge.Appearance = Appearance32
        Appearance33.Image = My.Resources.Resources.Delete16
        ButtonTool26.SharedPropsInternal.AppearancesSmall.Appearance = Appearance33
        ButtonTool26.SharedPropsInternal.Caption = "Remove Add On"
        Appearance34.Image = My.Resources.Resources.New32
        ButtonTool27.SharedPropsInternal.AppearancesLarge.Appearance = Appearance34
        Appearance35.Image = My.Resources.Resources.New16
        ButtonTool27.SharedPropsInternal.AppearancesSmall.Appearance = Appearance35
        ButtonTool27.SharedPropsInternal.Caption = "New Add On For Delegate"
        Appearance36.Image = My.Resources.Resources.Delete32
        ButtonTool28.SharedPropsInternal.AppearancesLarge.Appearance = Appearance36
        Appearance37.Image = My.Resources.Resources.Delete16
        ButtonTool28.SharedPropsInternal.AppearancesSmall.Appearance = Appearance37
        ButtonTool28.SharedPropsInternal.Caption = "Remove Add On For Delegate"
        Appearance38.Image = My.Resources.Resources.New32
        ButtonTool29.SharedPropsInternal.AppearancesLarge.Appearance = Appearance38
        Appearance39.Image = My.Resources.Resources.New16
        ButtonTool29.SharedPropsInternal.AppearancesSmall.Appearance = Appearance39
        ButtonTool29.SharedPropsInternal.Caption = "New Group Booking"
        ButtonTool29.Tag = "New Group Booking"
        Appearance40.Image = My.Resources.Resources.Delete32
        ButtonTool30.SharedPropsInternal.AppearancesLarge.Appearance = Appearance40
        Appearance41.Image = My.Resources.Resources.Delete16
        ButtonTool30.SharedPropsInternal.AppearancesSmall.Appearance = Appearance41
        ButtonTool30.SharedPropsInternal.Caption = "Remove Group Booking"
        Appearance42.Image = My.Resources.Resources.Edit32
        ButtonTool31.SharedPropsInternal.AppearancesLarge.Appearance = Appearance42
        Appearance43.Image = My.Resources.Resources.Edit16
        ButtonTool31.SharedPropsInternal.AppearancesSmall.Appearance = Appearance43
        ButtonTool31.SharedPropsInternal.Caption = "Edit Delegate"
        Appearance44.Image = My.Resources.Resources.Text32
        ButtonTool32.SharedPropsInternal.AppearancesLarge.Appearance = Appearance44
        Appearance45.Image = My.Resources.Resources.Text16
        ButtonTool32.SharedPropsInternal.AppearancesSmall.Appearance = Appearance45
        ButtonTool32.SharedPropsInternal.Caption = "Text Delegates"
        Appearance46.Image = My.Resources.Resources.Email32
        ButtonTool33.SharedPropsInternal.AppearancesLarge.Appearance = Appearance46
        Appearance47.Image = My.Resources.Resources.Email16
        ButtonTool33.SharedPropsInternal.AppearancesSmall.Appearance = Appearance47
        ButtonTool33.SharedPropsInternal.Caption = "Email Delegates"
        Appearance48.Image = My.Resources.Resources.Text32
        ButtonTool34.SharedPropsInternal.AppearancesLarge.Appearance = Appearance48
        Appearance49.Image = My.Resources.Resources.Text16
        ButtonTool34.SharedPropsInternal.AppearancesSmall.Appearance = Appearance49
        ButtonTool34.SharedPropsInternal.Caption = "Text Teachers"
        Appearance50.Image = My.Resources.Resources.Email32
        ButtonTool35.SharedPropsInternal.AppearancesLarge.Appearance = Appearance50
        Appearance51.Image = My.Resources.Resources.Email16
        ButtonTool35.SharedPropsInternal.AppearancesSmall.Appearance = Appearance51
        ButtonTool35.SharedPropsInternal.Caption = "Email Teachers"
        Appearance52.Image = My.Resources.Resources.Edit32
        ButtonTool36.SharedPropsInternal.AppearancesLarge.Appearance = Appearance52
        Appearance53.Image = My.Resources.Resources.Edit16
        ButtonTool36.SharedPropsInternal.AppearancesSmall.Appearance = Appearance53
        ButtonTool36.SharedPropsInternal.Caption = "Edit Group Booking"
        Me.tbEventSchedules.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool19, ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool23, ButtonTool24, ButtonTool25, ButtonTool26, ButtonTool27, ButtonTool28, ButtonTool29, ButtonTool30, ButtonTool31, ButtonTool32, ButtonTool33, ButtonTool34, ButtonTool35, ButtonTool36})
        '
        '_TortenixExams_Toolbars_Dock_Area_Right
        '
        Me._TortenixExams_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixExams_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixExams_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixExams_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixExams_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1255, 162)
        Me._TortenixExams_Toolbars_Dock_Area_Right.Name = "_TortenixExams_Toolbars_Dock_Area_Right"
        Me._TortenixExams_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 455)
        Me._TortenixExams_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbEventSchedules
        '
        '_TortenixExams_Toolbars_Dock_Area_Top
        '
        Me._TortenixExams_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixExams_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixExams_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixExams_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixExams_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixExams_Toolbars_Dock_Area_Top.Name = "_TortenixExams_Toolbars_Dock_Area_Top"
        Me._TortenixExams_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1255, 162)
        Me._TortenixExams_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbEventSchedules
        '
        '_TortenixExams_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixExams_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixExams_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixExams_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixExams_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixExams_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 617)
        Me._TortenixExams_Toolbars_Dock_Area_Bottom.Name = "_TortenixExams_Toolbars_Dock_Area_Bottom"
        Me._TortenixExams_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1255, 0)
        Me._TortenixExams_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbEventSchedules
        '
        'TortenixEventSchedule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TortenixExams_Fill_Panel)
        Me.Controls.Add(Me._TortenixExams_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixExams_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixExams_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixExams_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixEventSchedule"
        Me.Size = New System.Drawing.Size(1255, 617)
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCancelReason, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPayScale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTaskResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TortenixExams_Fill_Panel.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgEventSchedules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TblEventScheduleBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.dgGroupBookings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tblEventGroupBookingBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgEventDelegates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tblEventDelegateBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbEventSchedules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
