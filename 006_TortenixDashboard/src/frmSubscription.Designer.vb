Partial Class frmSubscription
    Inherits frmRecordCardBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified as required using the Windows Form Designer.  
    'Do not modify it with code.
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
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Ledger Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Group Membership", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Centre Attendance", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Billing Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Billing Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand6 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblSubscriptionMember", -1)
        Dim UltraGridColumn386 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LeaveReasonDsc")
        Dim UltraGridColumn387 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerName")
        Dim UltraGridColumn388 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilName")
        Dim UltraGridColumn389 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionMemberId")
        Dim UltraGridColumn390 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionId")
        Dim UltraGridColumn391 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn392 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn393 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FinishDate")
        Dim UltraGridColumn394 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn395 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LeaveReason")
        Dim UltraGridColumn396 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidByDirectDebit")
        Dim UltraGridColumn397 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblLeaveReason")
        Dim UltraGridColumn398 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscription")
        Dim UltraGridColumn399 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscriptionApplications")
        Dim UltraGridColumn400 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscriptionMemberBillingPeriods")
        Dim UltraGridColumn401 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn402 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim SummarySettings1 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Count, Nothing, "SubscriptionMemberId", 3, True, "tblSubscriptionMember", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand7 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblSubscriptionApplications", 0)
        Dim UltraGridColumn403 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionApplicationID")
        Dim UltraGridColumn404 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionID")
        Dim UltraGridColumn405 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionMemberID")
        Dim UltraGridColumn406 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodID")
        Dim UltraGridColumn407 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn408 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebtorID")
        Dim UltraGridColumn409 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRateID")
        Dim UltraGridColumn410 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionID")
        Dim UltraGridColumn411 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorID")
        Dim UltraGridColumn412 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorInvoiceTransID")
        Dim UltraGridColumn413 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemissionID")
        Dim UltraGridColumn414 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceTransID")
        Dim UltraGridColumn415 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FundingID")
        Dim UltraGridColumn416 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemissionAmt")
        Dim UltraGridColumn417 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionAmt")
        Dim UltraGridColumn418 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SiblingDiscountAmt")
        Dim UltraGridColumn419 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MultiMemberDiscount")
        Dim UltraGridColumn420 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn421 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn422 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Charge")
        Dim UltraGridColumn423 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EnrolmentFee")
        Dim UltraGridColumn424 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GoodsValue")
        Dim UltraGridColumn425 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATValue")
        Dim UltraGridColumn426 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn427 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CalculationDsc")
        Dim UltraGridColumn428 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingNarrative")
        Dim UltraGridColumn429 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingFromDate")
        Dim UltraGridColumn430 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Sponsor")
        Dim UltraGridColumn431 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorAmt")
        Dim UltraGridColumn432 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidWithApplication")
        Dim UltraGridColumn433 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentType")
        Dim UltraGridColumn434 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentNotes")
        Dim UltraGridColumn435 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChequeNo")
        Dim UltraGridColumn436 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceSetID")
        Dim UltraGridColumn437 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATCode")
        Dim UltraGridColumn438 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransNo")
        Dim UltraGridColumn439 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LedgerCodeID")
        Dim UltraGridColumn440 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Department")
        Dim UltraGridColumn441 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionName")
        Dim UltraGridColumn442 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingPeriod")
        Dim UltraGridColumn443 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDepartment")
        Dim UltraGridColumn444 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceByInvoiceTransID")
        Dim UltraGridColumn445 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceBySponsorInvoiceTransID")
        Dim UltraGridColumn446 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblFunding")
        Dim UltraGridColumn447 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblLedgerCode")
        Dim UltraGridColumn448 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSponsor")
        Dim UltraGridColumn449 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscription")
        Dim UltraGridColumn450 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscriptionMember")
        Dim UltraGridColumn451 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn452 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn453 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn454 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByRemissionID")
        Dim UltraGridColumn455 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByPayerRemissionID")
        Dim UltraGridColumn456 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand8 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblSubscriptionMemberBillingPeriods", 0)
        Dim UltraGridColumn457 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerName")
        Dim UltraGridColumn458 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionDsc")
        Dim UltraGridColumn459 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorDsc")
        Dim UltraGridColumn460 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodDsc")
        Dim UltraGridColumn461 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodYear")
        Dim UltraGridColumn462 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodNo")
        Dim UltraGridColumn463 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionMemberBillingPeriod")
        Dim UltraGridColumn464 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionMemberID")
        Dim UltraGridColumn465 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriod")
        Dim UltraGridColumn466 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn467 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemission")
        Dim UltraGridColumn468 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Remission")
        Dim UltraGridColumn469 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Charge")
        Dim UltraGridColumn470 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemissionAmt")
        Dim UltraGridColumn471 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionAmt")
        Dim UltraGridColumn472 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SiblingDiscountAmt")
        Dim UltraGridColumn473 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MultiMemberDiscount")
        Dim UltraGridColumn474 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EnrolmentFee")
        Dim UltraGridColumn475 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GoodsValue")
        Dim UltraGridColumn476 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATValue")
        Dim UltraGridColumn477 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn478 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CalculationDsc")
        Dim UltraGridColumn479 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingNarrative")
        Dim UltraGridColumn480 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim UltraGridColumn481 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceTransID")
        Dim UltraGridColumn482 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Funding")
        Dim UltraGridColumn483 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingFromDate")
        Dim UltraGridColumn484 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Sponsor")
        Dim UltraGridColumn485 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorAmt")
        Dim UltraGridColumn486 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorInvoiceTransID")
        Dim UltraGridColumn487 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingPeriod")
        Dim UltraGridColumn488 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceByInvoiceTransID")
        Dim UltraGridColumn489 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceBySponsorInvoiceTransID")
        Dim UltraGridColumn490 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblFunding")
        Dim UltraGridColumn491 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSponsor")
        Dim UltraGridColumn492 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscriptionMember")
        Dim UltraGridColumn493 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn494 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn495 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByRemission")
        Dim UltraGridColumn496 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByPayerRemission")
        Dim UltraGridColumn497 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubscription))
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbMembership")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewMember")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnterFinishDate")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveMember")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewMember")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Finish Date")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewMember")
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewMember")
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnterFinishDate")
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveMember")
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Finish Date")
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuCurrentMembers")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewMember")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewMember")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnterFinishDate")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveMember")
        Dim UltraGridBand9 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblSubscriptionMember", -1)
        Dim UltraGridColumn498 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LeaveReasonDsc")
        Dim UltraGridColumn499 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerName")
        Dim UltraGridColumn500 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilName")
        Dim UltraGridColumn501 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionMemberId")
        Dim UltraGridColumn502 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionId")
        Dim UltraGridColumn503 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn504 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn505 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FinishDate", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn506 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn507 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LeaveReason")
        Dim UltraGridColumn508 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidByDirectDebit")
        Dim UltraGridColumn509 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblLeaveReason")
        Dim UltraGridColumn510 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscription")
        Dim UltraGridColumn511 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscriptionApplications")
        Dim UltraGridColumn512 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscriptionMemberBillingPeriods")
        Dim UltraGridColumn513 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn514 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand10 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblSubscriptionApplications", 0)
        Dim UltraGridColumn515 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionApplicationID")
        Dim UltraGridColumn516 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionID")
        Dim UltraGridColumn517 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionMemberID")
        Dim UltraGridColumn518 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodID")
        Dim UltraGridColumn519 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn520 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebtorID")
        Dim UltraGridColumn521 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRateID")
        Dim UltraGridColumn522 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionID")
        Dim UltraGridColumn523 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorID")
        Dim UltraGridColumn524 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorInvoiceTransID")
        Dim UltraGridColumn525 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemissionID")
        Dim UltraGridColumn526 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceTransID")
        Dim UltraGridColumn527 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FundingID")
        Dim UltraGridColumn528 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemissionAmt")
        Dim UltraGridColumn529 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionAmt")
        Dim UltraGridColumn530 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SiblingDiscountAmt")
        Dim UltraGridColumn531 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MultiMemberDiscount")
        Dim UltraGridColumn532 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn533 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn534 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Charge")
        Dim UltraGridColumn535 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EnrolmentFee")
        Dim UltraGridColumn536 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GoodsValue")
        Dim UltraGridColumn537 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATValue")
        Dim UltraGridColumn538 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn539 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CalculationDsc")
        Dim UltraGridColumn540 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingNarrative")
        Dim UltraGridColumn541 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingFromDate")
        Dim UltraGridColumn542 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Sponsor")
        Dim UltraGridColumn543 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorAmt")
        Dim UltraGridColumn544 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidWithApplication")
        Dim UltraGridColumn545 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentType")
        Dim UltraGridColumn546 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentNotes")
        Dim UltraGridColumn547 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChequeNo")
        Dim UltraGridColumn548 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceSetID")
        Dim UltraGridColumn549 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATCode")
        Dim UltraGridColumn550 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransNo")
        Dim UltraGridColumn551 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LedgerCodeID")
        Dim UltraGridColumn552 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Department")
        Dim UltraGridColumn553 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionName")
        Dim UltraGridColumn554 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingPeriod")
        Dim UltraGridColumn555 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDepartment")
        Dim UltraGridColumn556 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceByInvoiceTransID")
        Dim UltraGridColumn557 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceBySponsorInvoiceTransID")
        Dim UltraGridColumn558 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblFunding")
        Dim UltraGridColumn559 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblLedgerCode")
        Dim UltraGridColumn560 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSponsor")
        Dim UltraGridColumn561 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscription")
        Dim UltraGridColumn562 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscriptionMember")
        Dim UltraGridColumn563 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn564 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn565 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn566 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByRemissionID")
        Dim UltraGridColumn567 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByPayerRemissionID")
        Dim UltraGridColumn568 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand11 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblSubscriptionMemberBillingPeriods", 0)
        Dim UltraGridColumn569 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerName")
        Dim UltraGridColumn570 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionDsc")
        Dim UltraGridColumn571 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorDsc")
        Dim UltraGridColumn572 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodDsc")
        Dim UltraGridColumn573 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodYear")
        Dim UltraGridColumn574 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodNo")
        Dim UltraGridColumn575 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionMemberBillingPeriod")
        Dim UltraGridColumn576 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionMemberID")
        Dim UltraGridColumn577 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriod")
        Dim UltraGridColumn578 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate")
        Dim UltraGridColumn579 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemission")
        Dim UltraGridColumn580 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Remission")
        Dim UltraGridColumn581 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Charge")
        Dim UltraGridColumn582 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemissionAmt")
        Dim UltraGridColumn583 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionAmt")
        Dim UltraGridColumn584 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SiblingDiscountAmt")
        Dim UltraGridColumn585 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MultiMemberDiscount")
        Dim UltraGridColumn586 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EnrolmentFee")
        Dim UltraGridColumn587 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GoodsValue")
        Dim UltraGridColumn588 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATValue")
        Dim UltraGridColumn589 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn590 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CalculationDsc")
        Dim UltraGridColumn591 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingNarrative")
        Dim UltraGridColumn592 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim UltraGridColumn593 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceTransID")
        Dim UltraGridColumn594 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Funding")
        Dim UltraGridColumn595 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingFromDate")
        Dim UltraGridColumn596 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Sponsor")
        Dim UltraGridColumn597 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorAmt")
        Dim UltraGridColumn598 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorInvoiceTransID")
        Dim UltraGridColumn599 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingPeriod")
        Dim UltraGridColumn600 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceByInvoiceTransID")
        Dim UltraGridColumn601 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceBySponsorInvoiceTransID")
        Dim UltraGridColumn602 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblFunding")
        Dim UltraGridColumn603 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSponsor")
        Dim UltraGridColumn604 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscriptionMember")
        Dim UltraGridColumn605 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn606 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn607 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByRemission")
        Dim UltraGridColumn608 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByPayerRemission")
        Dim UltraGridColumn609 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraToolbar3 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbLeavers")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveFinishDate")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveFinishDate")
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuLeavers")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveFinishDate")
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Subscription Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Nothing, "Subscription Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxPayerRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxLeaveReason = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TabDetails = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblDepartment = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblLedgerCode = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxLedgerCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkGroupMembership = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCentreAttendance = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxSubscriptionBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblActivityRate = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxDefaultActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TabCurrentMembers = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TabCurrentMembers_Fill_Panel = New System.Windows.Forms.Panel()
        Me.dgMembers = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsCurrentMembers = New System.Windows.Forms.BindingSource(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbCurrentMembers = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tabLeavers = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgLeavers = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsLeavers = New System.Windows.Forms.BindingSource(Me.components)
        Me._tabLeavers_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbLeavers = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._tabLeavers_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._tabLeavers_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._tabLeavers_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.lblSubscriptionName = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSubscriptionName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.DataView1 = New System.Data.DataView()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPayerRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLeaveReason, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabDetails.SuspendLayout()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroupMembership, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCentreAttendance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubscriptionBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDefaultActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCurrentMembers.SuspendLayout()
        Me.TabCurrentMembers_Fill_Panel.SuspendLayout()
        CType(Me.dgMembers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsCurrentMembers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCurrentMembers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLeavers.SuspendLayout()
        CType(Me.dgLeavers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLeavers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbLeavers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubscriptionName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        CType(Me.DataView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.TabControl1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblSubscriptionName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtSubscriptionName)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(985, 398)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxActivityRate
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxActivityRate.DisplayLayout.Appearance = Appearance1
        Me.cbxActivityRate.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxActivityRate.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxActivityRate.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxActivityRate.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxActivityRate.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxActivityRate.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxActivityRate.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxActivityRate.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxActivityRate.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxActivityRate.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxActivityRate.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxActivityRate.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxActivityRate.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxActivityRate.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxActivityRate.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cbxActivityRate.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cbxActivityRate.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxActivityRate.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cbxActivityRate.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxActivityRate.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxActivityRate.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxActivityRate.Location = New System.Drawing.Point(328, 150)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(100, 22)
        Me.cbxActivityRate.TabIndex = 3
        Me.cbxActivityRate.Visible = False
        '
        'cbxPayerRemission
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxPayerRemission.DisplayLayout.Appearance = Appearance13
        Me.cbxPayerRemission.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxPayerRemission.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxPayerRemission.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxPayerRemission.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.cbxPayerRemission.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxPayerRemission.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.cbxPayerRemission.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxPayerRemission.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxPayerRemission.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxPayerRemission.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.cbxPayerRemission.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxPayerRemission.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.cbxPayerRemission.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxPayerRemission.DisplayLayout.Override.CellAppearance = Appearance20
        Me.cbxPayerRemission.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxPayerRemission.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxPayerRemission.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.cbxPayerRemission.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.cbxPayerRemission.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxPayerRemission.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.cbxPayerRemission.DisplayLayout.Override.RowAppearance = Appearance23
        Me.cbxPayerRemission.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxPayerRemission.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.cbxPayerRemission.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxPayerRemission.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxPayerRemission.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxPayerRemission.Location = New System.Drawing.Point(452, 150)
        Me.cbxPayerRemission.Name = "cbxPayerRemission"
        Me.cbxPayerRemission.Size = New System.Drawing.Size(100, 22)
        Me.cbxPayerRemission.TabIndex = 1
        Me.cbxPayerRemission.Visible = False
        '
        'cbxRemission
        '
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxRemission.DisplayLayout.Appearance = Appearance25
        Me.cbxRemission.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxRemission.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxRemission.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxRemission.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.cbxRemission.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxRemission.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.cbxRemission.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxRemission.DisplayLayout.MaxRowScrollRegions = 1
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxRemission.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.SystemColors.Highlight
        Appearance30.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxRemission.DisplayLayout.Override.ActiveRowAppearance = Appearance30
        Me.cbxRemission.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxRemission.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Me.cbxRemission.DisplayLayout.Override.CardAreaAppearance = Appearance31
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Appearance32.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxRemission.DisplayLayout.Override.CellAppearance = Appearance32
        Me.cbxRemission.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxRemission.DisplayLayout.Override.CellPadding = 0
        Appearance33.BackColor = System.Drawing.SystemColors.Control
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxRemission.DisplayLayout.Override.GroupByRowAppearance = Appearance33
        Appearance34.TextHAlignAsString = "Left"
        Me.cbxRemission.DisplayLayout.Override.HeaderAppearance = Appearance34
        Me.cbxRemission.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxRemission.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.cbxRemission.DisplayLayout.Override.RowAppearance = Appearance35
        Me.cbxRemission.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxRemission.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.cbxRemission.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxRemission.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxRemission.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxRemission.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxRemission.Location = New System.Drawing.Point(596, 150)
        Me.cbxRemission.Name = "cbxRemission"
        Me.cbxRemission.Size = New System.Drawing.Size(100, 22)
        Me.cbxRemission.TabIndex = 2
        Me.cbxRemission.Visible = False
        '
        'cbxLeaveReason
        '
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxLeaveReason.DisplayLayout.Appearance = Appearance37
        Me.cbxLeaveReason.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxLeaveReason.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLeaveReason.DisplayLayout.GroupByBox.Appearance = Appearance38
        Appearance39.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLeaveReason.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance39
        Me.cbxLeaveReason.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance40.BackColor2 = System.Drawing.SystemColors.Control
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLeaveReason.DisplayLayout.GroupByBox.PromptAppearance = Appearance40
        Me.cbxLeaveReason.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxLeaveReason.DisplayLayout.MaxRowScrollRegions = 1
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxLeaveReason.DisplayLayout.Override.ActiveCellAppearance = Appearance41
        Appearance42.BackColor = System.Drawing.SystemColors.Highlight
        Appearance42.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxLeaveReason.DisplayLayout.Override.ActiveRowAppearance = Appearance42
        Me.cbxLeaveReason.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxLeaveReason.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Me.cbxLeaveReason.DisplayLayout.Override.CardAreaAppearance = Appearance43
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Appearance44.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxLeaveReason.DisplayLayout.Override.CellAppearance = Appearance44
        Me.cbxLeaveReason.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxLeaveReason.DisplayLayout.Override.CellPadding = 0
        Appearance45.BackColor = System.Drawing.SystemColors.Control
        Appearance45.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance45.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance45.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLeaveReason.DisplayLayout.Override.GroupByRowAppearance = Appearance45
        Appearance46.TextHAlignAsString = "Left"
        Me.cbxLeaveReason.DisplayLayout.Override.HeaderAppearance = Appearance46
        Me.cbxLeaveReason.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxLeaveReason.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Me.cbxLeaveReason.DisplayLayout.Override.RowAppearance = Appearance47
        Me.cbxLeaveReason.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxLeaveReason.DisplayLayout.Override.TemplateAddRowAppearance = Appearance48
        Me.cbxLeaveReason.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxLeaveReason.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxLeaveReason.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxLeaveReason.Location = New System.Drawing.Point(432, 203)
        Me.cbxLeaveReason.Name = "cbxLeaveReason"
        Me.cbxLeaveReason.Size = New System.Drawing.Size(100, 22)
        Me.cbxLeaveReason.TabIndex = 16
        Me.cbxLeaveReason.Visible = False
        '
        'TabDetails
        '
        Me.TabDetails.Controls.Add(Me.lblDepartment)
        Me.TabDetails.Controls.Add(Me.cbxDepartment)
        Me.TabDetails.Controls.Add(Me.lblLedgerCode)
        Me.TabDetails.Controls.Add(Me.cbxLedgerCode)
        Me.TabDetails.Controls.Add(Me.chkGroupMembership)
        Me.TabDetails.Controls.Add(Me.chkCentreAttendance)
        Me.TabDetails.Controls.Add(Me.UltraLabel1)
        Me.TabDetails.Controls.Add(Me.cbxSubscriptionBillingType)
        Me.TabDetails.Controls.Add(Me.lblActivityRate)
        Me.TabDetails.Controls.Add(Me.cbxDefaultActivityRate)
        Me.TabDetails.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabDetails.Name = "TabDetails"
        Me.TabDetails.Size = New System.Drawing.Size(981, 336)
        '
        'lblDepartment
        '
        Appearance49.TextHAlignAsString = "Right"
        Me.lblDepartment.Appearance = Appearance49
        Me.lblDepartment.Location = New System.Drawing.Point(42, 103)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(79, 23)
        Me.lblDepartment.TabIndex = 11
        Me.lblDepartment.Text = "Department:"
        '
        'cbxDepartment
        '
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxDepartment.DisplayLayout.Appearance = Appearance50
        Me.cbxDepartment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxDepartment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance51.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance51.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance51.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.GroupByBox.Appearance = Appearance51
        Appearance52.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance52
        Me.cbxDepartment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance53.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance53.BackColor2 = System.Drawing.SystemColors.Control
        Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance53.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.PromptAppearance = Appearance53
        Me.cbxDepartment.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxDepartment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance54.BackColor = System.Drawing.SystemColors.Window
        Appearance54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxDepartment.DisplayLayout.Override.ActiveCellAppearance = Appearance54
        Appearance55.BackColor = System.Drawing.SystemColors.Highlight
        Appearance55.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxDepartment.DisplayLayout.Override.ActiveRowAppearance = Appearance55
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.CardAreaAppearance = Appearance56
        Appearance57.BorderColor = System.Drawing.Color.Silver
        Appearance57.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxDepartment.DisplayLayout.Override.CellAppearance = Appearance57
        Me.cbxDepartment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxDepartment.DisplayLayout.Override.CellPadding = 0
        Appearance58.BackColor = System.Drawing.SystemColors.Control
        Appearance58.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance58.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance58.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.GroupByRowAppearance = Appearance58
        Appearance59.TextHAlignAsString = "Left"
        Me.cbxDepartment.DisplayLayout.Override.HeaderAppearance = Appearance59
        Me.cbxDepartment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxDepartment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance60.BackColor = System.Drawing.SystemColors.Window
        Appearance60.BorderColor = System.Drawing.Color.Silver
        Me.cbxDepartment.DisplayLayout.Override.RowAppearance = Appearance60
        Me.cbxDepartment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance61.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxDepartment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance61
        Me.cbxDepartment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxDepartment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxDepartment.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxDepartment.Location = New System.Drawing.Point(127, 100)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(189, 22)
        Me.cbxDepartment.TabIndex = 10
        '
        'lblLedgerCode
        '
        Appearance62.TextHAlignAsString = "Right"
        Me.lblLedgerCode.Appearance = Appearance62
        Me.lblLedgerCode.Location = New System.Drawing.Point(21, 74)
        Me.lblLedgerCode.Name = "lblLedgerCode"
        Me.lblLedgerCode.Size = New System.Drawing.Size(100, 23)
        Me.lblLedgerCode.TabIndex = 9
        Me.lblLedgerCode.Text = "Ledger Code:"
        UltraToolTipInfo2.ToolTipTextFormatted = "Select the default charge category<br/>that applies to members of<br/>this Subscr" &
    "iption.<br/>"
        UltraToolTipInfo2.ToolTipTitle = "Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLedgerCode, UltraToolTipInfo2)
        '
        'cbxLedgerCode
        '
        Me.cbxLedgerCode.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxLedgerCode.LimitToList = True
        Me.cbxLedgerCode.Location = New System.Drawing.Point(127, 71)
        Me.cbxLedgerCode.MaxDropDownItems = 10
        Me.cbxLedgerCode.Name = "cbxLedgerCode"
        Me.cbxLedgerCode.Size = New System.Drawing.Size(189, 22)
        Me.cbxLedgerCode.TabIndex = 4
        UltraToolTipInfo3.ToolTipTextFormatted = "Tick this box to select a Ledger<br/>Code for this Subscription."
        UltraToolTipInfo3.ToolTipTitle = "Ledger Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxLedgerCode, UltraToolTipInfo3)
        '
        'chkGroupMembership
        '
        Me.chkGroupMembership.Location = New System.Drawing.Point(127, 164)
        Me.chkGroupMembership.Name = "chkGroupMembership"
        Me.chkGroupMembership.Size = New System.Drawing.Size(251, 20)
        Me.chkGroupMembership.TabIndex = 8
        Me.chkGroupMembership.Text = "Covers Group Membership"
        UltraToolTipInfo4.ToolTipTextFormatted = "Select whether this subscription covers&edsp;<br/>group membership"
        UltraToolTipInfo4.ToolTipTitle = "Group Membership"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkGroupMembership, UltraToolTipInfo4)
        '
        'chkCentreAttendance
        '
        Me.chkCentreAttendance.Location = New System.Drawing.Point(127, 138)
        Me.chkCentreAttendance.Name = "chkCentreAttendance"
        Me.chkCentreAttendance.Size = New System.Drawing.Size(251, 20)
        Me.chkCentreAttendance.TabIndex = 7
        Me.chkCentreAttendance.Text = "Covers Centre Attendance"
        UltraToolTipInfo5.ToolTipTextFormatted = "Select whether this subscription covers&edsp;<br/>centre attendance<br/>"
        UltraToolTipInfo5.ToolTipTitle = "Centre Attendance"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCentreAttendance, UltraToolTipInfo5)
        '
        'UltraLabel1
        '
        Appearance63.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance63
        Me.UltraLabel1.Location = New System.Drawing.Point(21, 15)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel1.TabIndex = 2
        Me.UltraLabel1.Text = "Billing Type:"
        UltraToolTipInfo6.ToolTipTextFormatted = "Select the Billing Type<br/>for this Subscription.<br/>"
        UltraToolTipInfo6.ToolTipTitle = "Billing Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo6)
        '
        'cbxSubscriptionBillingType
        '
        Me.cbxSubscriptionBillingType.Location = New System.Drawing.Point(127, 15)
        Me.cbxSubscriptionBillingType.Name = "cbxSubscriptionBillingType"
        Me.cbxSubscriptionBillingType.Size = New System.Drawing.Size(189, 22)
        Me.cbxSubscriptionBillingType.TabIndex = 1
        UltraToolTipInfo7.ToolTipTextFormatted = "Select the Billing Type<br/>for this Subscription.<br/>"
        UltraToolTipInfo7.ToolTipTitle = "Billing Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSubscriptionBillingType, UltraToolTipInfo7)
        '
        'lblActivityRate
        '
        Appearance64.TextHAlignAsString = "Right"
        Me.lblActivityRate.Appearance = Appearance64
        Me.lblActivityRate.Location = New System.Drawing.Point(21, 45)
        Me.lblActivityRate.Name = "lblActivityRate"
        Me.lblActivityRate.Size = New System.Drawing.Size(100, 23)
        Me.lblActivityRate.TabIndex = 0
        Me.lblActivityRate.Text = "Default Charge:"
        UltraToolTipInfo8.ToolTipTextFormatted = "Select the default charge category<br/>that applies to members of<br/>this Subscr" &
    "iption.<br/>"
        UltraToolTipInfo8.ToolTipTitle = "Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblActivityRate, UltraToolTipInfo8)
        '
        'cbxDefaultActivityRate
        '
        Me.cbxDefaultActivityRate.Location = New System.Drawing.Point(127, 43)
        Me.cbxDefaultActivityRate.Name = "cbxDefaultActivityRate"
        Me.cbxDefaultActivityRate.Size = New System.Drawing.Size(189, 22)
        Me.cbxDefaultActivityRate.TabIndex = 2
        UltraToolTipInfo9.ToolTipTextFormatted = "Select the default charge category<br/>that applies to members of<br/>this Subscr" &
    "iption.<br/>"
        UltraToolTipInfo9.ToolTipTitle = "Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDefaultActivityRate, UltraToolTipInfo9)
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
        Me.TabCurrentMembers.Size = New System.Drawing.Size(981, 336)
        '
        'TabCurrentMembers_Fill_Panel
        '
        Me.TabCurrentMembers_Fill_Panel.Controls.Add(Me.cbxActivityRate)
        Me.TabCurrentMembers_Fill_Panel.Controls.Add(Me.cbxRemission)
        Me.TabCurrentMembers_Fill_Panel.Controls.Add(Me.cbxPayerRemission)
        Me.TabCurrentMembers_Fill_Panel.Controls.Add(Me.dgMembers)
        Me.TabCurrentMembers_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabCurrentMembers_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCurrentMembers_Fill_Panel.Location = New System.Drawing.Point(0, 27)
        Me.TabCurrentMembers_Fill_Panel.Name = "TabCurrentMembers_Fill_Panel"
        Me.TabCurrentMembers_Fill_Panel.Size = New System.Drawing.Size(981, 309)
        Me.InboxControlStyler1.SetStyleSettings(Me.TabCurrentMembers_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.TabCurrentMembers_Fill_Panel.TabIndex = 0
        '
        'dgMembers
        '
        Me.dgMembers.DataSource = Me.bsCurrentMembers
        Me.dgMembers.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn386.Header.VisiblePosition = 5
        UltraGridColumn386.Hidden = True
        UltraGridColumn387.Header.VisiblePosition = 2
        UltraGridColumn387.Hidden = True
        UltraGridColumn388.Header.Caption = "Pupil Name"
        UltraGridColumn388.Header.VisiblePosition = 0
        UltraGridColumn389.Header.VisiblePosition = 6
        UltraGridColumn389.Hidden = True
        UltraGridColumn390.Header.VisiblePosition = 7
        UltraGridColumn390.Hidden = True
        UltraGridColumn391.Header.VisiblePosition = 8
        UltraGridColumn391.Hidden = True
        UltraGridColumn392.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn392.Header.Caption = "Start Date"
        UltraGridColumn392.Header.VisiblePosition = 1
        UltraGridColumn392.Width = 67
        UltraGridColumn393.Header.VisiblePosition = 3
        UltraGridColumn394.Header.VisiblePosition = 4
        UltraGridColumn395.Header.VisiblePosition = 11
        UltraGridColumn395.Hidden = True
        UltraGridColumn396.Header.VisiblePosition = 9
        UltraGridColumn396.Hidden = True
        UltraGridColumn397.Header.VisiblePosition = 10
        UltraGridColumn397.Hidden = True
        UltraGridColumn398.Header.VisiblePosition = 13
        UltraGridColumn398.Hidden = True
        UltraGridColumn399.Header.VisiblePosition = 15
        UltraGridColumn400.Header.VisiblePosition = 16
        UltraGridColumn401.Header.VisiblePosition = 12
        UltraGridColumn401.Hidden = True
        UltraGridColumn402.Header.VisiblePosition = 14
        UltraGridColumn402.Hidden = True
        UltraGridBand6.Columns.AddRange(New Object() {UltraGridColumn386, UltraGridColumn387, UltraGridColumn388, UltraGridColumn389, UltraGridColumn390, UltraGridColumn391, UltraGridColumn392, UltraGridColumn393, UltraGridColumn394, UltraGridColumn395, UltraGridColumn396, UltraGridColumn397, UltraGridColumn398, UltraGridColumn399, UltraGridColumn400, UltraGridColumn401, UltraGridColumn402})
        SummarySettings1.DisplayFormat = "Current Members : {0}"
        SummarySettings1.GroupBySummaryValueAppearance = Appearance65
        UltraGridBand6.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings1})
        UltraGridBand6.SummaryFooterCaption = ""
        UltraGridColumn403.Header.VisiblePosition = 0
        UltraGridColumn404.Header.VisiblePosition = 1
        UltraGridColumn405.Header.VisiblePosition = 2
        UltraGridColumn406.Header.VisiblePosition = 3
        UltraGridColumn407.Header.VisiblePosition = 4
        UltraGridColumn408.Header.VisiblePosition = 5
        UltraGridColumn409.Header.VisiblePosition = 6
        UltraGridColumn410.Header.VisiblePosition = 7
        UltraGridColumn411.Header.VisiblePosition = 8
        UltraGridColumn412.Header.VisiblePosition = 9
        UltraGridColumn413.Header.VisiblePosition = 10
        UltraGridColumn414.Header.VisiblePosition = 11
        UltraGridColumn415.Header.VisiblePosition = 12
        UltraGridColumn416.Header.VisiblePosition = 13
        UltraGridColumn417.Header.VisiblePosition = 14
        UltraGridColumn418.Header.VisiblePosition = 15
        UltraGridColumn419.Header.VisiblePosition = 16
        UltraGridColumn420.Header.VisiblePosition = 17
        UltraGridColumn421.Header.VisiblePosition = 18
        UltraGridColumn422.Header.VisiblePosition = 19
        UltraGridColumn423.Header.VisiblePosition = 20
        UltraGridColumn424.Header.VisiblePosition = 21
        UltraGridColumn425.Header.VisiblePosition = 22
        UltraGridColumn426.Header.VisiblePosition = 23
        UltraGridColumn427.Header.VisiblePosition = 24
        UltraGridColumn428.Header.VisiblePosition = 25
        UltraGridColumn429.Header.VisiblePosition = 26
        UltraGridColumn430.Header.VisiblePosition = 27
        UltraGridColumn431.Header.VisiblePosition = 28
        UltraGridColumn432.Header.VisiblePosition = 29
        UltraGridColumn433.Header.VisiblePosition = 30
        UltraGridColumn434.Header.VisiblePosition = 31
        UltraGridColumn435.Header.VisiblePosition = 32
        UltraGridColumn436.Header.VisiblePosition = 33
        UltraGridColumn437.Header.VisiblePosition = 34
        UltraGridColumn438.Header.VisiblePosition = 35
        UltraGridColumn439.Header.VisiblePosition = 36
        UltraGridColumn440.Header.VisiblePosition = 37
        UltraGridColumn441.Header.VisiblePosition = 38
        UltraGridColumn442.Header.VisiblePosition = 40
        UltraGridColumn443.Header.VisiblePosition = 42
        UltraGridColumn444.Header.VisiblePosition = 43
        UltraGridColumn445.Header.VisiblePosition = 44
        UltraGridColumn446.Header.VisiblePosition = 45
        UltraGridColumn447.Header.VisiblePosition = 46
        UltraGridColumn448.Header.VisiblePosition = 50
        UltraGridColumn449.Header.VisiblePosition = 51
        UltraGridColumn450.Header.VisiblePosition = 52
        UltraGridColumn451.Header.VisiblePosition = 39
        UltraGridColumn452.Header.VisiblePosition = 47
        UltraGridColumn453.Header.VisiblePosition = 41
        UltraGridColumn454.Header.VisiblePosition = 48
        UltraGridColumn455.Header.VisiblePosition = 49
        UltraGridColumn456.Header.VisiblePosition = 53
        UltraGridBand7.Columns.AddRange(New Object() {UltraGridColumn403, UltraGridColumn404, UltraGridColumn405, UltraGridColumn406, UltraGridColumn407, UltraGridColumn408, UltraGridColumn409, UltraGridColumn410, UltraGridColumn411, UltraGridColumn412, UltraGridColumn413, UltraGridColumn414, UltraGridColumn415, UltraGridColumn416, UltraGridColumn417, UltraGridColumn418, UltraGridColumn419, UltraGridColumn420, UltraGridColumn421, UltraGridColumn422, UltraGridColumn423, UltraGridColumn424, UltraGridColumn425, UltraGridColumn426, UltraGridColumn427, UltraGridColumn428, UltraGridColumn429, UltraGridColumn430, UltraGridColumn431, UltraGridColumn432, UltraGridColumn433, UltraGridColumn434, UltraGridColumn435, UltraGridColumn436, UltraGridColumn437, UltraGridColumn438, UltraGridColumn439, UltraGridColumn440, UltraGridColumn441, UltraGridColumn442, UltraGridColumn443, UltraGridColumn444, UltraGridColumn445, UltraGridColumn446, UltraGridColumn447, UltraGridColumn448, UltraGridColumn449, UltraGridColumn450, UltraGridColumn451, UltraGridColumn452, UltraGridColumn453, UltraGridColumn454, UltraGridColumn455, UltraGridColumn456})
        UltraGridColumn457.Header.Caption = "Payer"
        UltraGridColumn457.Header.VisiblePosition = 3
        UltraGridColumn458.Header.VisiblePosition = 10
        UltraGridColumn458.Hidden = True
        UltraGridColumn459.Header.Caption = "Sponsor"
        UltraGridColumn459.Header.VisiblePosition = 5
        UltraGridColumn460.Header.Caption = "Period"
        UltraGridColumn460.Header.VisiblePosition = 2
        UltraGridColumn461.Header.Caption = "Year"
        UltraGridColumn461.Header.VisiblePosition = 1
        UltraGridColumn462.Header.VisiblePosition = 13
        UltraGridColumn462.Hidden = True
        UltraGridColumn463.Header.VisiblePosition = 0
        UltraGridColumn463.Hidden = True
        UltraGridColumn464.Header.VisiblePosition = 11
        UltraGridColumn464.Hidden = True
        UltraGridColumn465.Header.VisiblePosition = 12
        UltraGridColumn465.Hidden = True
        UltraGridColumn466.EditorComponent = Me.cbxActivityRate
        UltraGridColumn466.Header.Caption = "Activity Rate"
        UltraGridColumn466.Header.VisiblePosition = 4
        UltraGridColumn466.Width = 129
        UltraGridColumn467.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn467.EditorComponent = Me.cbxPayerRemission
        UltraGridColumn467.Header.Caption = "Payer Remission"
        UltraGridColumn467.Header.VisiblePosition = 7
        UltraGridColumn467.Width = 111
        UltraGridColumn468.EditorComponent = Me.cbxRemission
        UltraGridColumn468.Header.VisiblePosition = 9
        UltraGridColumn468.Width = 111
        UltraGridColumn469.Format = "c"
        UltraGridColumn469.Header.VisiblePosition = 6
        UltraGridColumn470.Format = "c"
        UltraGridColumn470.Header.Caption = "Payer Remission Amount"
        UltraGridColumn470.Header.VisiblePosition = 8
        UltraGridColumn471.Format = "c"
        UltraGridColumn471.Header.Caption = "Remission Amount"
        UltraGridColumn471.Header.VisiblePosition = 14
        UltraGridColumn472.Format = "c"
        UltraGridColumn472.Header.Caption = "Sibling Discount Amount"
        UltraGridColumn472.Header.VisiblePosition = 15
        UltraGridColumn473.Format = "c"
        UltraGridColumn473.Header.Caption = "Multi Member Discount"
        UltraGridColumn473.Header.VisiblePosition = 16
        UltraGridColumn474.Format = "c"
        UltraGridColumn474.Header.Caption = "Enrolment Fee"
        UltraGridColumn474.Header.VisiblePosition = 17
        UltraGridColumn475.Format = "c"
        UltraGridColumn475.Header.Caption = "Goods Value"
        UltraGridColumn475.Header.VisiblePosition = 18
        UltraGridColumn476.Format = "c"
        UltraGridColumn476.Header.Caption = "VAT Value"
        UltraGridColumn476.Header.VisiblePosition = 19
        UltraGridColumn477.Header.VisiblePosition = 20
        UltraGridColumn477.Hidden = True
        UltraGridColumn478.Header.VisiblePosition = 21
        UltraGridColumn478.Hidden = True
        UltraGridColumn479.Header.VisiblePosition = 22
        UltraGridColumn479.Hidden = True
        UltraGridColumn480.Header.VisiblePosition = 23
        UltraGridColumn480.Hidden = True
        UltraGridColumn481.Header.VisiblePosition = 24
        UltraGridColumn481.Hidden = True
        UltraGridColumn482.Header.VisiblePosition = 25
        UltraGridColumn482.Hidden = True
        UltraGridColumn483.Header.VisiblePosition = 33
        UltraGridColumn483.Hidden = True
        UltraGridColumn484.Header.VisiblePosition = 36
        UltraGridColumn484.Hidden = True
        UltraGridColumn485.Format = "c"
        UltraGridColumn485.Header.Caption = "SponsorAmount"
        UltraGridColumn485.Header.VisiblePosition = 28
        UltraGridColumn486.Header.Caption = "Sponsor Invoice No"
        UltraGridColumn486.Header.VisiblePosition = 30
        UltraGridColumn487.Header.VisiblePosition = 27
        UltraGridColumn487.Hidden = True
        UltraGridColumn488.Header.VisiblePosition = 34
        UltraGridColumn488.Hidden = True
        UltraGridColumn489.Header.VisiblePosition = 37
        UltraGridColumn489.Hidden = True
        UltraGridColumn490.Header.VisiblePosition = 32
        UltraGridColumn490.Hidden = True
        UltraGridColumn491.Header.VisiblePosition = 38
        UltraGridColumn491.Hidden = True
        UltraGridColumn492.Header.VisiblePosition = 39
        UltraGridColumn492.Hidden = True
        UltraGridColumn493.Header.VisiblePosition = 26
        UltraGridColumn493.Hidden = True
        UltraGridColumn494.Header.VisiblePosition = 29
        UltraGridColumn494.Hidden = True
        UltraGridColumn495.Header.VisiblePosition = 31
        UltraGridColumn495.Hidden = True
        UltraGridColumn496.Header.VisiblePosition = 35
        UltraGridColumn496.Hidden = True
        UltraGridColumn497.Header.VisiblePosition = 40
        UltraGridColumn497.Hidden = True
        UltraGridBand8.Columns.AddRange(New Object() {UltraGridColumn457, UltraGridColumn458, UltraGridColumn459, UltraGridColumn460, UltraGridColumn461, UltraGridColumn462, UltraGridColumn463, UltraGridColumn464, UltraGridColumn465, UltraGridColumn466, UltraGridColumn467, UltraGridColumn468, UltraGridColumn469, UltraGridColumn470, UltraGridColumn471, UltraGridColumn472, UltraGridColumn473, UltraGridColumn474, UltraGridColumn475, UltraGridColumn476, UltraGridColumn477, UltraGridColumn478, UltraGridColumn479, UltraGridColumn480, UltraGridColumn481, UltraGridColumn482, UltraGridColumn483, UltraGridColumn484, UltraGridColumn485, UltraGridColumn486, UltraGridColumn487, UltraGridColumn488, UltraGridColumn489, UltraGridColumn490, UltraGridColumn491, UltraGridColumn492, UltraGridColumn493, UltraGridColumn494, UltraGridColumn495, UltraGridColumn496, UltraGridColumn497})
        Me.dgMembers.DisplayLayout.BandsSerializer.Add(UltraGridBand6)
        Me.dgMembers.DisplayLayout.BandsSerializer.Add(UltraGridBand7)
        Me.dgMembers.DisplayLayout.BandsSerializer.Add(UltraGridBand8)
        Me.dgMembers.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        Me.dgMembers.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.dgMembers.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgMembers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMembers.ImageList = Me.ImageList1
        Me.dgMembers.Location = New System.Drawing.Point(0, 0)
        Me.dgMembers.Name = "dgMembers"
        Me.dgMembers.Size = New System.Drawing.Size(981, 309)
        Me.dgMembers.TabIndex = 0
        '
        'bsCurrentMembers
        '
        Me.bsCurrentMembers.DataSource = GetType(Tortenix.DataObject.Models.tblSubscriptionMember)
        Me.bsCurrentMembers.Filter = ""
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Archive16.png")
        Me.ImageList1.Images.SetKeyName(1, "New16.png")
        Me.ImageList1.Images.SetKeyName(2, "RemoveItem16.png")
        Me.ImageList1.Images.SetKeyName(3, "ContactCard16.png")
        Me.ImageList1.Images.SetKeyName(4, "UpdatePupilsExtDB16.png")
        Me.ImageList1.Images.SetKeyName(5, "Close16.png")
        Me.ImageList1.Images.SetKeyName(6, "DocumentCheck16.png")
        '
        '_TabCurrentMembers_Toolbars_Dock_Area_Left
        '
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 27)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left.Name = "_TabCurrentMembers_Toolbars_Dock_Area_Left"
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 309)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbCurrentMembers
        '
        'tbCurrentMembers
        '
        Me.tbCurrentMembers.DesignerFlags = 1
        Me.tbCurrentMembers.DockWithinContainer = Me.TabCurrentMembers
        Me.tbCurrentMembers.ImageListSmall = Me.ImageList1
        Me.tbCurrentMembers.ShowFullMenusDelay = 500
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 0
        ButtonTool3.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.IsFirstInGroup = True
        ButtonTool6.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool7.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool7.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7})
        UltraToolbar2.Text = "tbMembership"
        Me.tbCurrentMembers.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar2})
        Appearance66.Image = resources.GetObject("Appearance54.Image")
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance66
        Appearance67.Image = resources.GetObject("Appearance55.Image")
        ButtonTool8.SharedPropsInternal.AppearancesSmall.Appearance = Appearance67
        ButtonTool8.SharedPropsInternal.Caption = "View Member Record"
        Appearance68.Image = resources.GetObject("Appearance56.Image")
        ButtonTool9.SharedPropsInternal.AppearancesLarge.Appearance = Appearance68
        Appearance69.Image = resources.GetObject("Appearance57.Image")
        ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance69
        ButtonTool9.SharedPropsInternal.Caption = "New Member"
        Appearance70.Image = resources.GetObject("Appearance58.Image")
        ButtonTool10.SharedPropsInternal.AppearancesLarge.Appearance = Appearance70
        Appearance71.Image = resources.GetObject("Appearance59.Image")
        ButtonTool10.SharedPropsInternal.AppearancesSmall.Appearance = Appearance71
        ButtonTool10.SharedPropsInternal.Caption = "Enter Finish Date"
        Appearance72.Image = resources.GetObject("Appearance60.Image")
        ButtonTool11.SharedPropsInternal.AppearancesLarge.Appearance = Appearance72
        Appearance73.Image = resources.GetObject("Appearance61.Image")
        ButtonTool11.SharedPropsInternal.AppearancesSmall.Appearance = Appearance73
        ButtonTool11.SharedPropsInternal.Caption = "Remove Member"
        Appearance74.Image = My.Resources.Resources.ProgressPupil32
        ButtonTool12.SharedPropsInternal.AppearancesLarge.Appearance = Appearance74
        Appearance75.Image = resources.GetObject("Appearance63.Image")
        ButtonTool12.SharedPropsInternal.AppearancesSmall.Appearance = Appearance75
        ButtonTool12.SharedPropsInternal.Caption = "Remove Finish Date"
        PopupMenuTool1.SharedPropsInternal.Caption = "PopupMenuCurrentMembers"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16})
        Me.tbCurrentMembers.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12, PopupMenuTool1})
        '
        '_TabCurrentMembers_Toolbars_Dock_Area_Right
        '
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(981, 27)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right.Name = "_TabCurrentMembers_Toolbars_Dock_Area_Right"
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 309)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbCurrentMembers
        '
        '_TabCurrentMembers_Toolbars_Dock_Area_Bottom
        '
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 336)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom.Name = "_TabCurrentMembers_Toolbars_Dock_Area_Bottom"
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(981, 0)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbCurrentMembers
        '
        '_TabCurrentMembers_Toolbars_Dock_Area_Top
        '
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top.Name = "_TabCurrentMembers_Toolbars_Dock_Area_Top"
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(981, 27)
        Me._TabCurrentMembers_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbCurrentMembers
        '
        'tabLeavers
        '
        Me.tabLeavers.Controls.Add(Me.cbxLeaveReason)
        Me.tabLeavers.Controls.Add(Me.dgLeavers)
        Me.tabLeavers.Controls.Add(Me._tabLeavers_Toolbars_Dock_Area_Left)
        Me.tabLeavers.Controls.Add(Me._tabLeavers_Toolbars_Dock_Area_Right)
        Me.tabLeavers.Controls.Add(Me._tabLeavers_Toolbars_Dock_Area_Bottom)
        Me.tabLeavers.Controls.Add(Me._tabLeavers_Toolbars_Dock_Area_Top)
        Me.tabLeavers.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabLeavers.Name = "tabLeavers"
        Me.tabLeavers.Size = New System.Drawing.Size(981, 336)
        '
        'dgLeavers
        '
        Me.dgLeavers.DataSource = Me.bsLeavers
        Me.dgLeavers.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn498.Header.Caption = "Leave Reason Dsc"
        UltraGridColumn498.Header.VisiblePosition = 0
        UltraGridColumn498.Hidden = True
        UltraGridColumn499.Header.Caption = "Payer Name"
        UltraGridColumn499.Header.VisiblePosition = 3
        UltraGridColumn500.Header.Caption = "Pupil Name"
        UltraGridColumn500.Header.VisiblePosition = 4
        UltraGridColumn501.Header.Caption = "Subscription Member ID"
        UltraGridColumn501.Header.VisiblePosition = 2
        UltraGridColumn501.Hidden = True
        UltraGridColumn502.Header.VisiblePosition = 5
        UltraGridColumn502.Hidden = True
        UltraGridColumn503.Header.VisiblePosition = 6
        UltraGridColumn503.Hidden = True
        UltraGridColumn504.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn504.Header.Caption = "Start Date"
        UltraGridColumn504.Header.VisiblePosition = 7
        UltraGridColumn504.Hidden = True
        UltraGridColumn504.Width = 67
        UltraGridColumn505.Header.Caption = "Finish Date"
        UltraGridColumn505.Header.VisiblePosition = 8
        UltraGridColumn506.Header.VisiblePosition = 12
        UltraGridColumn507.EditorComponent = Me.cbxLeaveReason
        UltraGridColumn507.Header.Caption = "Leave Reason"
        UltraGridColumn507.Header.VisiblePosition = 1
        UltraGridColumn507.Width = 176
        UltraGridColumn508.Header.VisiblePosition = 9
        UltraGridColumn508.Hidden = True
        UltraGridColumn509.Header.VisiblePosition = 10
        UltraGridColumn509.Hidden = True
        UltraGridColumn510.Header.VisiblePosition = 13
        UltraGridColumn510.Hidden = True
        UltraGridColumn511.Header.VisiblePosition = 15
        UltraGridColumn512.Header.VisiblePosition = 16
        UltraGridColumn513.Header.VisiblePosition = 11
        UltraGridColumn513.Hidden = True
        UltraGridColumn514.Header.VisiblePosition = 14
        UltraGridColumn514.Hidden = True
        UltraGridBand9.Columns.AddRange(New Object() {UltraGridColumn498, UltraGridColumn499, UltraGridColumn500, UltraGridColumn501, UltraGridColumn502, UltraGridColumn503, UltraGridColumn504, UltraGridColumn505, UltraGridColumn506, UltraGridColumn507, UltraGridColumn508, UltraGridColumn509, UltraGridColumn510, UltraGridColumn511, UltraGridColumn512, UltraGridColumn513, UltraGridColumn514})
        UltraGridBand9.SummaryFooterCaption = ""
        UltraGridColumn515.Header.VisiblePosition = 0
        UltraGridColumn516.Header.VisiblePosition = 1
        UltraGridColumn517.Header.VisiblePosition = 2
        UltraGridColumn518.Header.VisiblePosition = 3
        UltraGridColumn519.Header.VisiblePosition = 4
        UltraGridColumn520.Header.VisiblePosition = 5
        UltraGridColumn521.Header.VisiblePosition = 6
        UltraGridColumn522.Header.VisiblePosition = 7
        UltraGridColumn523.Header.VisiblePosition = 8
        UltraGridColumn524.Header.VisiblePosition = 9
        UltraGridColumn525.Header.VisiblePosition = 10
        UltraGridColumn526.Header.VisiblePosition = 11
        UltraGridColumn527.Header.VisiblePosition = 12
        UltraGridColumn528.Header.VisiblePosition = 13
        UltraGridColumn529.Header.VisiblePosition = 14
        UltraGridColumn530.Header.VisiblePosition = 15
        UltraGridColumn531.Header.VisiblePosition = 16
        UltraGridColumn532.Header.VisiblePosition = 17
        UltraGridColumn533.Header.VisiblePosition = 18
        UltraGridColumn534.Header.VisiblePosition = 19
        UltraGridColumn535.Header.VisiblePosition = 20
        UltraGridColumn536.Header.VisiblePosition = 21
        UltraGridColumn537.Header.VisiblePosition = 22
        UltraGridColumn538.Header.VisiblePosition = 23
        UltraGridColumn539.Header.VisiblePosition = 24
        UltraGridColumn540.Header.VisiblePosition = 25
        UltraGridColumn541.Header.VisiblePosition = 26
        UltraGridColumn542.Header.VisiblePosition = 27
        UltraGridColumn543.Header.VisiblePosition = 28
        UltraGridColumn544.Header.VisiblePosition = 29
        UltraGridColumn545.Header.VisiblePosition = 30
        UltraGridColumn546.Header.VisiblePosition = 31
        UltraGridColumn547.Header.VisiblePosition = 32
        UltraGridColumn548.Header.VisiblePosition = 33
        UltraGridColumn549.Header.VisiblePosition = 34
        UltraGridColumn550.Header.VisiblePosition = 35
        UltraGridColumn551.Header.VisiblePosition = 36
        UltraGridColumn552.Header.VisiblePosition = 37
        UltraGridColumn553.Header.VisiblePosition = 38
        UltraGridColumn554.Header.VisiblePosition = 40
        UltraGridColumn555.Header.VisiblePosition = 42
        UltraGridColumn556.Header.VisiblePosition = 43
        UltraGridColumn557.Header.VisiblePosition = 44
        UltraGridColumn558.Header.VisiblePosition = 45
        UltraGridColumn559.Header.VisiblePosition = 46
        UltraGridColumn560.Header.VisiblePosition = 50
        UltraGridColumn561.Header.VisiblePosition = 51
        UltraGridColumn562.Header.VisiblePosition = 52
        UltraGridColumn563.Header.VisiblePosition = 39
        UltraGridColumn564.Header.VisiblePosition = 47
        UltraGridColumn565.Header.VisiblePosition = 41
        UltraGridColumn566.Header.VisiblePosition = 48
        UltraGridColumn567.Header.VisiblePosition = 49
        UltraGridColumn568.Header.VisiblePosition = 53
        UltraGridBand10.Columns.AddRange(New Object() {UltraGridColumn515, UltraGridColumn516, UltraGridColumn517, UltraGridColumn518, UltraGridColumn519, UltraGridColumn520, UltraGridColumn521, UltraGridColumn522, UltraGridColumn523, UltraGridColumn524, UltraGridColumn525, UltraGridColumn526, UltraGridColumn527, UltraGridColumn528, UltraGridColumn529, UltraGridColumn530, UltraGridColumn531, UltraGridColumn532, UltraGridColumn533, UltraGridColumn534, UltraGridColumn535, UltraGridColumn536, UltraGridColumn537, UltraGridColumn538, UltraGridColumn539, UltraGridColumn540, UltraGridColumn541, UltraGridColumn542, UltraGridColumn543, UltraGridColumn544, UltraGridColumn545, UltraGridColumn546, UltraGridColumn547, UltraGridColumn548, UltraGridColumn549, UltraGridColumn550, UltraGridColumn551, UltraGridColumn552, UltraGridColumn553, UltraGridColumn554, UltraGridColumn555, UltraGridColumn556, UltraGridColumn557, UltraGridColumn558, UltraGridColumn559, UltraGridColumn560, UltraGridColumn561, UltraGridColumn562, UltraGridColumn563, UltraGridColumn564, UltraGridColumn565, UltraGridColumn566, UltraGridColumn567, UltraGridColumn568})
        UltraGridColumn569.Header.Caption = "Payer"
        UltraGridColumn569.Header.VisiblePosition = 2
        UltraGridColumn570.Header.Caption = "Remission Description"
        UltraGridColumn570.Header.VisiblePosition = 16
        UltraGridColumn570.Hidden = True
        UltraGridColumn571.Header.Caption = "Sponsor"
        UltraGridColumn571.Header.VisiblePosition = 4
        UltraGridColumn572.Header.Caption = "Period"
        UltraGridColumn572.Header.VisiblePosition = 1
        UltraGridColumn573.Header.Caption = "Year"
        UltraGridColumn573.Header.VisiblePosition = 0
        UltraGridColumn574.Header.Caption = "Billing Period No"
        UltraGridColumn574.Header.VisiblePosition = 19
        UltraGridColumn574.Hidden = True
        UltraGridColumn575.Header.VisiblePosition = 15
        UltraGridColumn575.Hidden = True
        UltraGridColumn576.Header.VisiblePosition = 17
        UltraGridColumn576.Hidden = True
        UltraGridColumn577.Header.VisiblePosition = 18
        UltraGridColumn577.Hidden = True
        UltraGridColumn578.EditorComponent = Me.cbxActivityRate
        UltraGridColumn578.Header.Caption = "Activity Rate"
        UltraGridColumn578.Header.VisiblePosition = 3
        UltraGridColumn578.Width = 127
        UltraGridColumn579.EditorComponent = Me.cbxRemission
        UltraGridColumn579.Header.Caption = "Payer Remission"
        UltraGridColumn579.Header.VisiblePosition = 6
        UltraGridColumn580.EditorComponent = Me.cbxRemission
        UltraGridColumn580.Header.VisiblePosition = 8
        UltraGridColumn581.Format = "c"
        UltraGridColumn581.Header.VisiblePosition = 5
        UltraGridColumn582.Format = "c"
        UltraGridColumn582.Header.Caption = "Payer Remission Amount"
        UltraGridColumn582.Header.VisiblePosition = 7
        UltraGridColumn583.Format = "c"
        UltraGridColumn583.Header.Caption = "Remission Amount"
        UltraGridColumn583.Header.VisiblePosition = 9
        UltraGridColumn584.Format = "c"
        UltraGridColumn584.Header.Caption = "Sibling Discount Amount"
        UltraGridColumn584.Header.VisiblePosition = 10
        UltraGridColumn585.Format = "c"
        UltraGridColumn585.Header.Caption = "Multi Member Discount"
        UltraGridColumn585.Header.VisiblePosition = 11
        UltraGridColumn586.Format = "c"
        UltraGridColumn586.Header.Caption = "Enrolment Fee"
        UltraGridColumn586.Header.VisiblePosition = 12
        UltraGridColumn587.Format = "c"
        UltraGridColumn587.Header.Caption = "Goods Value"
        UltraGridColumn587.Header.VisiblePosition = 13
        UltraGridColumn588.Format = "c"
        UltraGridColumn588.Header.Caption = "VAT Value"
        UltraGridColumn588.Header.VisiblePosition = 14
        UltraGridColumn589.Header.VisiblePosition = 20
        UltraGridColumn589.Hidden = True
        UltraGridColumn590.Header.Caption = "Calculation Description"
        UltraGridColumn590.Header.VisiblePosition = 21
        UltraGridColumn590.Hidden = True
        UltraGridColumn591.Header.Caption = "Billing Narrative"
        UltraGridColumn591.Header.VisiblePosition = 22
        UltraGridColumn591.Hidden = True
        UltraGridColumn592.Header.VisiblePosition = 23
        UltraGridColumn592.Hidden = True
        UltraGridColumn593.Header.VisiblePosition = 24
        UltraGridColumn593.Hidden = True
        UltraGridColumn594.Header.VisiblePosition = 25
        UltraGridColumn594.Hidden = True
        UltraGridColumn595.Header.Caption = "Billing From Date"
        UltraGridColumn595.Header.VisiblePosition = 33
        UltraGridColumn595.Hidden = True
        UltraGridColumn596.Header.VisiblePosition = 36
        UltraGridColumn596.Hidden = True
        UltraGridColumn597.Format = "c"
        UltraGridColumn597.Header.Caption = "Sponsor Amount"
        UltraGridColumn597.Header.VisiblePosition = 28
        UltraGridColumn598.Header.Caption = "Sponsor Invoice No"
        UltraGridColumn598.Header.VisiblePosition = 30
        UltraGridColumn599.Header.VisiblePosition = 27
        UltraGridColumn599.Hidden = True
        UltraGridColumn600.Header.VisiblePosition = 34
        UltraGridColumn600.Hidden = True
        UltraGridColumn601.Header.VisiblePosition = 37
        UltraGridColumn601.Hidden = True
        UltraGridColumn602.Header.VisiblePosition = 32
        UltraGridColumn602.Hidden = True
        UltraGridColumn603.Header.VisiblePosition = 38
        UltraGridColumn603.Hidden = True
        UltraGridColumn604.Header.VisiblePosition = 39
        UltraGridColumn604.Hidden = True
        UltraGridColumn605.Header.VisiblePosition = 26
        UltraGridColumn605.Hidden = True
        UltraGridColumn606.Header.VisiblePosition = 29
        UltraGridColumn606.Hidden = True
        UltraGridColumn607.Header.VisiblePosition = 31
        UltraGridColumn607.Hidden = True
        UltraGridColumn608.Header.VisiblePosition = 35
        UltraGridColumn608.Hidden = True
        UltraGridColumn609.Header.VisiblePosition = 40
        UltraGridColumn609.Hidden = True
        UltraGridBand11.Columns.AddRange(New Object() {UltraGridColumn569, UltraGridColumn570, UltraGridColumn571, UltraGridColumn572, UltraGridColumn573, UltraGridColumn574, UltraGridColumn575, UltraGridColumn576, UltraGridColumn577, UltraGridColumn578, UltraGridColumn579, UltraGridColumn580, UltraGridColumn581, UltraGridColumn582, UltraGridColumn583, UltraGridColumn584, UltraGridColumn585, UltraGridColumn586, UltraGridColumn587, UltraGridColumn588, UltraGridColumn589, UltraGridColumn590, UltraGridColumn591, UltraGridColumn592, UltraGridColumn593, UltraGridColumn594, UltraGridColumn595, UltraGridColumn596, UltraGridColumn597, UltraGridColumn598, UltraGridColumn599, UltraGridColumn600, UltraGridColumn601, UltraGridColumn602, UltraGridColumn603, UltraGridColumn604, UltraGridColumn605, UltraGridColumn606, UltraGridColumn607, UltraGridColumn608, UltraGridColumn609})
        Me.dgLeavers.DisplayLayout.BandsSerializer.Add(UltraGridBand9)
        Me.dgLeavers.DisplayLayout.BandsSerializer.Add(UltraGridBand10)
        Me.dgLeavers.DisplayLayout.BandsSerializer.Add(UltraGridBand11)
        Me.dgLeavers.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        Me.dgLeavers.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.dgLeavers.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgLeavers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgLeavers.ImageList = Me.ImageList1
        Me.dgLeavers.Location = New System.Drawing.Point(0, 27)
        Me.dgLeavers.Name = "dgLeavers"
        Me.dgLeavers.Size = New System.Drawing.Size(981, 309)
        Me.dgLeavers.TabIndex = 11
        '
        'bsLeavers
        '
        Me.bsLeavers.DataSource = GetType(Tortenix.DataObject.Models.tblSubscriptionMember)
        Me.bsLeavers.Filter = "LeaveReason<>0"
        '
        '_tabLeavers_Toolbars_Dock_Area_Left
        '
        Me._tabLeavers_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabLeavers_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._tabLeavers_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._tabLeavers_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabLeavers_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 27)
        Me._tabLeavers_Toolbars_Dock_Area_Left.Name = "_tabLeavers_Toolbars_Dock_Area_Left"
        Me._tabLeavers_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 309)
        Me._tabLeavers_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbLeavers
        '
        'tbLeavers
        '
        Me.tbLeavers.DesignerFlags = 1
        Me.tbLeavers.DockWithinContainer = Me.tabLeavers
        Me.tbLeavers.ImageListSmall = Me.ImageList1
        Me.tbLeavers.ShowFullMenusDelay = 500
        UltraToolbar3.DockedColumn = 0
        UltraToolbar3.DockedRow = 0
        ButtonTool17.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool17.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        UltraToolbar3.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool17})
        UltraToolbar3.Text = "tbLeavers"
        Me.tbLeavers.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar3})
        Appearance76.Image = resources.GetObject("Appearance76.Image")
        ButtonTool18.SharedPropsInternal.AppearancesLarge.Appearance = Appearance76
        ButtonTool18.SharedPropsInternal.AppearancesSmall.Appearance = Appearance75
        ButtonTool18.SharedPropsInternal.Caption = "Remove Finish Date"
        PopupMenuTool2.SharedPropsInternal.Caption = "PopupMenuLeavers"
        PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool19})
        Me.tbLeavers.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool18, PopupMenuTool2})
        '
        '_tabLeavers_Toolbars_Dock_Area_Right
        '
        Me._tabLeavers_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabLeavers_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._tabLeavers_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._tabLeavers_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabLeavers_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(981, 27)
        Me._tabLeavers_Toolbars_Dock_Area_Right.Name = "_tabLeavers_Toolbars_Dock_Area_Right"
        Me._tabLeavers_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 309)
        Me._tabLeavers_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbLeavers
        '
        '_tabLeavers_Toolbars_Dock_Area_Bottom
        '
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 336)
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.Name = "_tabLeavers_Toolbars_Dock_Area_Bottom"
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(981, 0)
        Me._tabLeavers_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbLeavers
        '
        '_tabLeavers_Toolbars_Dock_Area_Top
        '
        Me._tabLeavers_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabLeavers_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._tabLeavers_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._tabLeavers_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabLeavers_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._tabLeavers_Toolbars_Dock_Area_Top.Name = "_tabLeavers_Toolbars_Dock_Area_Top"
        Me._tabLeavers_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(981, 27)
        Me._tabLeavers_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbLeavers
        '
        'lblSubscriptionName
        '
        Appearance77.TextHAlignAsString = "Right"
        Me.lblSubscriptionName.Appearance = Appearance77
        Me.lblSubscriptionName.Location = New System.Drawing.Point(15, 9)
        Me.lblSubscriptionName.Name = "lblSubscriptionName"
        Me.lblSubscriptionName.Size = New System.Drawing.Size(121, 21)
        Me.lblSubscriptionName.TabIndex = 0
        Me.lblSubscriptionName.Text = "Subscription Name:"
        UltraToolTipInfo10.ToolTipTextFormatted = "Type a name for<br/>this Subscription.<br/>"
        UltraToolTipInfo10.ToolTipTitle = "Subscription Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblSubscriptionName, UltraToolTipInfo10)
        '
        'txtSubscriptionName
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtSubscriptionName, Tortenix.CoreV4.EnableType.CanEdit)
        Me.txtSubscriptionName.Location = New System.Drawing.Point(142, 9)
        Me.txtSubscriptionName.Name = "txtSubscriptionName"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtSubscriptionName, 2)
        Me.txtSubscriptionName.Size = New System.Drawing.Size(319, 21)
        Me.txtSubscriptionName.TabIndex = 1
        UltraToolTipInfo11.ToolTipTextFormatted = "Type a name for<br/>this Subscription.<br/>"
        UltraToolTipInfo11.ToolTipTitle = "Subscription Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSubscriptionName, UltraToolTipInfo11)
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabDetails)
        Me.TabControl1.Controls.Add(Me.TabCurrentMembers)
        Me.TabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.TabControl1.Controls.Add(Me.tabLeavers)
        Me.TabControl1.Location = New System.Drawing.Point(0, 36)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.TabControl1.Size = New System.Drawing.Size(985, 362)
        Me.TabControl1.TabIndex = 2
        UltraTab1.Key = "Details"
        UltraTab1.TabPage = Me.TabDetails
        UltraTab1.Text = "Details"
        UltraTab2.Key = "CurrentMembers"
        UltraTab2.TabPage = Me.TabCurrentMembers
        UltraTab2.Text = "Current Members"
        UltraTab3.Key = "Leavers"
        UltraTab3.TabPage = Me.tabLeavers
        UltraTab3.Text = "Leavers"
        Me.TabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(981, 336)
        '
        'frmSubscription
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(985, 587)
        Me.Name = "frmSubscription"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Subscriptions"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPayerRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLeaveReason, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabDetails.ResumeLayout(False)
        Me.TabDetails.PerformLayout()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroupMembership, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCentreAttendance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubscriptionBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDefaultActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCurrentMembers.ResumeLayout(False)
        Me.TabCurrentMembers_Fill_Panel.ResumeLayout(False)
        Me.TabCurrentMembers_Fill_Panel.PerformLayout()
        CType(Me.dgMembers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsCurrentMembers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCurrentMembers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLeavers.ResumeLayout(False)
        Me.tabLeavers.PerformLayout()
        CType(Me.dgLeavers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLeavers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbLeavers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubscriptionName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        CType(Me.DataView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
