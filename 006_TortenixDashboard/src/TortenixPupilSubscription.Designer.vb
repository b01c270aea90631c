<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixPupilSubscription
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblSubscriptionMember", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LeaveReasonDsc")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerName")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilName")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionMemberId")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionId")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FinishDate")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LeaveReason")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidByDirectDebit")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblLeaveReason")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscription")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscriptionApplications")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscriptionMemberBillingPeriods")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblSubscriptionApplications", 0)
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionApplicationID")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionID")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionMemberID")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodID")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DebtorID")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRateID")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionID")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorID")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorInvoiceTransID")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemissionID")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceTransID")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FundingID")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemissionAmt")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionAmt")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SiblingDiscountAmt")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MultiMemberDiscount")
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Charge")
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EnrolmentFee")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GoodsValue")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATValue")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CalculationDsc")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingNarrative")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingFromDate")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Sponsor")
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorAmt")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidWithApplication")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentType")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentNotes")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChequeNo")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceSetID")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATCode")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TransNo")
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LedgerCodeID")
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Department")
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionName")
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingPeriod")
        Dim UltraGridColumn59 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDepartment")
        Dim UltraGridColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceByInvoiceTransID")
        Dim UltraGridColumn62 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceBySponsorInvoiceTransID")
        Dim UltraGridColumn63 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblFunding")
        Dim UltraGridColumn64 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblLedgerCode")
        Dim UltraGridColumn65 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn66 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByRemissionID")
        Dim UltraGridColumn67 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByPayerRemissionID")
        Dim UltraGridColumn68 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSponsor")
        Dim UltraGridColumn69 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscription")
        Dim UltraGridColumn70 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscriptionMember")
        Dim UltraGridColumn71 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblSubscriptionMemberBillingPeriods", 0)
        Dim UltraGridColumn72 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerName")
        Dim UltraGridColumn73 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionDsc")
        Dim UltraGridColumn74 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorDsc")
        Dim UltraGridColumn75 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodDsc")
        Dim UltraGridColumn76 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodYear")
        Dim UltraGridColumn77 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriodNo")
        Dim UltraGridColumn78 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionMemberBillingPeriod")
        Dim UltraGridColumn79 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubscriptionMemberID")
        Dim UltraGridColumn80 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingPeriod")
        Dim UltraGridColumn81 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate")
        Dim UltraGridColumn82 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemission")
        Dim UltraGridColumn83 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Remission")
        Dim UltraGridColumn84 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Charge")
        Dim UltraGridColumn85 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemissionAmt")
        Dim UltraGridColumn86 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionAmt")
        Dim UltraGridColumn87 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SiblingDiscountAmt")
        Dim UltraGridColumn88 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MultiMemberDiscount")
        Dim UltraGridColumn89 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EnrolmentFee")
        Dim UltraGridColumn90 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GoodsValue")
        Dim UltraGridColumn91 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATValue")
        Dim UltraGridColumn92 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Status")
        Dim UltraGridColumn93 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CalculationDsc")
        Dim UltraGridColumn94 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingNarrative")
        Dim UltraGridColumn95 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim UltraGridColumn96 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceTransID")
        Dim UltraGridColumn97 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Funding")
        Dim UltraGridColumn98 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingFromDate")
        Dim UltraGridColumn99 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Sponsor")
        Dim UltraGridColumn100 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorAmt")
        Dim UltraGridColumn101 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SponsorInvoiceTransID")
        Dim UltraGridColumn102 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn103 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingPeriod")
        Dim UltraGridColumn104 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn105 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceByInvoiceTransID")
        Dim UltraGridColumn106 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoiceBySponsorInvoiceTransID")
        Dim UltraGridColumn107 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblFunding")
        Dim UltraGridColumn108 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByRemission")
        Dim UltraGridColumn109 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByPayerRemission")
        Dim UltraGridColumn110 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSponsor")
        Dim UltraGridColumn111 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubscriptionMember")
        Dim UltraGridColumn112 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Subscription")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Subscription")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewBillingLog")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewBillingLog")
        Dim Appearance3_32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3_16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuSubscriptions")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewBillingLog")
        Me.cbxSubscription = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCharge = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TortenixPupilSubscription_Fill_Panel = New System.Windows.Forms.Panel()
        Me.dgSubscription = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsSubscription = New System.Windows.Forms.BindingSource(Me.components)
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbPupilSubscription = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.cbxSubscription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCharge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TortenixPupilSubscription_Fill_Panel.SuspendLayout()
        CType(Me.dgSubscription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsSubscription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPupilSubscription, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxSubscription
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSubscription.DisplayLayout.Appearance = Appearance12
        Me.cbxSubscription.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSubscription.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSubscription.DisplayLayout.GroupByBox.Appearance = Appearance8
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSubscription.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance6
        Me.cbxSubscription.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance1.BackColor2 = System.Drawing.SystemColors.Control
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSubscription.DisplayLayout.GroupByBox.PromptAppearance = Appearance1
        Me.cbxSubscription.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSubscription.DisplayLayout.MaxRowScrollRegions = 1
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSubscription.DisplayLayout.Override.ActiveCellAppearance = Appearance9
        Appearance3.BackColor = System.Drawing.SystemColors.Highlight
        Appearance3.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSubscription.DisplayLayout.Override.ActiveRowAppearance = Appearance3
        Me.cbxSubscription.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSubscription.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSubscription.DisplayLayout.Override.CardAreaAppearance = Appearance5
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Appearance4.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSubscription.DisplayLayout.Override.CellAppearance = Appearance4
        Me.cbxSubscription.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxSubscription.DisplayLayout.Override.CellPadding = 0
        Appearance7.BackColor = System.Drawing.SystemColors.Control
        Appearance7.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance7.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance7.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSubscription.DisplayLayout.Override.GroupByRowAppearance = Appearance7
        Appearance11.TextHAlignAsString = "Left"
        Me.cbxSubscription.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.cbxSubscription.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxSubscription.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Me.cbxSubscription.DisplayLayout.Override.RowAppearance = Appearance10
        Me.cbxSubscription.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSubscription.DisplayLayout.Override.TemplateAddRowAppearance = Appearance2
        Me.cbxSubscription.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSubscription.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSubscription.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSubscription.Location = New System.Drawing.Point(601, 145)
        Me.cbxSubscription.Name = "cbxSubscription"
        Me.cbxSubscription.Size = New System.Drawing.Size(100, 22)
        Me.cbxSubscription.TabIndex = 3
        Me.cbxSubscription.Visible = False
        '
        'cbxCharge
        '
        Appearance54.BackColor = System.Drawing.SystemColors.Window
        Appearance54.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxCharge.DisplayLayout.Appearance = Appearance54
        Me.cbxCharge.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxCharge.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance50.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance50.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance50.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCharge.DisplayLayout.GroupByBox.Appearance = Appearance50
        Appearance48.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCharge.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance48
        Me.cbxCharge.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance46.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance46.BackColor2 = System.Drawing.SystemColors.Control
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance46.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCharge.DisplayLayout.GroupByBox.PromptAppearance = Appearance46
        Me.cbxCharge.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxCharge.DisplayLayout.MaxRowScrollRegions = 1
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxCharge.DisplayLayout.Override.ActiveCellAppearance = Appearance44
        Appearance42.BackColor = System.Drawing.SystemColors.Highlight
        Appearance42.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxCharge.DisplayLayout.Override.ActiveRowAppearance = Appearance42
        Me.cbxCharge.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxCharge.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Me.cbxCharge.DisplayLayout.Override.CardAreaAppearance = Appearance41
        Appearance40.BorderColor = System.Drawing.Color.Silver
        Appearance40.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxCharge.DisplayLayout.Override.CellAppearance = Appearance40
        Me.cbxCharge.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxCharge.DisplayLayout.Override.CellPadding = 0
        Appearance38.BackColor = System.Drawing.SystemColors.Control
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCharge.DisplayLayout.Override.GroupByRowAppearance = Appearance38
        Appearance36.TextHAlignAsString = "Left"
        Me.cbxCharge.DisplayLayout.Override.HeaderAppearance = Appearance36
        Me.cbxCharge.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxCharge.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Appearance34.BorderColor = System.Drawing.Color.Silver
        Me.cbxCharge.DisplayLayout.Override.RowAppearance = Appearance34
        Me.cbxCharge.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance32.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxCharge.DisplayLayout.Override.TemplateAddRowAppearance = Appearance32
        Me.cbxCharge.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxCharge.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxCharge.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxCharge.Location = New System.Drawing.Point(601, 118)
        Me.cbxCharge.Name = "cbxCharge"
        Me.cbxCharge.Size = New System.Drawing.Size(100, 22)
        Me.cbxCharge.TabIndex = 2
        Me.cbxCharge.Visible = False
        '
        'TortenixPupilSubscription_Fill_Panel
        '
        Me.TortenixPupilSubscription_Fill_Panel.Controls.Add(Me.cbxSubscription)
        Me.TortenixPupilSubscription_Fill_Panel.Controls.Add(Me.cbxCharge)
        Me.TortenixPupilSubscription_Fill_Panel.Controls.Add(Me.dgSubscription)
        Me.TortenixPupilSubscription_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TortenixPupilSubscription_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPupilSubscription_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.TortenixPupilSubscription_Fill_Panel.Name = "TortenixPupilSubscription_Fill_Panel"
        Me.TortenixPupilSubscription_Fill_Panel.Size = New System.Drawing.Size(1009, 307)
        Me.TortenixPupilSubscription_Fill_Panel.TabIndex = 0
        '
        'dgSubscription
        '
        Me.dgSubscription.DataSource = Me.bsSubscription
        Me.dgSubscription.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.Caption = "Leave Reason"
        UltraGridColumn1.Header.VisiblePosition = 4
        UltraGridColumn2.Header.Caption = "Payer Name"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn3.Header.Caption = "Pupil Name"
        UltraGridColumn3.Header.VisiblePosition = 10
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.Header.VisiblePosition = 6
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.EditorComponent = Me.cbxSubscription
        UltraGridColumn5.Header.Caption = "Subscription"
        UltraGridColumn5.Header.VisiblePosition = 0
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.Header.Caption = "Start Date"
        UltraGridColumn7.Header.VisiblePosition = 2
        UltraGridColumn8.Header.Caption = "Finish Date"
        UltraGridColumn8.Header.VisiblePosition = 3
        UltraGridColumn9.Header.VisiblePosition = 7
        UltraGridColumn9.Hidden = True
        UltraGridColumn10.Header.VisiblePosition = 8
        UltraGridColumn10.Hidden = True
        UltraGridColumn11.Header.VisiblePosition = 9
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.Header.VisiblePosition = 11
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.Header.VisiblePosition = 12
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.Header.VisiblePosition = 13
        UltraGridColumn14.Hidden = True
        UltraGridColumn15.Header.VisiblePosition = 15
        UltraGridColumn16.Header.VisiblePosition = 16
        UltraGridColumn17.Header.VisiblePosition = 14
        UltraGridColumn17.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17})
        UltraGridColumn18.Header.VisiblePosition = 0
        UltraGridColumn19.Header.VisiblePosition = 1
        UltraGridColumn20.Header.VisiblePosition = 2
        UltraGridColumn21.Header.VisiblePosition = 3
        UltraGridColumn22.Header.VisiblePosition = 4
        UltraGridColumn23.Header.VisiblePosition = 5
        UltraGridColumn24.Header.VisiblePosition = 6
        UltraGridColumn25.Header.VisiblePosition = 7
        UltraGridColumn26.Header.VisiblePosition = 8
        UltraGridColumn27.Header.VisiblePosition = 9
        UltraGridColumn28.Header.VisiblePosition = 10
        UltraGridColumn29.Header.VisiblePosition = 11
        UltraGridColumn30.Header.VisiblePosition = 12
        UltraGridColumn31.Header.VisiblePosition = 13
        UltraGridColumn32.Header.VisiblePosition = 14
        UltraGridColumn33.Header.VisiblePosition = 15
        UltraGridColumn34.Header.VisiblePosition = 16
        UltraGridColumn35.Header.VisiblePosition = 17
        UltraGridColumn36.Header.VisiblePosition = 18
        UltraGridColumn37.Header.VisiblePosition = 19
        UltraGridColumn38.Header.VisiblePosition = 20
        UltraGridColumn39.Header.VisiblePosition = 21
        UltraGridColumn40.Header.VisiblePosition = 22
        UltraGridColumn41.Header.VisiblePosition = 23
        UltraGridColumn42.Header.VisiblePosition = 24
        UltraGridColumn43.Header.VisiblePosition = 25
        UltraGridColumn44.Header.VisiblePosition = 26
        UltraGridColumn45.Header.VisiblePosition = 27
        UltraGridColumn46.Header.VisiblePosition = 28
        UltraGridColumn47.Header.VisiblePosition = 29
        UltraGridColumn48.Header.VisiblePosition = 30
        UltraGridColumn49.Header.VisiblePosition = 31
        UltraGridColumn50.Header.VisiblePosition = 32
        UltraGridColumn51.Header.VisiblePosition = 33
        UltraGridColumn52.Header.VisiblePosition = 34
        UltraGridColumn53.Header.VisiblePosition = 35
        UltraGridColumn54.Header.VisiblePosition = 36
        UltraGridColumn55.Header.VisiblePosition = 37
        UltraGridColumn56.Header.VisiblePosition = 38
        UltraGridColumn57.Header.VisiblePosition = 39
        UltraGridColumn58.Header.VisiblePosition = 40
        UltraGridColumn59.Header.VisiblePosition = 41
        UltraGridColumn60.Header.VisiblePosition = 42
        UltraGridColumn61.Header.VisiblePosition = 43
        UltraGridColumn62.Header.VisiblePosition = 44
        UltraGridColumn63.Header.VisiblePosition = 45
        UltraGridColumn64.Header.VisiblePosition = 46
        UltraGridColumn65.Header.VisiblePosition = 47
        UltraGridColumn66.Header.VisiblePosition = 48
        UltraGridColumn67.Header.VisiblePosition = 49
        UltraGridColumn68.Header.VisiblePosition = 50
        UltraGridColumn69.Header.VisiblePosition = 51
        UltraGridColumn70.Header.VisiblePosition = 52
        UltraGridColumn71.Header.VisiblePosition = 53
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51, UltraGridColumn52, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn56, UltraGridColumn57, UltraGridColumn58, UltraGridColumn59, UltraGridColumn60, UltraGridColumn61, UltraGridColumn62, UltraGridColumn63, UltraGridColumn64, UltraGridColumn65, UltraGridColumn66, UltraGridColumn67, UltraGridColumn68, UltraGridColumn69, UltraGridColumn70, UltraGridColumn71})
        UltraGridColumn72.Header.Caption = "Payer"
        UltraGridColumn72.Header.VisiblePosition = 2
        UltraGridColumn73.Format = "c"
        UltraGridColumn73.Header.Caption = "Remission Dsc"
        UltraGridColumn73.Header.VisiblePosition = 6
        UltraGridColumn74.Header.VisiblePosition = 10
        UltraGridColumn74.Hidden = True
        UltraGridColumn75.Header.Caption = "Period"
        UltraGridColumn75.Header.VisiblePosition = 1
        UltraGridColumn76.Header.Caption = "Year"
        UltraGridColumn76.Header.VisiblePosition = 0
        UltraGridColumn77.Header.VisiblePosition = 11
        UltraGridColumn77.Hidden = True
        UltraGridColumn78.Header.VisiblePosition = 12
        UltraGridColumn78.Hidden = True
        UltraGridColumn79.Header.VisiblePosition = 13
        UltraGridColumn79.Hidden = True
        UltraGridColumn80.Header.VisiblePosition = 14
        UltraGridColumn80.Hidden = True
        UltraGridColumn81.Header.VisiblePosition = 15
        UltraGridColumn81.Hidden = True
        UltraGridColumn82.Header.VisiblePosition = 16
        UltraGridColumn82.Hidden = True
        UltraGridColumn83.Header.VisiblePosition = 17
        UltraGridColumn83.Hidden = True
        UltraGridColumn84.Format = "c"
        UltraGridColumn84.Header.VisiblePosition = 3
        UltraGridColumn85.Format = "c"
        UltraGridColumn85.Header.Caption = "Payer Remission Amt"
        UltraGridColumn85.Header.VisiblePosition = 5
        UltraGridColumn86.Format = "c"
        UltraGridColumn86.Header.Caption = "Remission Amt"
        UltraGridColumn86.Header.VisiblePosition = 7
        UltraGridColumn87.Format = "c"
        UltraGridColumn87.Header.Caption = "Sibling Discount Amt"
        UltraGridColumn87.Header.VisiblePosition = 8
        UltraGridColumn88.Header.VisiblePosition = 18
        UltraGridColumn88.Hidden = True
        UltraGridColumn89.Format = "c"
        UltraGridColumn89.Header.Caption = "Enrolment Fee"
        UltraGridColumn89.Header.VisiblePosition = 9
        UltraGridColumn90.Format = "c"
        UltraGridColumn90.Header.Caption = "Amount"
        UltraGridColumn90.Header.VisiblePosition = 4
        UltraGridColumn91.Header.VisiblePosition = 19
        UltraGridColumn91.Hidden = True
        UltraGridColumn92.Header.VisiblePosition = 20
        UltraGridColumn92.Hidden = True
        UltraGridColumn93.Header.VisiblePosition = 21
        UltraGridColumn93.Hidden = True
        UltraGridColumn94.Header.VisiblePosition = 22
        UltraGridColumn94.Hidden = True
        UltraGridColumn95.Header.VisiblePosition = 23
        UltraGridColumn95.Hidden = True
        UltraGridColumn96.Header.VisiblePosition = 24
        UltraGridColumn96.Hidden = True
        UltraGridColumn97.Header.VisiblePosition = 25
        UltraGridColumn97.Hidden = True
        UltraGridColumn98.Header.VisiblePosition = 26
        UltraGridColumn98.Hidden = True
        UltraGridColumn99.Header.VisiblePosition = 27
        UltraGridColumn99.Hidden = True
        UltraGridColumn100.Header.VisiblePosition = 28
        UltraGridColumn101.Header.VisiblePosition = 30
        UltraGridColumn102.Header.VisiblePosition = 29
        UltraGridColumn102.Hidden = True
        UltraGridColumn103.Header.VisiblePosition = 31
        UltraGridColumn103.Hidden = True
        UltraGridColumn104.Header.VisiblePosition = 32
        UltraGridColumn104.Hidden = True
        UltraGridColumn105.Header.VisiblePosition = 34
        UltraGridColumn106.Header.VisiblePosition = 36
        UltraGridColumn107.Header.VisiblePosition = 33
        UltraGridColumn107.Hidden = True
        UltraGridColumn108.Header.VisiblePosition = 35
        UltraGridColumn108.Hidden = True
        UltraGridColumn109.Header.VisiblePosition = 37
        UltraGridColumn109.Hidden = True
        UltraGridColumn110.Header.VisiblePosition = 38
        UltraGridColumn110.Hidden = True
        UltraGridColumn111.Header.VisiblePosition = 39
        UltraGridColumn111.Hidden = True
        UltraGridColumn112.Header.VisiblePosition = 40
        UltraGridColumn112.Hidden = True
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn72, UltraGridColumn73, UltraGridColumn74, UltraGridColumn75, UltraGridColumn76, UltraGridColumn77, UltraGridColumn78, UltraGridColumn79, UltraGridColumn80, UltraGridColumn81, UltraGridColumn82, UltraGridColumn83, UltraGridColumn84, UltraGridColumn85, UltraGridColumn86, UltraGridColumn87, UltraGridColumn88, UltraGridColumn89, UltraGridColumn90, UltraGridColumn91, UltraGridColumn92, UltraGridColumn93, UltraGridColumn94, UltraGridColumn95, UltraGridColumn96, UltraGridColumn97, UltraGridColumn98, UltraGridColumn99, UltraGridColumn100, UltraGridColumn101, UltraGridColumn102, UltraGridColumn103, UltraGridColumn104, UltraGridColumn105, UltraGridColumn106, UltraGridColumn107, UltraGridColumn108, UltraGridColumn109, UltraGridColumn110, UltraGridColumn111, UltraGridColumn112})
        Me.dgSubscription.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgSubscription.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgSubscription.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.dgSubscription.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        Me.dgSubscription.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgSubscription.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgSubscription.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgSubscription.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.dgSubscription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgSubscription.Location = New System.Drawing.Point(0, 0)
        Me.dgSubscription.Name = "dgSubscription"
        Me.dgSubscription.Size = New System.Drawing.Size(1009, 307)
        Me.dgSubscription.TabIndex = 1
        '
        'bsSubscription
        '
        Me.bsSubscription.DataSource = GetType(Tortenix.DataObject.Models.tblSubscriptionMember)
        '
        '_TortenixPupilSubscription_Toolbars_Dock_Area_Left
        '
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Left.Name = "_TortenixPupilSubscription_Toolbars_Dock_Area_Left"
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 307)
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbPupilSubscription
        '
        'tbPupilSubscription
        '
        Me.tbPupilSubscription.DesignerFlags = 1
        Me.tbPupilSubscription.DockWithinContainer = Me
        Me.tbPupilSubscription.Office2007UICompatibility = False
        RibbonTab1.Caption = "Subscription"
        RibbonGroup1.Caption = "Subscription"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbPupilSubscription.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbPupilSubscription.Ribbon.Visible = True
        Me.tbPupilSubscription.ShowFullMenusDelay = 500
        Appearance3_32.Image = My.Resources.Resources.AuditLog32
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance3_32
        Appearance3_16.Image = My.Resources.Resources.AuditLog16
        ButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance3_16
        ButtonTool2.SharedPropsInternal.Caption = "View Billing Log"
        PopupMenuTool1.SharedPropsInternal.Caption = "PopupMenuSubscriptions"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3})
        Me.tbPupilSubscription.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2, PopupMenuTool1})
        '
        '_TortenixPupilSubscription_Toolbars_Dock_Area_Right
        '
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1009, 162)
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Right.Name = "_TortenixPupilSubscription_Toolbars_Dock_Area_Right"
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 307)
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbPupilSubscription
        '
        '_TortenixPupilSubscription_Toolbars_Dock_Area_Top
        '
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Top.Name = "_TortenixPupilSubscription_Toolbars_Dock_Area_Top"
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1009, 162)
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbPupilSubscription
        '
        '_TortenixPupilSubscription_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 469)
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Bottom.Name = "_TortenixPupilSubscription_Toolbars_Dock_Area_Bottom"
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1009, 0)
        Me._TortenixPupilSubscription_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbPupilSubscription
        '
        'TortenixPupilSubscription
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TortenixPupilSubscription_Fill_Panel)
        Me.Controls.Add(Me._TortenixPupilSubscription_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixPupilSubscription_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixPupilSubscription_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixPupilSubscription_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixPupilSubscription"
        Me.Size = New System.Drawing.Size(1009, 469)
        CType(Me.cbxSubscription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCharge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TortenixPupilSubscription_Fill_Panel.ResumeLayout(False)
        Me.TortenixPupilSubscription_Fill_Panel.PerformLayout()
        CType(Me.dgSubscription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsSubscription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPupilSubscription, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbPupilSubscription As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents TortenixPupilSubscription_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _TortenixPupilSubscription_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixPupilSubscription_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixPupilSubscription_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixPupilSubscription_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents dgSubscription As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cbxCharge As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents bsSubscription As System.Windows.Forms.BindingSource
    Friend WithEvents cbxSubscription As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
