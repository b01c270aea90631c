Imports Infragistics.Win.UltraWinToolbars
Partial Class frmGroup
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGroup))
        Dim Appearance399 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance400 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance401 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance402 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance403 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance404 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance405 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance406 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance407 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance408 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("WaitingList")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("HideWaitingList")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewWaitingListItem")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveMember")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("HideWaitingList")
        Dim Appearance481 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance482 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewWaitingListItem")
        Dim Appearance483 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance484 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveMember")
        Dim Appearance485 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance486 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblGroupMember", -1)
        Dim UltraGridColumn159 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LeaveReasonDsc")
        Dim UltraGridColumn160 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerName")
        Dim UltraGridColumn161 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilFirstName")
        Dim UltraGridColumn113 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilLastName")
        Dim UltraGridColumn114 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupMemberID")
        Dim UltraGridColumn115 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Part")
        Dim UltraGridColumn116 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn117 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FinishDate")
        Dim UltraGridColumn118 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn119 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupId")
        Dim UltraGridColumn120 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilId", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn121 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subject")
        Dim UltraGridColumn122 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LeaveReason")
        Dim UltraGridColumn123 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HireID")
        Dim UltraGridColumn124 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidByDirectDebit")
        Dim UltraGridColumn125 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoachRoute")
        Dim UltraGridColumn126 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoachRouteStop")
        Dim UltraGridColumn162 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingType")
        Dim UltraGridColumn127 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingType")
        Dim UltraGridColumn128 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCoachRoute")
        Dim UltraGridColumn129 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCoachRouteStop")
        Dim UltraGridColumn130 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblLeaveReason")
        Dim UltraGridColumn131 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceHireLoan")
        Dim UltraGridColumn132 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroupMemberBillingPeriods")
        Dim UltraGridColumn133 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroup")
        Dim UltraGridColumn134 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroupWaitingLists")
        Dim UltraGridColumn135 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn136 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubject")
        Dim UltraGridColumn137 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim SummarySettings7 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Count, Nothing, "GroupMemberID", 4, True, "tblGroupMember", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.Left, Nothing, -1, False)
        Dim Appearance487 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblGroupMemberBillingPeriods", 0)
        Dim UltraGridColumn138 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerName")
        Dim UltraGridColumn139 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionDsc")
        Dim UltraGridColumn140 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorDsc")
        Dim UltraGridColumn141 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodDsc")
        Dim UltraGridColumn142 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodYear")
        Dim UltraGridColumn143 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodNo")
        Dim UltraGridColumn144 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupMemberBillingPeriod")
        Dim UltraGridColumn145 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupMemberID")
        Dim UltraGridColumn146 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriod")
        Dim UltraGridColumn147 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingFromDate", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn148 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Charge")
        Dim UltraGridColumn149 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemissionAmt")
        Dim UltraGridColumn150 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionAmt")
        Dim UltraGridColumn151 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorAmt")
        Dim UltraGridColumn152 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SiblingDiscountAmt")
        Dim UltraGridColumn153 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EnrolmentFee")
        Dim UltraGridColumn154 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MultiMemberDiscount")
        Dim UltraGridColumn155 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoachFee")
        Dim UltraGridColumn156 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GoodsValue")
        Dim UltraGridColumn157 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATValue")
        Dim UltraGridColumn163 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn171 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CalculationDsc")
        Dim UltraGridColumn204 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingNarrative")
        Dim UltraGridColumn205 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim UltraGridColumn206 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate")
        Dim UltraGridColumn207 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemission")
        Dim UltraGridColumn208 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Remission")
        Dim UltraGridColumn209 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Sponsor")
        Dim UltraGridColumn210 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorInvoiceTransID")
        Dim UltraGridColumn267 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceTransID")
        Dim UltraGridColumn268 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Funding")
        Dim UltraGridColumn269 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingPeriod")
        Dim UltraGridColumn270 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceBySponsorInvoiceTransID")
        Dim UltraGridColumn271 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceByInvoiceTransID")
        Dim UltraGridColumn272 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblFunding")
        Dim UltraGridColumn273 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroupMember")
        Dim UltraGridColumn274 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSponsor")
        Dim UltraGridColumn275 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn276 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn277 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByRemission")
        Dim UltraGridColumn278 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByPayerRemission")
        Dim UltraGridColumn279 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblGroupWaitingLists", 0)
        Dim UltraGridColumn222 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilFirstName")
        Dim UltraGridColumn223 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilLastName")
        Dim UltraGridColumn224 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerName")
        Dim UltraGridColumn225 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupWaitingListID")
        Dim UltraGridColumn226 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn227 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupID")
        Dim UltraGridColumn228 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceSource")
        Dim UltraGridColumn229 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ApplicationDate")
        Dim UltraGridColumn230 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn231 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn232 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentType")
        Dim UltraGridColumn233 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChequeNo")
        Dim UltraGridColumn234 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentNotes")
        Dim UltraGridColumn235 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidWithApplication")
        Dim UltraGridColumn236 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayslipTransID")
        Dim UltraGridColumn237 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayslipLineNo")
        Dim UltraGridColumn238 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim UltraGridColumn239 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherID")
        Dim UltraGridColumn240 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subject")
        Dim UltraGridColumn241 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Remission")
        Dim UltraGridColumn242 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupMemberID")
        Dim UltraGridColumn243 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate")
        Dim UltraGridColumn244 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingType")
        Dim UltraGridColumn245 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceGroup")
        Dim UltraGridColumn246 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OnlineApplicationLineID")
        Dim UltraGridColumn247 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn248 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingType")
        Dim UltraGridColumn249 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroup")
        Dim UltraGridColumn250 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblGroupMember")
        Dim UltraGridColumn251 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPayslip")
        Dim UltraGridColumn252 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceGroup")
        Dim UltraGridColumn253 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn254 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn255 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn256 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemission")
        Dim UltraGridColumn257 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubject")
        Dim UltraGridColumn258 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblOnlineApplicationLine")
        Dim UltraGridColumn259 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraToolbar4 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbLeavers")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveFinishDate")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveFinishDate")
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuLeavers")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveFinishDate")
        Appearance399.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgWaitingList.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance399
        Me.dgWaitingList.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgWaitingList.DisplayLayout.GroupByBox.Hidden = True
        Appearance400.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance400.BackColor2 = System.Drawing.SystemColors.Control
        Appearance400.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance400.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgWaitingList.DisplayLayout.GroupByBox.PromptAppearance = Appearance400
        Me.dgWaitingList.DisplayLayout.MaxColScrollRegions = 1
        Me.dgWaitingList.DisplayLayout.MaxRowScrollRegions = 1
        Appearance401.BackColor = System.Drawing.SystemColors.Window
        Appearance401.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgWaitingList.DisplayLayout.Override.ActiveCellAppearance = Appearance401
        Appearance402.BackColor = System.Drawing.SystemColors.Highlight
        Appearance402.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgWaitingList.DisplayLayout.Override.ActiveRowAppearance = Appearance402
        Me.dgWaitingList.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgWaitingList.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance403.BackColor = System.Drawing.SystemColors.Window
        Me.dgWaitingList.DisplayLayout.Override.CardAreaAppearance = Appearance403
        Appearance404.BorderColor = System.Drawing.Color.Silver
        Appearance404.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgWaitingList.DisplayLayout.Override.CellAppearance = Appearance404
        Me.dgWaitingList.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgWaitingList.DisplayLayout.Override.CellPadding = 0
        Appearance405.BackColor = System.Drawing.SystemColors.Control
        Appearance405.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance405.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance405.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance405.BorderColor = System.Drawing.SystemColors.Window
        Me.dgWaitingList.DisplayLayout.Override.GroupByRowAppearance = Appearance405
        Appearance406.TextHAlignAsString = "Left"
        Me.dgWaitingList.DisplayLayout.Override.HeaderAppearance = Appearance406
        Me.dgWaitingList.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.dgWaitingList.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance407.BackColor = System.Drawing.SystemColors.Window
        Appearance407.BorderColor = System.Drawing.Color.Silver
        Me.dgWaitingList.DisplayLayout.Override.RowAppearance = Appearance407
        Me.dgWaitingList.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance408.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgWaitingList.DisplayLayout.Override.TemplateAddRowAppearance = Appearance408
        Me.dgWaitingList.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgWaitingList.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgWaitingList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgWaitingList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgWaitingList.Location = New System.Drawing.Point(0, 0)
        Me.dgWaitingList.Name = "dgWaitingList"
        Me.dgWaitingList.Size = New System.Drawing.Size(546, 233)
        Me.dgWaitingList.SyncWithCurrencyManager = False
        Me.dgWaitingList.TabIndex = 0
        Me.dgWaitingList.Text = "UltraGrid1"
        Me.bsGroupWaitingList.DataSource = GetType(Tortenix.DataObject.Models.tblGroupWaitingList)
        '
        '_Panel2_Toolbars_Dock_Area_Left
        '
        Me._Panel2_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel2_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._Panel2_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._Panel2_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Panel2_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._Panel2_Toolbars_Dock_Area_Left.Name = "_Panel2_Toolbars_Dock_Area_Left"
        Me._Panel2_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 233)
        Me._Panel2_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbWaitingList
        '
        'tbWaitingList
        '
        Me.tbWaitingList.DesignerFlags = 1
        Me.tbWaitingList.DockWithinContainer = Me.SplitContainer1.Panel2
        Me.tbWaitingList.Office2007UICompatibility = False
        RibbonTab1.Caption = "Waiting List"
        RibbonGroup1.Caption = "Waiting List"
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2, ButtonTool3, ButtonTool4})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbWaitingList.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Appearance481.Image = CType(resources.GetObject("Appearance121.Image"), Object)
        ButtonTool1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance481
        Appearance482.Image = CType(resources.GetObject("Appearance122.Image"), Object)
        ButtonTool1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance482
        ButtonTool1.SharedPropsInternal.Caption = "Hide Waiting List"
        Appearance483.Image = CType(resources.GetObject("Appearance123.Image"), Object)
        ButtonTool11.SharedPropsInternal.AppearancesLarge.Appearance = Appearance483
        Appearance484.Image = CType(resources.GetObject("Appearance124.Image"), Object)
        ButtonTool11.SharedPropsInternal.AppearancesSmall.Appearance = Appearance484
        ButtonTool11.SharedPropsInternal.Caption = "View Waiting List Item"
        Appearance485.Image = My.Resources.Resources.Delete32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance485
        Appearance486.Image = My.Resources.Resources.Delete16
        ButtonTool5.SharedPropsInternal.AppearancesSmall.Appearance = Appearance486
        ButtonTool5.SharedPropsInternal.Caption = "Remove Member"
        Me.tbWaitingList.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool11, ButtonTool5})
        '
        '_Panel2_Toolbars_Dock_Area_Right
        '
        Me._Panel2_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel2_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._Panel2_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._Panel2_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Panel2_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(546, 0)
        Me._Panel2_Toolbars_Dock_Area_Right.Name = "_Panel2_Toolbars_Dock_Area_Right"
        Me._Panel2_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 233)
        Me._Panel2_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbWaitingList
        '
        '_Panel2_Toolbars_Dock_Area_Bottom
        '
        Me._Panel2_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel2_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._Panel2_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._Panel2_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Panel2_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 233)
        Me._Panel2_Toolbars_Dock_Area_Bottom.Name = "_Panel2_Toolbars_Dock_Area_Bottom"
        Me._Panel2_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(546, 0)
        Me._Panel2_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbWaitingList
        '
        '_Panel2_Toolbars_Dock_Area_Top
        '
        Me._Panel2_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel2_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._Panel2_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._Panel2_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Panel2_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._Panel2_Toolbars_Dock_Area_Top.Name = "_Panel2_Toolbars_Dock_Area_Top"
        Me._Panel2_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(546, 0)
        Me._Panel2_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbWaitingList
        '
        '_TabCurrentMembers_Toolbars_Dock_Area_Left
        '
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left.Name = "_TabCurrentMembers_Toolbars_Dock_Area_Left"
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 233)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbCurrentMembers
        '
        '_TabCurrentMembers_Toolbars_Dock_Area_Right
        '
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1018, 162)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right.Name = "_TabCurrentMembers_Toolbars_Dock_Area_Right"
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 233)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbCurrentMembers
        '
        '_TabCurrentMembers_Toolbars_Dock_Area_Bottom
        '
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 395)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom.Name = "_TabCurrentMembers_Toolbars_Dock_Area_Bottom"
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1018, 0)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbCurrentMembers
        '
        '_TabCurrentMembers_Toolbars_Dock_Area_Top
        '
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top.Name = "_TabCurrentMembers_Toolbars_Dock_Area_Top"
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1018, 162)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbCurrentMembers
        '
        'tabLeavers
        '
        Me.tabLeavers.Controls.Add(Me.cbxLeaversBillingType)
        Me.tabLeavers.Controls.Add(Me.dgLeavers)
        Me.tabLeavers.Controls.Add(Me._tabLeavers_Toolbars_Dock_Area_Left)
        Me.tabLeavers.Controls.Add(Me._tabLeavers_Toolbars_Dock_Area_Right)
        Me.tabLeavers.Controls.Add(Me._tabLeavers_Toolbars_Dock_Area_Bottom)
        Me.tabLeavers.Controls.Add(Me._tabLeavers_Toolbars_Dock_Area_Top)
        Me.tabLeavers.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabLeavers.Name = "tabLeavers"
        Me.tabLeavers.Size = New System.Drawing.Size(1018, 395)
        '
        'dgLeavers
        '
        Me.dgLeavers.DataSource = Me.bsLeavers
        Me.dgLeavers.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn159.Header.Caption = "Leave Reason"
        UltraGridColumn159.Header.VisiblePosition = 7
        UltraGridColumn159.Hidden = True
        UltraGridColumn160.Header.Caption = "Payer"
        UltraGridColumn160.Header.VisiblePosition = 6
        UltraGridColumn160.Hidden = True
        UltraGridColumn161.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn161.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn161.Header.Caption = "First Name"
        UltraGridColumn161.Header.VisiblePosition = 0
        UltraGridColumn113.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn113.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn113.Header.Caption = "Last Name"
        UltraGridColumn113.Header.VisiblePosition = 1
        UltraGridColumn114.Header.VisiblePosition = 8
        UltraGridColumn114.Hidden = True
        UltraGridColumn115.Header.VisiblePosition = 3
        UltraGridColumn115.Width = 88
        UltraGridColumn116.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn116.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn116.Header.Caption = "Start Date"
        UltraGridColumn116.Header.VisiblePosition = 4
        UltraGridColumn116.Width = 67
        UltraGridColumn117.Header.Caption = "Finish Date"
        UltraGridColumn117.Header.VisiblePosition = 5
        UltraGridColumn118.Header.VisiblePosition = 16
        UltraGridColumn118.Width = 215
        UltraGridColumn119.Header.VisiblePosition = 9
        UltraGridColumn119.Hidden = True
        UltraGridColumn120.Header.VisiblePosition = 10
        UltraGridColumn120.Hidden = True
        UltraGridColumn121.EditorComponent = Me.cbxSubject
        UltraGridColumn121.Header.VisiblePosition = 2
        UltraGridColumn121.Width = 140
        UltraGridColumn122.EditorComponent = Me.cbxLeaveReason
        UltraGridColumn122.Header.Caption = "Leave Reason"
        UltraGridColumn122.Header.VisiblePosition = 11
        UltraGridColumn123.Header.VisiblePosition = 12
        UltraGridColumn123.Hidden = True
        UltraGridColumn124.Header.VisiblePosition = 13
        UltraGridColumn124.Hidden = True
        UltraGridColumn125.EditorComponent = Me.cbxCoachRoute
        UltraGridColumn125.Header.Caption = "Coach Route"
        UltraGridColumn125.Header.VisiblePosition = 14
        UltraGridColumn126.EditorComponent = Me.cbxCoachRouteStop
        UltraGridColumn126.Header.Caption = "Coach Route Stop"
        UltraGridColumn126.Header.VisiblePosition = 15
        UltraGridColumn162.EditorComponent = Me.cbxLeaversBillingType
        UltraGridColumn162.Header.Caption = "Billing Type"
        UltraGridColumn162.Header.VisiblePosition = 17
        UltraGridColumn127.Header.VisiblePosition = 19
        UltraGridColumn127.Hidden = True
        UltraGridColumn128.EditorComponent = Me.cbxCoachRoute
        UltraGridColumn128.Header.VisiblePosition = 18
        UltraGridColumn128.Hidden = True
        UltraGridColumn129.EditorComponent = Me.cbxCoachRouteStop
        UltraGridColumn129.Header.VisiblePosition = 21
        UltraGridColumn129.Hidden = True
        UltraGridColumn130.Header.VisiblePosition = 23
        UltraGridColumn130.Hidden = True
        UltraGridColumn131.Header.VisiblePosition = 25
        UltraGridColumn131.Hidden = True
        UltraGridColumn132.Header.VisiblePosition = 27
        UltraGridColumn133.Header.VisiblePosition = 22
        UltraGridColumn133.Hidden = True
        UltraGridColumn134.Header.VisiblePosition = 28
        UltraGridColumn135.Header.VisiblePosition = 24
        UltraGridColumn135.Hidden = True
        UltraGridColumn136.Header.VisiblePosition = 26
        UltraGridColumn136.Hidden = True
        UltraGridColumn137.Header.VisiblePosition = 20
        UltraGridColumn137.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn159, UltraGridColumn160, UltraGridColumn161, UltraGridColumn113, UltraGridColumn114, UltraGridColumn115, UltraGridColumn116, UltraGridColumn117, UltraGridColumn118, UltraGridColumn119, UltraGridColumn120, UltraGridColumn121, UltraGridColumn122, UltraGridColumn123, UltraGridColumn124, UltraGridColumn125, UltraGridColumn126, UltraGridColumn162, UltraGridColumn127, UltraGridColumn128, UltraGridColumn129, UltraGridColumn130, UltraGridColumn131, UltraGridColumn132, UltraGridColumn133, UltraGridColumn134, UltraGridColumn135, UltraGridColumn136, UltraGridColumn137})
        SummarySettings7.DisplayFormat = "Current Leavers : {0}"
        SummarySettings7.GroupBySummaryValueAppearance = Appearance487
        UltraGridBand1.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings7})
        UltraGridBand1.SummaryFooterCaption = ""
        UltraGridColumn138.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        UltraGridColumn138.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn138.Header.Caption = "Payer"
        UltraGridColumn138.Header.VisiblePosition = 2
        UltraGridColumn138.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        UltraGridColumn139.Header.VisiblePosition = 15
        UltraGridColumn139.Hidden = True
        UltraGridColumn140.Header.VisiblePosition = 5
        UltraGridColumn140.Hidden = True
        UltraGridColumn141.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn141.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn141.Header.Caption = "Period"
        UltraGridColumn141.Header.VisiblePosition = 1
        UltraGridColumn142.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn142.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn142.Header.Caption = "Year"
        UltraGridColumn142.Header.VisiblePosition = 0
        UltraGridColumn143.Header.VisiblePosition = 19
        UltraGridColumn143.Hidden = True
        UltraGridColumn144.Header.VisiblePosition = 14
        UltraGridColumn144.Hidden = True
        UltraGridColumn145.Header.VisiblePosition = 16
        UltraGridColumn145.Hidden = True
        UltraGridColumn146.Header.VisiblePosition = 17
        UltraGridColumn146.Hidden = True
        UltraGridColumn147.Header.VisiblePosition = 18
        UltraGridColumn147.Hidden = True
        UltraGridColumn148.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn148.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn148.Format = "c"
        UltraGridColumn148.Header.VisiblePosition = 6
        UltraGridColumn148.Hidden = True
        UltraGridColumn149.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn149.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn149.Format = "c"
        UltraGridColumn149.Header.VisiblePosition = 9
        UltraGridColumn150.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn150.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn150.Format = "c"
        UltraGridColumn150.Header.VisiblePosition = 11
        UltraGridColumn151.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn151.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn151.Format = "c"
        UltraGridColumn151.Header.VisiblePosition = 7
        UltraGridColumn152.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn152.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn152.Format = "c"
        UltraGridColumn152.Header.VisiblePosition = 12
        UltraGridColumn153.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn153.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn153.Format = "c"
        UltraGridColumn153.Header.VisiblePosition = 13
        UltraGridColumn154.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn154.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn154.Format = "c"
        UltraGridColumn154.Header.VisiblePosition = 20
        UltraGridColumn155.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn155.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn155.Format = "c"
        UltraGridColumn155.Header.VisiblePosition = 21
        UltraGridColumn156.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn156.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn156.Format = "c"
        UltraGridColumn156.Header.VisiblePosition = 22
        UltraGridColumn157.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn157.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn157.Format = "c"
        UltraGridColumn157.Header.VisiblePosition = 23
        UltraGridColumn163.Header.VisiblePosition = 24
        UltraGridColumn163.Hidden = True
        UltraGridColumn171.Header.VisiblePosition = 25
        UltraGridColumn171.Hidden = True
        UltraGridColumn204.Header.VisiblePosition = 26
        UltraGridColumn204.Hidden = True
        UltraGridColumn205.Header.VisiblePosition = 28
        UltraGridColumn205.Hidden = True
        UltraGridColumn206.EditorComponent = Me.cbxActivityRate
        UltraGridColumn206.Header.Caption = "Membership Charge"
        UltraGridColumn206.Header.VisiblePosition = 4
        UltraGridColumn206.Width = 197
        UltraGridColumn207.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn207.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        UltraGridColumn207.EditorComponent = Me.cbxRemission
        UltraGridColumn207.Header.VisiblePosition = 8
        UltraGridColumn208.EditorComponent = Me.cbxRemission
        UltraGridColumn208.Header.VisiblePosition = 10
        UltraGridColumn209.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        UltraGridColumn209.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn209.Header.VisiblePosition = 3
        UltraGridColumn209.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        UltraGridColumn210.Header.VisiblePosition = 27
        UltraGridColumn210.Hidden = True
        UltraGridColumn267.Header.VisiblePosition = 29
        UltraGridColumn267.Hidden = True
        UltraGridColumn268.Header.VisiblePosition = 30
        UltraGridColumn269.Header.VisiblePosition = 32
        UltraGridColumn269.Hidden = True
        UltraGridColumn270.Header.VisiblePosition = 34
        UltraGridColumn270.Hidden = True
        UltraGridColumn271.Header.VisiblePosition = 35
        UltraGridColumn271.Hidden = True
        UltraGridColumn272.Header.VisiblePosition = 37
        UltraGridColumn273.Header.VisiblePosition = 36
        UltraGridColumn273.Hidden = True
        UltraGridColumn274.Header.VisiblePosition = 40
        UltraGridColumn275.Header.VisiblePosition = 31
        UltraGridColumn275.Hidden = True
        UltraGridColumn276.Header.VisiblePosition = 33
        UltraGridColumn277.Header.VisiblePosition = 38
        UltraGridColumn277.Hidden = True
        UltraGridColumn278.Header.VisiblePosition = 39
        UltraGridColumn278.Hidden = True
        UltraGridColumn279.Header.VisiblePosition = 41
        UltraGridColumn279.Hidden = True
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn138, UltraGridColumn139, UltraGridColumn140, UltraGridColumn141, UltraGridColumn142, UltraGridColumn143, UltraGridColumn144, UltraGridColumn145, UltraGridColumn146, UltraGridColumn147, UltraGridColumn148, UltraGridColumn149, UltraGridColumn150, UltraGridColumn151, UltraGridColumn152, UltraGridColumn153, UltraGridColumn154, UltraGridColumn155, UltraGridColumn156, UltraGridColumn157, UltraGridColumn163, UltraGridColumn171, UltraGridColumn204, UltraGridColumn205, UltraGridColumn206, UltraGridColumn207, UltraGridColumn208, UltraGridColumn209, UltraGridColumn210, UltraGridColumn267, UltraGridColumn268, UltraGridColumn269, UltraGridColumn270, UltraGridColumn271, UltraGridColumn272, UltraGridColumn273, UltraGridColumn274, UltraGridColumn275, UltraGridColumn276, UltraGridColumn277, UltraGridColumn278, UltraGridColumn279})
        UltraGridColumn222.Header.VisiblePosition = 0
        UltraGridColumn223.Header.VisiblePosition = 2
        UltraGridColumn224.Header.VisiblePosition = 4
        UltraGridColumn225.Header.VisiblePosition = 1
        UltraGridColumn226.Header.VisiblePosition = 3
        UltraGridColumn227.Header.VisiblePosition = 5
        UltraGridColumn228.Header.VisiblePosition = 6
        UltraGridColumn229.Header.VisiblePosition = 7
        UltraGridColumn230.Header.VisiblePosition = 8
        UltraGridColumn231.Header.VisiblePosition = 9
        UltraGridColumn232.Header.VisiblePosition = 10
        UltraGridColumn233.Header.VisiblePosition = 11
        UltraGridColumn234.Header.VisiblePosition = 12
        UltraGridColumn235.Header.VisiblePosition = 13
        UltraGridColumn236.Header.VisiblePosition = 14
        UltraGridColumn237.Header.VisiblePosition = 15
        UltraGridColumn238.Header.VisiblePosition = 16
        UltraGridColumn239.Header.VisiblePosition = 17
        UltraGridColumn240.Header.VisiblePosition = 18
        UltraGridColumn241.Header.VisiblePosition = 19
        UltraGridColumn242.Header.VisiblePosition = 20
        UltraGridColumn243.Header.VisiblePosition = 21
        UltraGridColumn244.Header.VisiblePosition = 22
        UltraGridColumn245.Header.VisiblePosition = 23
        UltraGridColumn246.Header.VisiblePosition = 24
        UltraGridColumn247.Header.VisiblePosition = 25
        UltraGridColumn248.Header.VisiblePosition = 26
        UltraGridColumn249.Header.VisiblePosition = 28
        UltraGridColumn250.Header.VisiblePosition = 29
        UltraGridColumn251.Header.VisiblePosition = 30
        UltraGridColumn252.Header.VisiblePosition = 33
        UltraGridColumn253.Header.VisiblePosition = 35
        UltraGridColumn254.Header.VisiblePosition = 31
        UltraGridColumn255.Header.VisiblePosition = 27
        UltraGridColumn256.Header.VisiblePosition = 32
        UltraGridColumn257.Header.VisiblePosition = 34
        UltraGridColumn258.Header.VisiblePosition = 37
        UltraGridColumn259.Header.VisiblePosition = 36
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn222, UltraGridColumn223, UltraGridColumn224, UltraGridColumn225, UltraGridColumn226, UltraGridColumn227, UltraGridColumn228, UltraGridColumn229, UltraGridColumn230, UltraGridColumn231, UltraGridColumn232, UltraGridColumn233, UltraGridColumn234, UltraGridColumn235, UltraGridColumn236, UltraGridColumn237, UltraGridColumn238, UltraGridColumn239, UltraGridColumn240, UltraGridColumn241, UltraGridColumn242, UltraGridColumn243, UltraGridColumn244, UltraGridColumn245, UltraGridColumn246, UltraGridColumn247, UltraGridColumn248, UltraGridColumn249, UltraGridColumn250, UltraGridColumn251, UltraGridColumn252, UltraGridColumn253, UltraGridColumn254, UltraGridColumn255, UltraGridColumn256, UltraGridColumn257, UltraGridColumn258, UltraGridColumn259})
        Me.dgLeavers.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgLeavers.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgLeavers.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.dgLeavers.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        Me.dgLeavers.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgLeavers.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgLeavers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgLeavers.ImageList = Me.ImageList1
        Me.dgLeavers.Location = New System.Drawing.Point(0, 27)
        Me.dgLeavers.Name = "dgLeavers"
        Me.dgLeavers.Size = New System.Drawing.Size(1018, 368)
        Me.dgLeavers.TabIndex = 16
        '
        'bsLeavers
        '
        Me.bsLeavers.DataSource = GetType(Tortenix.DataObject.Models.tblGroupMember)
        Me.bsLeavers.Filter = ""
        '
        '_tabLeavers_Toolbars_Dock_Area_Left
        '
        Me._tabLeavers_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabLeavers_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._tabLeavers_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._tabLeavers_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabLeavers_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 27)
        Me._tabLeavers_Toolbars_Dock_Area_Left.Name = "_tabLeavers_Toolbars_Dock_Area_Left"
        Me._tabLeavers_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 368)
        Me._tabLeavers_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbLeavers
        '
        'tbLeavers
        '
        Me.tbLeavers.DesignerFlags = 1
        Me.tbLeavers.DockWithinContainer = Me.tabLeavers
        Me.tbLeavers.ImageListSmall = Me.ImageList1
        Me.tbLeavers.Office2007UICompatibility = False
        Me.tbLeavers.ShowFullMenusDelay = 500
        UltraToolbar4.DockedColumn = 0
        UltraToolbar4.DockedRow = 0
        ButtonTool27.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool27.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        UltraToolbar4.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool27})
        UltraToolbar4.Text = "tbLeavers"
        Me.tbLeavers.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar4})
        Appearance81.Image = CType(resources.GetObject("Appearance128.Image"), Object)
        ButtonTool13.SharedPropsInternal.AppearancesLarge.Appearance = Appearance81
        Appearance82.Image = CType(resources.GetObject("Appearance129.Image"), Object)
        ButtonTool13.SharedPropsInternal.AppearancesSmall.Appearance = Appearance82
        ButtonTool13.SharedPropsInternal.Caption = "Remove Finish Date"
        PopupMenuTool1.SharedPropsInternal.Caption = "PopupMenuLeavers"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool15})
        Me.tbLeavers.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool13, PopupMenuTool1})
        '
        '_tabLeavers_Toolbars_Dock_Area_Right
        '
        Me._tabLeavers_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabLeavers_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._tabLeavers_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._tabLeavers_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabLeavers_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1018, 27)
        Me._tabLeavers_Toolbars_Dock_Area_Right.Name = "_tabLeavers_Toolbars_Dock_Area_Right"
        Me._tabLeavers_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 368)
        Me._tabLeavers_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbLeavers
        '
        '_tabLeavers_Toolbars_Dock_Area_Bottom
        '
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 395)
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.Name = "_tabLeavers_Toolbars_Dock_Area_Bottom"
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1018, 0)
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbLeavers
        '
        '_tabLeavers_Toolbars_Dock_Area_Top
        '
        Me._tabLeavers_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabLeavers_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._tabLeavers_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._tabLeavers_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabLeavers_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
    End Sub

End Class
