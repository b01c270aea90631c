<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixPupilApplication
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblPupilApplication", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilFirstName")
        Dim UltraGridColumn306 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilLastName")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerTuitionRemissionDsc")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TuitionCalculationDsc")
        Dim UltraGridColumn307 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TuitionBillingNarrative")
        Dim UltraGridColumn304 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueName")
        Dim UltraGridColumn308 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlanDsc")
        Dim UltraGridColumn309 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilApplication")
        Dim UltraGridColumn310 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustomerType")
        Dim UltraGridColumn311 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceSource")
        Dim UltraGridColumn312 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ApplicationDate")
        Dim UltraGridColumn313 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn314 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TuitionCost")
        Dim UltraGridColumn315 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerTuitionRemissionAmt")
        Dim UltraGridColumn316 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TuitionRemissionAmt")
        Dim UltraGridColumn317 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TuitionSubsidyAmt")
        Dim UltraGridColumn318 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SiblingDiscountAmt")
        Dim UltraGridColumn319 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EnrolmentFee")
        Dim UltraGridColumn320 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentType", -1, 4405484)
        Dim UltraGridColumn321 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChequeNo")
        Dim UltraGridColumn322 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentNotes")
        Dim UltraGridColumn323 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PrintReceipt")
        Dim UltraGridColumn324 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidWithApplication")
        Dim UltraGridColumn325 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReceiptLineNo")
        Dim UltraGridColumn326 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MultiActivityAmt")
        Dim UltraGridColumn327 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn328 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustomerContactID")
        Dim UltraGridColumn329 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim UltraGridColumn330 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlan")
        Dim UltraGridColumn331 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherID")
        Dim UltraGridColumn332 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceGroup")
        Dim UltraGridColumn333 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartAssessment")
        Dim UltraGridColumn334 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TuitionActivityRate")
        Dim UltraGridColumn335 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerTuitionRemission")
        Dim UltraGridColumn336 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TuitionRemission")
        Dim UltraGridColumn337 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TuitionSubsidy")
        Dim UltraGridColumn338 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReceiptNo")
        Dim UltraGridColumn339 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilTuitionID")
        Dim UltraGridColumn340 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subject")
        Dim UltraGridColumn341 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceID")
        Dim UltraGridColumn342 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceNo")
        Dim UltraGridColumn343 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoachRoute")
        Dim UltraGridColumn344 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoachRouteStop")
        Dim UltraGridColumn345 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoachFee")
        Dim UltraGridColumn346 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReceiptID")
        Dim UltraGridColumn347 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VATValue")
        Dim UltraGridColumn348 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityPlan")
        Dim UltraGridColumn349 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn350 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblAssessment")
        Dim UltraGridColumn351 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCoachRoute")
        Dim UltraGridColumn352 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblCoachRouteStop")
        Dim UltraGridColumn353 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn354 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn355 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoice")
        Dim UltraGridColumn356 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPayslip")
        Dim UltraGridColumn357 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn358 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilTuition")
        Dim UltraGridColumn359 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByPayerTuitionRemission")
        Dim UltraGridColumn360 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByTuitionRemission")
        Dim UltraGridColumn361 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceGroup")
        Dim UltraGridColumn362 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubject")
        Dim UltraGridColumn363 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubsidy")
        Dim UltraGridColumn364 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn365 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn366 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AdditionalInfo", 0)
        Dim Appearance169 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueList8 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(4405484)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem39 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem40 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem41 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem79 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblResourceApplication", -1)
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilFirstName")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilLastName")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerTuitionRemissionDsc")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TuitionCalculationDsc")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TuitionBillingNarrative")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceApplication")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilID")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustomerContactID")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Debtor")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceGroup")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityRate")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HireID")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemission")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Remission")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subsidy")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceID")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReceiptID")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustomerType")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChequeNo")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentNotes")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ApplicationDate")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDate")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentType", -1, 4405484)
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PrintReceipt")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HireCost")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayerRemissionAmt")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RemissionAmt")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SiblingAmt")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SiblingDiscountAmt")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SubsidyAmt")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReceiptNo")
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReceiptLineNo")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BillingType")
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceSet")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Funding")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Department")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaidValue")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivityRate")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblBillingType")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDebtor")
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDepartment")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDLInvoice")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblFunding")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblInvoiceSet")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPayslip")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupil")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByPayerRemission")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblRemissionByRemission")
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceGroup")
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblResourceHireLoan")
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblSubsidy")
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AdditionalInfo", 0)
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(4405484)
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Tuition")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Applications")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewApplication")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteApplication")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbApplication")
        Dim ButtonTool161 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewApplication")
        Dim ButtonTool162 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteApplication")
        Dim ButtonTool163 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewApplication")
        Dim Appearance166 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance167 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool164 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteApplication")
        Dim Appearance168 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxResourceGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSubject = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivity = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TortenixPupilApplication_Fill_Panel = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.cbxVenue = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dgApplications = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsTblPupilApplication = New System.Windows.Forms.BindingSource(Me.components)
        Me.dgResourceApplications = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsTblResourceApplication = New System.Windows.Forms.BindingSource(Me.components)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbApplication = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TortenixPupilApplication_Fill_Panel.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.cbxVenue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgApplications, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTblPupilApplication, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgResourceApplications, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTblResourceApplication, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbApplication, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Location = New System.Drawing.Point(452, 94)
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(127, 22)
        Me.cbxTeacher.TabIndex = 32
        Me.cbxTeacher.Visible = False
        '
        'cbxResourceGroup
        '
        Me.cbxResourceGroup.Location = New System.Drawing.Point(452, 66)
        Me.cbxResourceGroup.Name = "cbxResourceGroup"
        Me.cbxResourceGroup.Size = New System.Drawing.Size(127, 22)
        Me.cbxResourceGroup.TabIndex = 31
        Me.cbxResourceGroup.Visible = False
        '
        'cbxActivityRate
        '
        Me.cbxActivityRate.Location = New System.Drawing.Point(585, 94)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(127, 22)
        Me.cbxActivityRate.TabIndex = 34
        Me.cbxActivityRate.Visible = False
        '
        'cbxSubject
        '
        Me.cbxSubject.Location = New System.Drawing.Point(585, 66)
        Me.cbxSubject.Name = "cbxSubject"
        Me.cbxSubject.Size = New System.Drawing.Size(127, 22)
        Me.cbxSubject.TabIndex = 33
        Me.cbxSubject.Visible = False
        '
        'cbxActivity
        '
        Me.cbxActivity.Location = New System.Drawing.Point(319, 94)
        Me.cbxActivity.Name = "cbxActivity"
        Me.cbxActivity.Size = New System.Drawing.Size(127, 22)
        Me.cbxActivity.TabIndex = 30
        Me.cbxActivity.Visible = False
        '
        'TortenixPupilApplication_Fill_Panel
        '
        Me.TortenixPupilApplication_Fill_Panel.Controls.Add(Me.cbxActivity)
        Me.TortenixPupilApplication_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.TortenixPupilApplication_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TortenixPupilApplication_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPupilApplication_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.TortenixPupilApplication_Fill_Panel.Name = "TortenixPupilApplication_Fill_Panel"
        Me.TortenixPupilApplication_Fill_Panel.Size = New System.Drawing.Size(822, 310)
        Me.TortenixPupilApplication_Fill_Panel.TabIndex = 0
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxVenue)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxResourceGroup)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxActivityRate)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxSubject)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxTeacher)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgApplications)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgResourceApplications)
        Me.SplitContainer1.Size = New System.Drawing.Size(822, 310)
        Me.SplitContainer1.SplitterDistance = 162
        Me.SplitContainer1.TabIndex = 36
        '
        'cbxVenue
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxVenue.DisplayLayout.Appearance = Appearance1
        Me.cbxVenue.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxVenue.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance11.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxVenue.DisplayLayout.GroupByBox.Appearance = Appearance11
        Appearance12.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxVenue.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance12
        Me.cbxVenue.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance13.BackColor2 = System.Drawing.SystemColors.Control
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance13.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxVenue.DisplayLayout.GroupByBox.PromptAppearance = Appearance13
        Me.cbxVenue.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxVenue.DisplayLayout.MaxRowScrollRegions = 1
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxVenue.DisplayLayout.Override.ActiveCellAppearance = Appearance14
        Appearance15.BackColor = System.Drawing.SystemColors.Highlight
        Appearance15.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxVenue.DisplayLayout.Override.ActiveRowAppearance = Appearance15
        Me.cbxVenue.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxVenue.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Me.cbxVenue.DisplayLayout.Override.CardAreaAppearance = Appearance16
        Appearance17.BorderColor = System.Drawing.Color.Silver
        Appearance17.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxVenue.DisplayLayout.Override.CellAppearance = Appearance17
        Me.cbxVenue.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.cbxVenue.DisplayLayout.Override.CellPadding = 0
        Appearance18.BackColor = System.Drawing.SystemColors.Control
        Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance18.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxVenue.DisplayLayout.Override.GroupByRowAppearance = Appearance18
        Appearance19.TextHAlignAsString = "Left"
        Me.cbxVenue.DisplayLayout.Override.HeaderAppearance = Appearance19
        Me.cbxVenue.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.cbxVenue.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.Color.Silver
        Me.cbxVenue.DisplayLayout.Override.RowAppearance = Appearance2
        Me.cbxVenue.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxVenue.DisplayLayout.Override.TemplateAddRowAppearance = Appearance3
        Me.cbxVenue.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxVenue.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxVenue.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxVenue.Location = New System.Drawing.Point(319, 69)
        Me.cbxVenue.Name = "cbxVenue"
        Me.cbxVenue.Size = New System.Drawing.Size(124, 22)
        Me.cbxVenue.TabIndex = 35
        Me.cbxVenue.Visible = False
        '
        'dgApplications
        '
        Me.dgApplications.DataSource = Me.bsTblPupilApplication
        Me.dgApplications.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn306.Header.VisiblePosition = 1
        UltraGridColumn306.Hidden = True
        UltraGridColumn2.Header.VisiblePosition = 53
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.VisiblePosition = 56
        UltraGridColumn3.Hidden = True
        UltraGridColumn307.Header.VisiblePosition = 59
        UltraGridColumn307.Hidden = True
        UltraGridColumn304.Header.Caption = "Venue Name"
        UltraGridColumn304.Header.VisiblePosition = 3
        UltraGridColumn308.Header.Caption = "Activity"
        UltraGridColumn308.Header.VisiblePosition = 5
        UltraGridColumn309.Header.VisiblePosition = 18
        UltraGridColumn309.Hidden = True
        UltraGridColumn310.Header.VisiblePosition = 24
        UltraGridColumn310.Hidden = True
        UltraGridColumn311.Header.VisiblePosition = 19
        UltraGridColumn311.Hidden = True
        UltraGridColumn312.Header.Caption = "Application Date"
        UltraGridColumn312.Header.VisiblePosition = 9
        UltraGridColumn312.Width = 71
        UltraGridColumn313.Header.Caption = "Start Date"
        UltraGridColumn313.Header.VisiblePosition = 10
        UltraGridColumn313.Width = 70
        UltraGridColumn314.Header.VisiblePosition = 20
        UltraGridColumn314.Hidden = True
        UltraGridColumn315.Header.VisiblePosition = 21
        UltraGridColumn315.Hidden = True
        UltraGridColumn316.Header.VisiblePosition = 22
        UltraGridColumn316.Hidden = True
        UltraGridColumn317.Header.VisiblePosition = 23
        UltraGridColumn317.Hidden = True
        UltraGridColumn318.Header.VisiblePosition = 34
        UltraGridColumn318.Hidden = True
        UltraGridColumn319.Header.VisiblePosition = 26
        UltraGridColumn319.Hidden = True
        UltraGridColumn320.Header.Caption = "Payment Type"
        UltraGridColumn320.Header.VisiblePosition = 11
        UltraGridColumn320.Width = 79
        UltraGridColumn321.Header.Caption = "Cheque No"
        UltraGridColumn321.Header.VisiblePosition = 12
        UltraGridColumn321.Width = 71
        UltraGridColumn322.Header.Caption = "Payment Notes"
        UltraGridColumn322.Header.VisiblePosition = 13
        UltraGridColumn323.Header.VisiblePosition = 39
        UltraGridColumn323.Hidden = True
        UltraGridColumn324.Header.VisiblePosition = 28
        UltraGridColumn324.Hidden = True
        UltraGridColumn325.Header.VisiblePosition = 42
        UltraGridColumn325.Hidden = True
        UltraGridColumn326.Header.VisiblePosition = 30
        UltraGridColumn326.Hidden = True
        UltraGridColumn327.Header.VisiblePosition = 25
        UltraGridColumn327.Hidden = True
        UltraGridColumn328.Header.VisiblePosition = 2
        UltraGridColumn328.Hidden = True
        UltraGridColumn328.Width = 103
        UltraGridColumn329.Header.VisiblePosition = 27
        UltraGridColumn329.Hidden = True
        UltraGridColumn330.Header.VisiblePosition = 29
        UltraGridColumn330.Hidden = True
        UltraGridColumn331.EditorComponent = Me.cbxTeacher
        UltraGridColumn331.Header.Caption = "Teacher"
        UltraGridColumn331.Header.VisiblePosition = 6
        UltraGridColumn331.Width = 73
        UltraGridColumn332.EditorComponent = Me.cbxResourceGroup
        UltraGridColumn332.Header.Caption = "Resource Group"
        UltraGridColumn332.Header.VisiblePosition = 8
        UltraGridColumn333.Header.VisiblePosition = 35
        UltraGridColumn333.Hidden = True
        UltraGridColumn334.EditorComponent = Me.cbxActivityRate
        UltraGridColumn334.Header.Caption = "Charge"
        UltraGridColumn334.Header.VisiblePosition = 4
        UltraGridColumn334.Width = 103
        UltraGridColumn335.Header.VisiblePosition = 36
        UltraGridColumn335.Hidden = True
        UltraGridColumn336.Header.VisiblePosition = 37
        UltraGridColumn336.Hidden = True
        UltraGridColumn337.Header.VisiblePosition = 38
        UltraGridColumn337.Hidden = True
        UltraGridColumn338.Header.VisiblePosition = 41
        UltraGridColumn338.Hidden = True
        UltraGridColumn339.Header.VisiblePosition = 40
        UltraGridColumn339.Hidden = True
        UltraGridColumn340.EditorComponent = Me.cbxSubject
        UltraGridColumn340.Header.VisiblePosition = 7
        UltraGridColumn340.Width = 66
        UltraGridColumn341.Header.VisiblePosition = 31
        UltraGridColumn341.Hidden = True
        UltraGridColumn342.Header.Caption = "Invoice No"
        UltraGridColumn342.Header.VisiblePosition = 15
        UltraGridColumn343.Header.Caption = "Coach Route"
        UltraGridColumn343.Header.VisiblePosition = 16
        UltraGridColumn344.Header.Caption = "Coach Route Stop"
        UltraGridColumn344.Header.VisiblePosition = 17
        UltraGridColumn345.Header.Caption = "Coach Fee"
        UltraGridColumn345.Header.VisiblePosition = 14
        UltraGridColumn346.Header.VisiblePosition = 32
        UltraGridColumn346.Hidden = True
        UltraGridColumn347.Header.VisiblePosition = 44
        UltraGridColumn347.Hidden = True
        UltraGridColumn348.Header.VisiblePosition = 46
        UltraGridColumn348.Hidden = True
        UltraGridColumn349.Header.VisiblePosition = 43
        UltraGridColumn349.Hidden = True
        UltraGridColumn350.Header.VisiblePosition = 48
        UltraGridColumn350.Hidden = True
        UltraGridColumn351.Header.VisiblePosition = 50
        UltraGridColumn351.Hidden = True
        UltraGridColumn352.Header.VisiblePosition = 51
        UltraGridColumn352.Hidden = True
        UltraGridColumn353.Header.VisiblePosition = 45
        UltraGridColumn353.Hidden = True
        UltraGridColumn354.Header.VisiblePosition = 47
        UltraGridColumn354.Hidden = True
        UltraGridColumn355.Header.VisiblePosition = 49
        UltraGridColumn355.Hidden = True
        UltraGridColumn356.Header.VisiblePosition = 52
        UltraGridColumn356.Hidden = True
        UltraGridColumn357.Header.VisiblePosition = 55
        UltraGridColumn357.Hidden = True
        UltraGridColumn358.Header.VisiblePosition = 54
        UltraGridColumn358.Hidden = True
        UltraGridColumn359.Header.VisiblePosition = 57
        UltraGridColumn359.Hidden = True
        UltraGridColumn360.Header.VisiblePosition = 58
        UltraGridColumn360.Hidden = True
        UltraGridColumn361.Header.VisiblePosition = 62
        UltraGridColumn361.Hidden = True
        UltraGridColumn362.Header.VisiblePosition = 60
        UltraGridColumn362.Hidden = True
        UltraGridColumn363.Header.VisiblePosition = 63
        UltraGridColumn363.Hidden = True
        UltraGridColumn364.Header.VisiblePosition = 61
        UltraGridColumn364.Hidden = True
        UltraGridColumn365.Header.VisiblePosition = 64
        UltraGridColumn365.Hidden = True
        UltraGridColumn366.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        UltraGridColumn366.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance169.Image = My.Resources.Resources.Edit16
        UltraGridColumn366.CellButtonAppearance = Appearance169
        UltraGridColumn366.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        UltraGridColumn366.Header.Caption = "Ad. Info"
        UltraGridColumn366.Header.VisiblePosition = 33
        UltraGridColumn366.Hidden = True
        UltraGridColumn366.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        UltraGridColumn366.Width = 48
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn306, UltraGridColumn2, UltraGridColumn3, UltraGridColumn307, UltraGridColumn304, UltraGridColumn308, UltraGridColumn309, UltraGridColumn310, UltraGridColumn311, UltraGridColumn312, UltraGridColumn313, UltraGridColumn314, UltraGridColumn315, UltraGridColumn316, UltraGridColumn317, UltraGridColumn318, UltraGridColumn319, UltraGridColumn320, UltraGridColumn321, UltraGridColumn322, UltraGridColumn323, UltraGridColumn324, UltraGridColumn325, UltraGridColumn326, UltraGridColumn327, UltraGridColumn328, UltraGridColumn329, UltraGridColumn330, UltraGridColumn331, UltraGridColumn332, UltraGridColumn333, UltraGridColumn334, UltraGridColumn335, UltraGridColumn336, UltraGridColumn337, UltraGridColumn338, UltraGridColumn339, UltraGridColumn340, UltraGridColumn341, UltraGridColumn342, UltraGridColumn343, UltraGridColumn344, UltraGridColumn345, UltraGridColumn346, UltraGridColumn347, UltraGridColumn348, UltraGridColumn349, UltraGridColumn350, UltraGridColumn351, UltraGridColumn352, UltraGridColumn353, UltraGridColumn354, UltraGridColumn355, UltraGridColumn356, UltraGridColumn357, UltraGridColumn358, UltraGridColumn359, UltraGridColumn360, UltraGridColumn361, UltraGridColumn362, UltraGridColumn363, UltraGridColumn364, UltraGridColumn365, UltraGridColumn366})
        UltraGridBand1.Header.Caption = "Applications"
        Me.dgApplications.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgApplications.DisplayLayout.MaxBandDepth = 1
        Me.dgApplications.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgApplications.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        ValueList8.Key = "vlPaymentType"
        ValueListItem1.DataValue = CType(0, Byte)
        ValueListItem1.DisplayText = "Cash"
        ValueListItem39.DataValue = CType(1, Byte)
        ValueListItem39.DisplayText = "Cheque"
        ValueListItem40.DataValue = CType(2, Byte)
        ValueListItem40.DisplayText = "Other"
        ValueListItem41.DataValue = CType(3, Byte)
        ValueListItem41.DisplayText = "Online"
        ValueListItem79.DataValue = CType(5, Byte)
        ValueListItem79.DisplayText = "On Account"
        ValueList8.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem39, ValueListItem40, ValueListItem41, ValueListItem79})
        Me.dgApplications.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList8})
        Me.dgApplications.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgApplications.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgApplications.Location = New System.Drawing.Point(0, 0)
        Me.dgApplications.Name = "dgApplications"
        Me.dgApplications.Size = New System.Drawing.Size(822, 162)
        Me.dgApplications.TabIndex = 2
        '
        'bsTblPupilApplication
        '
        Me.bsTblPupilApplication.DataSource = GetType(Tortenix.DataObject.Models.tblPupilApplication)
        '
        'dgResourceApplications
        '
        Me.dgResourceApplications.DataSource = Me.bsTblResourceApplication
        Me.dgResourceApplications.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn4.Header.VisiblePosition = 0
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.Header.VisiblePosition = 1
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.VisiblePosition = 48
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.Header.VisiblePosition = 50
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.VisiblePosition = 51
        UltraGridColumn8.Hidden = True
        UltraGridColumn9.Header.VisiblePosition = 3
        UltraGridColumn9.Hidden = True
        UltraGridColumn10.Header.VisiblePosition = 17
        UltraGridColumn10.Hidden = True
        UltraGridColumn11.Header.VisiblePosition = 2
        UltraGridColumn11.Hidden = True
        UltraGridColumn11.Width = 103
        UltraGridColumn12.Header.VisiblePosition = 20
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.EditorComponent = Me.cbxResourceGroup
        UltraGridColumn13.Header.Caption = "Resource Group"
        UltraGridColumn13.Header.VisiblePosition = 4
        UltraGridColumn13.Width = 153
        UltraGridColumn14.Header.Caption = "Charge"
        UltraGridColumn14.Header.VisiblePosition = 5
        UltraGridColumn14.Width = 104
        UltraGridColumn15.Header.VisiblePosition = 8
        UltraGridColumn15.Hidden = True
        UltraGridColumn16.Header.VisiblePosition = 10
        UltraGridColumn16.Hidden = True
        UltraGridColumn17.Header.VisiblePosition = 12
        UltraGridColumn17.Hidden = True
        UltraGridColumn18.Header.VisiblePosition = 14
        UltraGridColumn18.Hidden = True
        UltraGridColumn19.Header.VisiblePosition = 23
        UltraGridColumn19.Hidden = True
        UltraGridColumn20.Header.VisiblePosition = 24
        UltraGridColumn20.Hidden = True
        UltraGridColumn21.Header.VisiblePosition = 15
        UltraGridColumn21.Hidden = True
        UltraGridColumn22.Header.Caption = "Cheque No"
        UltraGridColumn22.Header.VisiblePosition = 11
        UltraGridColumn22.Width = 71
        UltraGridColumn23.Header.Caption = "Payment Notes"
        UltraGridColumn23.Header.VisiblePosition = 13
        UltraGridColumn24.Header.Caption = "Application Date"
        UltraGridColumn24.Header.VisiblePosition = 6
        UltraGridColumn24.Width = 71
        UltraGridColumn25.Header.Caption = "Start Date"
        UltraGridColumn25.Header.VisiblePosition = 7
        UltraGridColumn25.Width = 70
        UltraGridColumn26.Header.Caption = "Payment Type"
        UltraGridColumn26.Header.VisiblePosition = 9
        UltraGridColumn26.Width = 79
        UltraGridColumn27.Header.VisiblePosition = 33
        UltraGridColumn27.Hidden = True
        UltraGridColumn28.Header.VisiblePosition = 16
        UltraGridColumn28.Hidden = True
        UltraGridColumn29.Header.VisiblePosition = 18
        UltraGridColumn29.Hidden = True
        UltraGridColumn30.Header.VisiblePosition = 19
        UltraGridColumn30.Hidden = True
        UltraGridColumn31.Header.VisiblePosition = 21
        UltraGridColumn31.Hidden = True
        UltraGridColumn32.Header.VisiblePosition = 28
        UltraGridColumn32.Hidden = True
        UltraGridColumn33.Header.VisiblePosition = 22
        UltraGridColumn33.Hidden = True
        UltraGridColumn34.Header.VisiblePosition = 35
        UltraGridColumn34.Hidden = True
        UltraGridColumn35.Header.VisiblePosition = 36
        UltraGridColumn35.Hidden = True
        UltraGridColumn36.Header.VisiblePosition = 25
        UltraGridColumn37.Header.Caption = "Billing Type"
        UltraGridColumn37.Header.VisiblePosition = 26
        UltraGridColumn37.Width = 162
        UltraGridColumn38.Header.Caption = "Invoice Set"
        UltraGridColumn38.Header.VisiblePosition = 29
        UltraGridColumn38.Width = 143
        UltraGridColumn39.Header.VisiblePosition = 30
        UltraGridColumn39.Width = 131
        UltraGridColumn40.Header.VisiblePosition = 31
        UltraGridColumn40.Width = 120
        UltraGridColumn41.Header.VisiblePosition = 32
        UltraGridColumn41.Hidden = True
        UltraGridColumn42.Header.VisiblePosition = 38
        UltraGridColumn42.Hidden = True
        UltraGridColumn43.Header.VisiblePosition = 34
        UltraGridColumn43.Hidden = True
        UltraGridColumn44.Header.VisiblePosition = 40
        UltraGridColumn44.Hidden = True
        UltraGridColumn45.Header.VisiblePosition = 42
        UltraGridColumn45.Hidden = True
        UltraGridColumn46.Header.VisiblePosition = 37
        UltraGridColumn46.Hidden = True
        UltraGridColumn47.Header.VisiblePosition = 44
        UltraGridColumn47.Hidden = True
        UltraGridColumn48.Header.VisiblePosition = 39
        UltraGridColumn48.Hidden = True
        UltraGridColumn49.Header.VisiblePosition = 41
        UltraGridColumn49.Hidden = True
        UltraGridColumn50.Header.VisiblePosition = 47
        UltraGridColumn50.Hidden = True
        UltraGridColumn51.Header.VisiblePosition = 49
        UltraGridColumn51.Hidden = True
        UltraGridColumn52.Header.VisiblePosition = 43
        UltraGridColumn52.Hidden = True
        UltraGridColumn53.Header.VisiblePosition = 45
        UltraGridColumn53.Hidden = True
        UltraGridColumn54.Header.VisiblePosition = 52
        UltraGridColumn54.Hidden = True
        UltraGridColumn55.Header.VisiblePosition = 46
        UltraGridColumn55.Hidden = True
        UltraGridColumn56.Header.VisiblePosition = 53
        UltraGridColumn56.Hidden = True
        UltraGridColumn57.Header.VisiblePosition = 54
        UltraGridColumn57.Hidden = True
        UltraGridColumn58.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        UltraGridColumn58.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance20.Image = My.Resources.Resources.Edit16
        UltraGridColumn58.CellButtonAppearance = Appearance20
        UltraGridColumn58.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        UltraGridColumn58.Header.Caption = "Ad. Info"
        UltraGridColumn58.Header.VisiblePosition = 27
        UltraGridColumn58.Hidden = True
        UltraGridColumn58.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        UltraGridColumn58.Width = 48
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51, UltraGridColumn52, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn56, UltraGridColumn57, UltraGridColumn58})
        UltraGridBand2.Header.Caption = "Applications"
        Me.dgResourceApplications.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgResourceApplications.DisplayLayout.MaxBandDepth = 1
        Me.dgResourceApplications.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgResourceApplications.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        ValueList1.Key = "vlPaymentType"
        ValueListItem2.DataValue = CType(0, Byte)
        ValueListItem2.DisplayText = "Cash"
        ValueListItem3.DataValue = CType(1, Byte)
        ValueListItem3.DisplayText = "Cheque"
        ValueListItem4.DataValue = CType(2, Byte)
        ValueListItem4.DisplayText = "Other"
        ValueListItem5.DataValue = CType(3, Byte)
        ValueListItem5.DisplayText = "Online"
        ValueListItem6.DataValue = CType(5, Byte)
        ValueListItem6.DisplayText = "On Account"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6})
        Me.dgResourceApplications.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1})
        Me.dgResourceApplications.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgResourceApplications.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgResourceApplications.Location = New System.Drawing.Point(0, 0)
        Me.dgResourceApplications.Name = "dgResourceApplications"
        Me.dgResourceApplications.Size = New System.Drawing.Size(822, 144)
        Me.dgResourceApplications.TabIndex = 3
        '
        'bsTblResourceApplication
        '
        Me.bsTblResourceApplication.DataSource = GetType(Tortenix.DataObject.Models.tblResourceApplication)
        '
        '_TortenixPupilApplication_Toolbars_Dock_Area_Left
        '
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left.Name = "_TortenixPupilApplication_Toolbars_Dock_Area_Left"
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 310)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbApplication
        '
        'tbApplication
        '
        Me.tbApplication.DesignerFlags = 1
        Me.tbApplication.DockWithinContainer = Me
        Me.tbApplication.HideToolbars = True
        Me.tbApplication.Office2007UICompatibility = False
        RibbonTab1.Caption = "Tuition"
        RibbonGroup1.Caption = "Applications"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbApplication.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbApplication.Ribbon.Visible = True
        Me.tbApplication.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool161, ButtonTool162})
        UltraToolbar1.Text = "tbApplication"
        UltraToolbar1.Visible = False
        Me.tbApplication.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance166.Image = My.Resources.Resources.Edit32
        ButtonTool163.SharedPropsInternal.AppearancesLarge.Appearance = Appearance166
        Appearance167.Image = My.Resources.Resources.Applications16
        ButtonTool163.SharedPropsInternal.AppearancesSmall.Appearance = Appearance167
        ButtonTool163.SharedPropsInternal.Caption = "View Application"
        Appearance168.Image = My.Resources.Resources.Delete32
        ButtonTool164.SharedPropsInternal.AppearancesLarge.Appearance = Appearance168
        ButtonTool164.SharedPropsInternal.Caption = "Delete Application"
        Me.tbApplication.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool163, ButtonTool164})
        '
        '_TortenixPupilApplication_Toolbars_Dock_Area_Right
        '
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(822, 162)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right.Name = "_TortenixPupilApplication_Toolbars_Dock_Area_Right"
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 310)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbApplication
        '
        '_TortenixPupilApplication_Toolbars_Dock_Area_Top
        '
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top.Name = "_TortenixPupilApplication_Toolbars_Dock_Area_Top"
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(822, 162)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbApplication
        '
        '_TortenixPupilApplication_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 472)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom.Name = "_TortenixPupilApplication_Toolbars_Dock_Area_Bottom"
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(822, 0)
        Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbApplication
        '
        'TortenixPupilApplication
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TortenixPupilApplication_Fill_Panel)
        Me.Controls.Add(Me._TortenixPupilApplication_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixPupilApplication_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixPupilApplication_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixPupilApplication_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixPupilApplication"
        Me.Size = New System.Drawing.Size(822, 472)
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TortenixPupilApplication_Fill_Panel.ResumeLayout(False)
        Me.TortenixPupilApplication_Fill_Panel.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.cbxVenue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgApplications, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTblPupilApplication, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgResourceApplications, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTblResourceApplication, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbApplication, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbApplication As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents TortenixPupilApplication_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _TortenixPupilApplication_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixPupilApplication_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixPupilApplication_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixPupilApplication_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents dgApplications As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cbxSubject As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxResourceGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivity As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents bsTblPupilApplication As System.Windows.Forms.BindingSource
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents bsTblResourceApplication As System.Windows.Forms.BindingSource
    Friend WithEvents cbxVenue As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dgResourceApplications As Infragistics.Win.UltraWinGrid.UltraGrid

End Class
