' Saves a pupil application from the input form. After validation, it blocks changes to the amount
' paid once the linked cash or cheque receipt has been banked or allocated, then copies the form's
' values into the application record. For a new application it puts the pupil on an activity plan,
' saving and re-diarising the form's own plan when the "N" option is chosen. It checks for a
' duplicate place, may move the pupil's recorded school, and builds a tuition record with one
' detail line that goes through the PupilTuition checks before it is saved. For per-pupil charging
' it can create a tuition credit with its own invoice, receipt and ledger allocation, and then
' settles or invoices the matching pupil billing period. The save calls shown all pass the form's
' UpdateContext. At the end the form either saves the tuition list and the application itself and
' stays open, or raises ApplicationModified and closes.
Imports Tortenix.CoreV4.CoreFunctions
Imports Tortenix.CoreV4.ControlFunctions
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports Tortenix.DataProxy
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinCalendarCombo
Imports Infragistics.Win.UltraWinTabControl
Imports Tortenix.Manager.DataProxy
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports System.Windows.Forms
Imports Tortenix.Dashboard.Common
Partial Public Class frmPupilApplication
    Inherits Tortenix.Dashboard.frmInputBase

#Region " Properties "
#End Region

    ''' <summary>
    ''' Returns True once the application has been processed and False when validation, a receipt
    ''' rule, a duplicate place, the credit records or the invoice step stops it; each False path
    ''' after validation shows its own message first.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean

        ' Nothing on the record or in the database is touched when ValidEntry fails.
        If ValidEntry() Then


            ' Both amounts are parsed from the second character onward, so the first character of
            ' each text box is skipped. For example, a seven-character text whose tail is "125.00"
            ' gives 125.00.
            Dim packageCost As Decimal = Decimal.Parse(Mid$(txtTotalPaid.Text, 2))
            ' totalCost is used further down as the charge and goods value of the matched pupil
            ' billing period.
            Dim totalCost As Decimal = Decimal.Parse(Mid(txtTotalCost.Text, 2))

            ' Only Cash and Cheque payments are checked against an existing receipt; other payment
            ' types skip the receipt rules entirely.
            Dim selectedPaymentType As PaymentType = optPaymentType.Value
            '
            If selectedPaymentType = PaymentType.Cash Or selectedPaymentType = PaymentType.Cheque Then
                ' A non-zero ReceiptNo means the application already points at a receipt line.
                ' That line is loaded so the paid amount can be compared against it.
                If m_tblPupilApplication.ReceiptNo <> 0 Then  'There must be a receipt for this payment
                    '
                    Dim pupilPaymentLine As tblPayslipLine
                    '
                    Using oPupilPayment As New Payslip(Common.ConnectionKey)
                        ' The null-conditional operator makes pupilPaymentLine Nothing when
                        ' GetPayslip returns Nothing, and FirstOrDefault gives Nothing when no
                        ' line has the stored ReceiptLineNo; either way the rules below are
                        ' skipped.
                        pupilPaymentLine = oPupilPayment.GetPayslip(m_tblPupilApplication.ReceiptID)?.tblPayslipLines.FirstOrDefault(Function(l) l.TransLineNo = m_tblPupilApplication.ReceiptLineNo)
                    End Using

                    If pupilPaymentLine IsNot Nothing Then
                        ' A PaySlipNo that is neither empty nor "0" marks the receipt as banked,
                        ' and a banked receipt's value cannot differ from the amount now entered.
                        If pupilPaymentLine.PaySlipNo <> "" And pupilPaymentLine.PaySlipNo <> "0" Then
                            If packageCost <> pupilPaymentLine.TransValue Then
                                ShowErrorMessage("You cannot change the Amount Paid as it currently relates to a receipt which has been banked", "Validate Entry")
                                Return False
                            End If
                        End If
                        ' A non-zero PaidValue marks the receipt as allocated. The same equality
                        ' is then required, even when the receipt has not been banked.
                        If pupilPaymentLine.PaidValue <> 0 And packageCost <> pupilPaymentLine.TransValue Then
                            ShowErrorMessage("You cannot change the Paid Amount as it currently relates to an allocated receipt", "Validate Entry")
                            Return False
                        End If
                    End If
                Else
                    ' With no receipt number, the line number is cleared too, so the pair never
                    ' points at half a receipt.
                    m_tblPupilApplication.ReceiptNo = 0
                    m_tblPupilApplication.ReceiptLineNo = 0
                End If
            End If

            ' The coach route, stop, assessment and subject are copied for both new and changed
            ' applications.
            m_tblPupilApplication.CoachRoute = TortenixCoachRoute1.CoachRoute
            m_tblPupilApplication.CoachRouteStop = TortenixCoachRoute1.CoachRouteStop

            m_tblPupilApplication.StartAssessment = cbxAssessment.Value
            m_tblPupilApplication.Subject = cbxSubject.Value

            ' newTuitionList stays Nothing until one of the new-application branches fills it;
            ' newPupilTuition starts as a blank record so that the stand-alone save below always
            ' has an object to test.
            Dim newTuitionList As List(Of tblPupilTuition) = Nothing
            Dim newPupilTuition As New tblPupilTuition
            Dim newDiaryVenueList As New List(Of tblDiaryVenue)
            Dim newActivityPlanList As New List(Of tblActivityPlan)
            Dim activityProvisionType As tblProvisionType = Nothing
            Dim oActivityPlan As tblActivityPlan

            ' New applications create tuition, billing and credit records; an existing application
            ' only looks up its activity plan.
            If isNewApplication = True Then

                Dim newPupilTuitionDetail As tblPupilTuitionDetail

                '
                'Get the Activity Plan
                '
                'Is there an Activity Plan?
                If optActivityPlan.Value = "N" Then
                    '
                    'No Activity Plan
                    newActivityPlanList.Add(m_tblActivityPlan)
                    '
                    Using oSchedule As New Schedule(Common.ConnectionKey)
                        ' The form's own activity plan is saved before it is re-diarised, so
                        ' RediariseActivityPlan works on a stored plan.
                        oSchedule.UpdateActivityPlanList(UpdateContext, newActivityPlanList)
                    End Using
                    ' reDiarise begins as the default Date, which equals the #12:00:00 AM# literal
                    ' tested in the loop, so the first provision period always sets it.
                    Dim reDiarise As Date = Nothing
                    '
                    Using oProvisionType As New ProvisionType(Common.ConnectionKey)
                        ' The provision type is loaded to reach its periods, whose latest ToDate
                        ' becomes the end date for re-diarising.
                        activityProvisionType = oProvisionType.GetProvisionType(m_tblActivityPlan.ProvisionType)
                    End Using
                    '
                    For Each provisionPeriod As tblProvisionPeriod In activityProvisionType.tblProvisionPeriods
                        ' Keeps the latest ToDate. For example, periods ending 31 Mar and 31 Jul
                        ' give 31 Jul whatever their order.
                        If reDiarise = #12:00:00 AM# OrElse reDiarise < provisionPeriod.ToDate Then
                            reDiarise = provisionPeriod.ToDate
                        End If
                    Next
                    '
                    Using oSchedule As New Schedule(Common.ConnectionKey)
                        ' The plan is re-diarised from its own StartDate up to the latest
                        ' provision period end.
                        oSchedule.RediariseActivityPlan(UpdateContext, m_tblActivityPlan.ActivityPlan, m_tblActivityPlan.StartDate, reDiarise)
                    End Using
                    '
                    oActivityPlan = m_tblActivityPlan
                    ' A freshly created plan starts with an empty tuition list, so the
                    ' duplicate-place check below is not needed on this path.
                    newTuitionList = New List(Of tblPupilTuition)
                Else
                    '
                    'Is the pupil already on the Activity Plan?
                    'Yes, then are they still active on it?
                    '  If the end date is not set or is after the selected date
                    'No, then continue
                    '
                    Using oSchedule As New Schedule(Common.ConnectionKey)
                        ' For an existing plan, the selected plan and every tuition record the
                        ' pupil already has are loaded so a second place on the same plan can be
                        ' refused.
                        oActivityPlan = oSchedule.GetActivityPlan(cbxActivityPlan.Value)
                    End Using
                    Using oPupilTuitionCmd As New PupilTuition(Common.ConnectionKey)
                        newTuitionList = oPupilTuitionCmd.GetPupilTuitionByPupilID(m_tblPupilApplication.PupilID, False)
                    End Using

                    ' The chosen plan goes into newActivityPlanList, which CheckPupilAttendance
                    ' receives later.
                    newActivityPlanList.Add(oActivityPlan)
                    If newTuitionList IsNot Nothing Then
                        For Each existingTuition As tblPupilTuition In newTuitionList
                            For Each pupilTuitionDetail As tblPupilTuitionDetail In existingTuition.tblPupilTuitionDetails
                                ' A detail on the same plan is a duplicate while it is open-ended
                                ' or ends on or after the chosen start date. A detail that ended
                                ' the day before the start date is allowed.
                                If pupilTuitionDetail.ActivityPlan = CType(cbxActivityPlan.Value, Guid) Then
                                    If pupilTuitionDetail.EndDate Is Nothing OrElse pupilTuitionDetail.EndDate >= dtStartDate.Value.date Then
                                        ShowErrorMessage("This pupil is already in this lesson", "Pupil Tuition")
                                        Return False
                                    End If
                                End If
                            Next
                        Next
                    End If

                End If
                '
                'Does the pupil attend this school?
                'No: ask if they attend this school now
                'Yes: Check "From Date"
                '  If "from date" >= selected date then ???
                '  if "from date" < selected date then set to selected date
                '
                '   When the pupil is first added onto the activity plan for a different school
                '   store and process the start date change in tblPupilSchool (end date will be deemed to be the day before the start change)
                '   update the entry of tblPupil for school with the most recent school
                '       (school number and timetableid)
                '
                If m_tblPupilApplication.CustomerType = "S" Then
                    ' The school check only applies when the customer is a school, with customer
                    ' type "S".
                    Using oPupil As New Pupil(Common.ConnectionKey)
                        ' dr keeps its default value when no Case matches, and that value is not
                        ' Yes, so the pupil's school is left unchanged.
                        Dim dr As DialogResult

                        ' The check compares the pupil's recorded school on the chosen start date
                        ' with the application's customer contact.
                        Select Case oPupil.CheckPupilSchool(m_tblPupilApplication.PupilID, m_tblPupilApplication.CustomerContactID, dtStartDate.Value)
                            Case PupilSchoolCheck.AtThisSchool
                                ' When the pupil is already at this school, the answer is forced
                                ' to No, so no update is made and no question is asked.
                                dr = DialogResult.No

                            Case PupilSchoolCheck.NotAtAnySchool
                                dr = MsgBox(String.Format("This pupil is not currently recorded as attending a school. Do you want to record the pupil as attending {0}", cbxCustomer.Text), MsgBoxStyle.YesNo)

                            Case PupilSchoolCheck.NotAtThisSchool
                                dr = MsgBox(String.Format("This pupil is currently recorded as attending a different school. Do you want to change this to {0}", cbxCustomer.Text), MsgBoxStyle.YesNo)

                        End Select
                        '
                        If dr = DialogResult.Yes Then
                            ' The school change takes effect from the tuition start date.
                            oPupil.UpdatePupilSchool(UpdateContext, m_tblPupilApplication.PupilID, m_tblPupilApplication.CustomerContactID, dtStartDate.Value)
                        End If
                    End Using
                End If
                '
                'Add the Pupil Tuition
                newPupilTuition = New tblPupilTuition
                ' The tuition header takes its start date, notes and coach route from the form and
                ' its billing type from the activity plan; the name fields are set to empty
                ' strings.
                With newPupilTuition
                    .PupilID = m_tblPupilApplication.PupilID
                    .StartDate = dtStartDate.Value
                    .LastName = ""
                    .FirstName = ""
                    .Notes = txtTuitionNotes.Text
                    .CoachRoute = TortenixCoachRoute1.CoachRoute
                    .CoachRouteStop = TortenixCoachRoute1.CoachRouteStop
                    .BillingType = oActivityPlan.BillingType
                End With

                ' The new tuition is added to the same list that UpdatePupilTuitionList saves
                ' later, alongside any existing tuition loaded for the pupil.
                newTuitionList.Add(newPupilTuition)
                '
                '
                'Ok, so now the Pupil has been added to the Activity Plan
                'Add the Pupil Tuition Detail to the Pupil Tuition
                newPupilTuitionDetail = New tblPupilTuitionDetail
                'This stores the date for this particular detail
                With newPupilTuitionDetail
                    ' The detail is linked to its parent through the PupilTuitionID that the new
                    ' tuition object holds at this point, before anything is saved.
                    .PupilTuitionID = newPupilTuition.PupilTuitionID
                    .ActivityPlan = oActivityPlan.ActivityPlan
                    .StartDate = dtStartDate.Value
                    .ProvisionType = oActivityPlan.ProvisionType
                    ' ChargedPerPupil is True only when the plan's ChargeBasis is "P"; any other
                    ' basis gives False.
                    .ChargedPerPupil = IIf(oActivityPlan.ChargeBasis = "P", True, False)
                    .ParentalBilled = True  'Assume they will want it paid at the current rate
                End With

                newPupilTuition.tblPupilTuitionDetails.Add(newPupilTuitionDetail)


                '
                'Now add the pupil to the billing list
                Dim tuitionLessonType As String
                ' The Course tab always uses lesson type "O"; otherwise the lesson type option
                ' decides.
                If tcInstrument_Course.SelectedTab.Key = "Course" Then
                    tuitionLessonType = "O"
                Else
                    tuitionLessonType = optLessonType.Value
                End If
                '
                Dim billing As PupilTuition.TuitionBilling = Nothing
                '
                If oActivityPlan.ChargeBasis = "P" Then
                    ' TuitionBilling is built only for ChargeBasis "P", so CheckPupilBillingPeriod
                    ' receives Nothing for every other basis.
                    Using oProvisionType As New ProvisionType(Common.ConnectionKey)
                        activityProvisionType = oProvisionType.GetProvisionType(oActivityPlan.ProvisionType)
                    End Using
                    '
                    billing = New PupilTuition.TuitionBilling With {
                        .Charge = cbxActivityRate.Value,
                        .Remission = IIf(chkTuitionRemission.Checked, cbxTuitionRemission.Value, Nothing),
                        .Subsidy = IIf(chkSubsidy.Checked, cbxSubsidy.Value, Nothing),
                        .Debtor = m_tblPupilApplication.Debtor,
                        .PayerName = txtPayerName.Text
                    }
                End If
                '
                'Get the activity detail
                Dim oActivityRate As tblActivityRate
                Using oActivityRateCmd As New ActivityRate(Common.ConnectionKey)
                    ' The selected rate decides below whether credits are created and which ledger
                    ' code is used, and it is loaded whatever the charge basis.
                    oActivityRate = oActivityRateCmd.GetActivityRate(cbxActivityRate.Value)
                End Using
                '
                Dim newTuitionInfo As New PupilTuition.TuitionInfo With {.Assessment = CType(cbxAssessment.Value, Guid?),
                                                                        .LessonType = tuitionLessonType,
                                                                        .TeachingGroup = IIf((optLessonType.Value = "G") OrElse (optLessonType.Value = "S"), cbxGroup.Value, "A"),
                                                                        .Subject = cbxSubject.Value,
                                                                        .Offset = 0,
                                                                        .Duration = CType(txtPupilDuration.Text, Short)
                                                                        }

                ' These checks run in this order on one PupilTuition instance; the diary venue
                ' list passed to CheckPupilAttendance is the one saved with the tuition list
                ' straight after.
                Using oTuition As New PupilTuition(Common.ConnectionKey)
                    oTuition.CheckPupilProvisions(newPupilTuition, True, newTuitionInfo, Nothing)
                    '
                    oTuition.CheckPupilBillingPeriod(newPupilTuition, True, billing)
                    oTuition.CheckPupilAttendance(newPupilTuitionDetail, newDiaryVenueList, newActivityPlanList)
                    oTuition.UpdatePupilTuitionList(UpdateContext, newTuitionList, newDiaryVenueList)
                End Using

                '
                'Get the Billing Period for the start date
                Dim oBillingType As tblBillingType
                ' The plan's billing type supplies the billing periods searched below and the
                ' BillingType set on the tuition credit.
                Using oBilling As New BillingType(Common.ConnectionKey)
                    oBillingType = oBilling.GetBillingType(oActivityPlan.BillingType)
                End Using
                '
                'Get the Funding and Department
                'Funding and Department move from customer
                Dim oSchool As tblSchool
                ' Funding and department come from the school or centre record of the customer.
                ' For any other customer type they keep their default values.
                Dim oCentre As tblCentre
                Dim SchoolFunding, SchoolDepartment As Guid
                '
                If m_tblPupilApplication.CustomerType = "S" Then
                    oSchool = New tblSchool
                    Using School As New School(Common.ConnectionKey)
                        oSchool = School.GetSchool(m_tblPupilApplication.CustomerContactID)
                    End Using
                    ' oSchool comes from GetSchool, replacing the blank record created just above.
                    SchoolFunding = oSchool.Funding
                    SchoolDepartment = oSchool.Department

                ElseIf m_tblPupilApplication.CustomerType = "C" Then
                    Using oCentreCmd As New Centre(Common.ConnectionKey)
                        oCentre = oCentreCmd.GetCentre(m_tblPupilApplication.CustomerContactID)
                    End Using
                    '
                    SchoolFunding = oCentre.Funding
                    SchoolDepartment = oCentre.Department
                End If
                '
                'Get the activity
                Dim oActivity As tblActivity
                Using oActivityCmd As New Activity(Common.ConnectionKey)
                    ' The activity supplies the ledger code when the rate's ledger code is not
                    ' used, and its ID for the application invoice.
                    oActivity = oActivityCmd.GetActivity(oActivityPlan.Activity)
                End Using

                If oActivityPlan.ChargeBasis = "P" Then
                    '
                    'Find the relevant Billing Period
                    Dim effectiveBillingPeriod As tblBillingPeriod = Nothing
                    ' Picks the earliest-starting billing period that ends on or after the start
                    ' date. For example, with a start date of 10 Feb and periods Jan–Mar and
                    ' Apr–Jun, both end after 10 Feb, and Jan–Mar is chosen because its FromDate
                    ' is earlier.
                    For Each candidatePeriod As tblBillingPeriod In (From _tblProvision In oBillingType.tblBillingPeriods Where _tblProvision.ToDate >= dtStartDate.Value Select _tblProvision).ToList
                        If effectiveBillingPeriod Is Nothing OrElse effectiveBillingPeriod.FromDate > candidatePeriod.FromDate Then
                            effectiveBillingPeriod = candidatePeriod
                        End If
                    Next
                    '
                    'Create the relevant credits/log entries
                    '
                    If oActivityRate.CreditBased Then
                        '
                        'Create the relevant credits
                        Dim oPupilTuitionCredit As tblPupilTuitionCredit
                        '
                        Try
                            'Step 1: Create the pupil tuition credits
                            oPupilTuitionCredit = New tblPupilTuitionCredit With {
                                .ActivityRate = m_tblPupilApplication.TuitionActivityRate,
                                .BillingType = oBillingType.BillingType,
                                .ChequeNo = If(optPaymentType.Value = PaymentType.Cheque, txtChequeNo.Text, ""),
                                .DateCreated = Now.Date,
                                .Debtor = m_tblPupilApplication.Debtor,
                                .Department = SchoolDepartment,
                                .Duration = txtDuration.Value,
                                .Funding = SchoolFunding,
                                .PaymentNotes = txtPaymentNotes.Text,
                                .Pupil = m_tblPupilApplication.PupilID,
                                .TotalPaid = txtTotalPaid.Value
                                }
                            '
                            'Does it use the rate ledger code
                            '
                            If mParameterFinance.UseActivityRateLedgerCode Then
                                ' UseActivityRateLedgerCode decides whether the credit is posted
                                ' to the rate's ledger code or to the activity's ledger code.
                                oPupilTuitionCredit.LedgerCode = oActivityRate.LedgerCodeID
                            Else
                                oPupilTuitionCredit.LedgerCode = oActivity.LedgerCodeID
                            End If
                            ' The period year is the academic year in which today falls. For
                            ' example, with StartAcademicYearMonth 9, March of year Y gives Y-1
                            ' and October of year Y gives Y.
                            oPupilTuitionCredit.PeriodYear = IIf(Now.Month >= mParameterEducation.StartAcademicYearMonth, Now.Year, Now.Year - 1)
                            oPupilTuitionCredit.BillingType = oActivityPlan.BillingType

                            ' The invoice and the receipt for the credit are built in memory here
                            ' and are only saved when PaidWithApplication is non-zero.
                            Dim pupilTuitionCreditInvoice As New tblDLInvoice
                            Dim pupilTuitionCreditInvoiceLine As New tblDLInvoiceLine
                            Dim pupilTuitionCreditReceipt As tblPayslipLine
                            Dim newPayslip As tblPayslip

                            oPupilTuitionCredit.Invoice = pupilTuitionCreditInvoice.TransID
                            pupilTuitionCreditInvoice.Debtor = oPupilTuitionCredit.Debtor
                            Using oInvoiceSet As New InvoiceSet(Common.ConnectionKey)
                                ' The first entry of InvoiceSetLookup(False) is used. An empty
                                ' lookup throws, which is reported by the Catch below.
                                pupilTuitionCreditInvoice.InvoiceSetId = oInvoiceSet.InvoiceSetLookup(False).Item(0).ID
                            End Using
                            Using oBillingTypeCmd As New BillingType(Common.ConnectionKey)
                                ' The invoice's billing period is the one covering today, not the
                                ' tuition start date.
                                pupilTuitionCreditInvoice.BillingPeriod = oBillingTypeCmd.GetBillingPeriodFromDate(oActivityPlan.BillingType, Date.Now).BillingPeriod
                            End Using

                            ' The invoice is raised for the total cost, while the receipt further
                            ' down carries the total paid, so the two values can differ.
                            pupilTuitionCreditInvoiceLine.GoodsValue = txtTotalCost.Value
                            pupilTuitionCreditInvoiceLine.VATCode = mParameterFinance.VATCode.Value
                            pupilTuitionCreditInvoiceLine.VATValue = m_tblPupilApplication.VATValue
                            pupilTuitionCreditInvoice.TransValue = txtTotalCost.Value
                            ' The due date is today plus PaymentPeriod days. For example, a
                            ' PaymentPeriod of 30 makes it due 30 days from today.
                            pupilTuitionCreditInvoice.DueDate = Now.Date.AddDays(mParameterFinance.PaymentPeriod)

                            pupilTuitionCreditInvoice.TransDate = Now.Date
                            ' Printing of the invoice follows the receipt-required check box.
                            pupilTuitionCreditInvoice.PrintRequired = If(chkReceiptRequired.Checked, True, False)
                            pupilTuitionCreditInvoice.OrderNo = ""
                            pupilTuitionCreditInvoice.Status = "N"
                            pupilTuitionCreditInvoice.InvoiceHeading = "Automatic Invoice for Tuition Credits"
                            pupilTuitionCreditInvoice.FootNotes = ""
                            pupilTuitionCreditInvoice.RequiresFinanceSync = True
                            Using oInvoice As New DLInvoice(Common.ConnectionKey)
                                ' The invoice number is taken from GetDLGetNextInvoiceNo while the
                                ' invoice is being built, before the invoice is saved.
                                pupilTuitionCreditInvoice.TransNo = oInvoice.GetDLGetNextInvoiceNo(1)
                            End Using
                            '
                            'Connect the pupil tuition credit and invoice
                            oPupilTuitionCredit.Invoice = pupilTuitionCreditInvoice.TransID
                            '
                            'Build the Invoice Line
                            pupilTuitionCreditInvoiceLine.TransID = pupilTuitionCreditInvoice.TransID
                            ' The credit invoice always has exactly one line, numbered 1.
                            pupilTuitionCreditInvoiceLine.TransLineNo = 1
                            '
                            'from the pupil tuition credit class
                            'Source Type is 11 - Activity Pupil, Source Id is the pupil tuition credit ID
                            pupilTuitionCreditInvoiceLine.SourceType = TransactionType.Credit
                            ' SourceID links the invoice line back to the credit record that it
                            ' bills.
                            pupilTuitionCreditInvoiceLine.SourceID = oPupilTuitionCredit.PupilTuitionCredit
                            pupilTuitionCreditInvoiceLine.Narrative = String.Format("Tuition Credit - {0}", oPupilTuitionCredit.PaymentNotes)
                            pupilTuitionCreditInvoiceLine.LedgerCodeID = oPupilTuitionCredit.LedgerCode
                            pupilTuitionCreditInvoiceLine.Funding = SchoolFunding
                            pupilTuitionCreditInvoiceLine.Department = SchoolDepartment
                            pupilTuitionCreditInvoiceLine.PupilID = newPupilTuition.PupilID
                            pupilTuitionCreditInvoiceLine.ActivityRate = oPupilTuitionCredit.ActivityRate

                            pupilTuitionCreditInvoice.tblDLInvoiceLines.Add(pupilTuitionCreditInvoiceLine)

                            pupilTuitionCreditReceipt = New tblPayslipLine
                            newPayslip = New tblPayslip
                            newPayslip.TransDate = Now.Date
                            ' Both the payslip reference and the line narrative quote the invoice
                            ' number, so the receipt can be traced to its invoice.
                            newPayslip.Ref = String.Format("Receipt for Tuition Credit (see inv{0})", pupilTuitionCreditInvoice.TransNo)
                            newPayslip.TransValue = txtTotalPaid.Value

                            'is it for the invoice ?
                            pupilTuitionCreditReceipt.TransID = newPayslip.TransID
                            pupilTuitionCreditReceipt.TransLineNo = 1
                            ' The receipt line is posted to the application's debtor account as a
                            ' Debtor transaction.
                            pupilTuitionCreditReceipt.AccountType = TransactionType.Debtor
                            pupilTuitionCreditReceipt.AccountNo = m_tblPupilApplication.Debtor     'This must be a debtor account so convert pupil no into an account no first
                            pupilTuitionCreditReceipt.TransValue = txtTotalPaid.Value
                            pupilTuitionCreditReceipt.ReceiptType = 0
                            pupilTuitionCreditReceipt.Narrative = String.Format("Receipt Line for Tuition Credit (see inv{0})", pupilTuitionCreditInvoice.TransNo)
                            pupilTuitionCreditReceipt.ChequeNo = If(optPaymentType.Value = PaymentType.Cheque, txtChequeNo.Text, "")
                            pupilTuitionCreditReceipt.PaySlipDate = Now.Date
                            pupilTuitionCreditReceipt.InvoiceSetID = pupilTuitionCreditInvoice.InvoiceSetId
                            pupilTuitionCreditReceipt.BillingType = oActivityPlan.BillingType

                            newPayslip.tblPayslipLines.Add(pupilTuitionCreditReceipt)

                            ' The credit records the receipt line's TransLineId so it can reach
                            ' its receipt.
                            oPupilTuitionCredit.ReceiptLine = pupilTuitionCreditReceipt.TransLineId

                            'Step 4: Save this
                            If m_tblPupilApplication.PaidWithApplication <> 0 Then
                                ' The records are saved in a fixed order: payslip, invoice,
                                ' credit, and last the allocation that references the payslip and
                                ' invoice IDs. For example, a total paid of 40.00 gives an
                                ' allocation Amount of -40.00.
                                Using oPayslipDB As New Payslip(Common.ConnectionKey)
                                    oPayslipDB.UpdatePayslip(UpdateContext, newPayslip)
                                End Using
                                '
                                Using oInvoiceDB As New DLInvoice(Common.ConnectionKey)
                                    oInvoiceDB.UpdateDLInvoice(UpdateContext, pupilTuitionCreditInvoice)
                                End Using
                                '
                                Using oPupilTuitionCreditDB As New PupilTuitionCredit(Common.ConnectionKey)
                                    oPupilTuitionCreditDB.UpdatePupilTuitionCredit(UpdateContext, oPupilTuitionCredit)
                                End Using
                                '
                                Dim oLedgerAllocation As New tblLedgerAllocation With {
                                    .DebitTransID = pupilTuitionCreditInvoice.TransID,
                                    .DebitTransLineID = pupilTuitionCreditInvoiceLine.TransLineID,
                                    .DebitTransType = TransactionType.DLinvoiceLine,
                                    .CreditTransID = newPayslip.TransID,
                                    .CreditTransLineID = pupilTuitionCreditReceipt.TransLineId,
                                    .CreditTransType = TransactionType.Pupil,
                                    .Amount = -newPayslip.TransValue
                                }
                                '
                                Using oAllocation As New LedgerAllocation(Common.ConnectionKey)
                                    oAllocation.UpdateLedgerAllocation(UpdateContext, oLedgerAllocation)
                                End Using
                            End If

                        Catch ex As Exception
                            ' Any exception while the credit, invoice or receipt is being built or
                            ' saved ends the method with False. The tuition list was already saved
                            ' above through UpdateContext.
                            ShowErrorMessage("There was a problem saving the Pupil Tuition Credits - " & ex.Message, "Pupil Tuition Credits")
                            Return False
                        End Try
                    Else
                        'Not a Credit Based transaction but just logged.
                        'so don't need to create any upfront records
                        '
                        '
                    End If
                    '
                    'Either way a Billing Period for this Pupil is required
                    '
                    Using PupilApplicationCmd As New PupilApplication(Common.ConnectionKey)
                        ' Finds the pupil billing period that matches the chosen billing period
                        ' and gives it this application's narrative, calculation text and total
                        ' cost.
                        For Each PupilBillingPeriod As tblPupilBillingPeriod In newPupilTuition.tblPupilBillingPeriods
                            If PupilBillingPeriod.BillingPeriod = effectiveBillingPeriod.BillingPeriod Then
                                'if this is not done here then it is done through billing
                                PupilBillingPeriod.Status = "C"
                                PupilBillingPeriod.BillingNarrative = m_tblPupilApplication.TuitionBillingNarrative
                                PupilBillingPeriod.CalculationDsc = m_tblPupilApplication.TuitionCalculationDsc
                                PupilBillingPeriod.Charge = totalCost
                                PupilBillingPeriod.GoodsValue = totalCost
                                Dim oDLInvoice As tblDLInvoice = Nothing
                                ' An invoice is raised here only when CreateInvoiceWithApplication
                                ' is set and the rate is not credit-based, because credit-based
                                ' rates were already invoiced above.
                                If mParameterFinance.CreateInvoiceWithApplication AndAlso oActivityRate.CreditBased = False Then
                                    oDLInvoice = PupilApplicationCmd.ProcessPupilApplicationInvoice(UpdateContext,
                                            totalCost,
                                            Now.Date,
                                            oActivity.Activity,
                                            PupilBillingPeriod.PupilBillingPeriod, PupilBillingPeriod,
                                            effectiveBillingPeriod,
                                            m_tblPupilApplication,
                                            cbxInvoiceSet.Value,
                                            SchoolFunding,
                                            SchoolDepartment, oActivityRate.CreditBased)
                                    ' A Nothing result from ProcessPupilApplicationInvoice is
                                    ' treated as a failure and stops the save.
                                    If oDLInvoice Is Nothing Then
                                        ShowErrorMessage("An error occurred when processing the application", "Pupil Application")
                                        Return False
                                    End If
                                End If
                                ' The invoice number and transaction ID are stored on both the
                                ' pupil billing period and the application.
                                If oDLInvoice IsNot Nothing Then
                                    PupilBillingPeriod.Status = "I"
                                    PupilBillingPeriod.InvoiceNo = oDLInvoice.TransNo
                                    PupilBillingPeriod.InvoiceTransID = oDLInvoice.TransID
                                    m_tblPupilApplication.InvoiceNo = oDLInvoice.TransNo
                                    m_tblPupilApplication.InvoiceID = oDLInvoice.TransID
                                End If

                            End If
                            Exit For
                        Next
                    End Using
                End If

                ' For option "E", GetPupilTuitionByActivityPlan is called with newTuitionList and
                ' a window that runs one year from the start date.
                If optActivityPlan.Value = "E" Then
                    Using oTuition As New PupilTuition(Common.ConnectionKey)
                        oTuition.GetPupilTuitionByActivityPlan(oActivityPlan.ActivityPlan, newTuitionList, dtStartDate.Value.Date, CDate(dtStartDate.Value).AddYears(1))
                    End Using
                End If

                Using PupilTuitionCmd As New PupilTuition(Common.ConnectionKey)
                    ' CheckPupilAttendance runs again with the same detail and lists after the
                    ' billing steps.
                    PupilTuitionCmd.CheckPupilAttendance(newPupilTuitionDetail, newDiaryVenueList, newActivityPlanList)
                End Using
            Else

                '
                'Changing/Updating Activity
                '
                'Get the Activity Plan
                Using oSchedule As New Schedule(Common.ConnectionKey)
                    ' Changing an existing application reloads the plan selected on the form.
                    oActivityPlan = oSchedule.GetActivityPlan(cbxActivityPlan.Value)
                End Using
                '
                'Is there an Activity Plan?
                If oActivityPlan.ChargeBasis = "P" Then
                    '
                    'Is the pupil already on the Activity Plan?
                    Dim newPupilTuitionDetail As tblProvision = Nothing
                    For Each TuitionDetail As tblProvision In oActivityPlan.tblProvisions
                        ' For per-pupil plans, finds the earliest-starting provision that ends on
                        ' or after the chosen start date.
                        If TuitionDetail.EndDate >= dtStartDate.Value AndAlso (newPupilTuitionDetail Is Nothing OrElse newPupilTuitionDetail.StartDate > TuitionDetail.StartDate) Then
                            newPupilTuitionDetail = TuitionDetail
                        End If

                    Next
                Else
                    'Pupil is on the Lesson? 

                End If

            End If


            ' In stand-alone mode the form saves the tuition list and the application itself and
            ' stays open; otherwise it raises ApplicationModified and closes.
            If StandAloneMode Then
                '
                'Save the details (without closing the form entry)
                If newTuitionList.Contains(newPupilTuition) = False Then
                    ' The new tuition is added only if it is not already in the list, so it is
                    ' never saved twice.
                    newTuitionList.Add(newPupilTuition)
                End If
                Using oPupilTuitionCmd As New PupilTuition(Common.ConnectionKey)
                    oPupilTuitionCmd.UpdatePupilTuitionList(UpdateContext, newTuitionList, newDiaryVenueList)
                End Using
                ' The application is linked to the tuition before it is saved, so it holds that
                ' tuition's ID.
                m_tblPupilApplication.PupilTuitionID = newPupilTuition.PupilTuitionID
                Using oPupilApplicationCmd As New PupilApplication(Common.ConnectionKey)
                    oPupilApplicationCmd.UpdatePupilApplication(UpdateContext, m_tblPupilApplication)
                End Using
                '
                Modified = False

            Else
                '
                'Save the form for output outside this form.
                '
                '
                Modified = False
                '
                RaiseEvent ApplicationModified()
                ' Modified is cleared before Close.
                Me.Close()
            End If

            ' True is returned only after every step above has completed without an early return.
            Return True
        Else
            Return False

        End If

    End Function

End Class
