' Carries the inputs and results of a fee calculation as a serializable data contract. The inputs
' are academic year settings, discounts, term dates, outstanding debt and any existing payment
' schedule; the results are amounts, installment lists and customer-facing wording.
' CalculateInstallments is the entry point. It moves delivery charges onto the first payment, then
' either returns a single pay-now line or builds a monthly schedule and, when a term is selected,
' a termly schedule as well. Each builder either spreads the fee over an existing schedule of the
' matching option or generates dated lines, puts the rounding remainder on the last line and fills
' the title and detail strings. The builders report exceptions through ServerReplyContext instead
' of throwing them.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums

<DataContract>
Public Class CalculationInfoModel

    ''' <summary>
    ''' Used as a calendar year together with StartAcademicYearMonth to build Date values, so the
    ''' pair must form a valid year and month (1 to 12) or the monthly builder fails.
    ''' </summary>
    <DataMember>
    Public Property AcademicYearNo As Integer

    <DataMember>
    Public Property CalculationOrder As ConfigurationModel.CalculationOrderEnum

    <DataMember>
    Public Property StartAcademicYearMonth As Integer

    ''' <summary>
    ''' Number of days before the end date at which the last monthly installment falls; the code
    ''' subtracts this value plus one day.
    ''' </summary>
    <DataMember>
    Public Property FinalInstallmentDue As Integer

    <DataMember>
    Public Property SiblingDiscountType As String

    <DataMember>
    Public Property SiblingDiscountValue As Decimal

    <DataMember>
    Public Property UseVAT As Boolean

    <DataMember>
    Public Property Subsidy As Guid?

    <DataMember>
    Public Property SubsidyType As String

    <DataMember>
    Public Property SubsidyValue As Decimal

    <DataMember>
    Public Property Remission As Guid?

    <DataMember>
    Public Property RemissionType As String

    <DataMember>
    Public Property RemissionValue As Decimal

    <DataMember>
    Public Property DiscountCodeID As Guid?

    <DataMember>
    Public Property DiscountCodeType As String

    <DataMember>
    Public Property DiscountCodeValue As Decimal

    <DataMember>
    Public Property Discount As Decimal
    <DataMember>
    Public Property ApplySiblingDiscount As Boolean

    <DataMember>
    Public Property Adult As Boolean

    <DataMember>
    Public Property MultiActivityDiscountType As String

    <DataMember>
    Public Property MultiActivityDiscountValue As Decimal

    <DataMember>
    Public Property MultiActivityAdultDiscount As Decimal

    <DataMember>
    Public Property StartDate As Date

    <DataMember>
    Public Property DDFirstMonth As Integer

    <DataMember>
    Public Property DDDayOfMonth As Integer

    <DataMember>
    Public Property TermlyAdvancePaymentDays As Integer

    <DataMember>
    Public Property MonthlyAdvancePaymentDays As Integer

    <DataMember>
    Public Property MaxNumberOfMonthlyInstallments As Integer

    <DataMember>
    Public Property OfferInstallments As Boolean

    <DataMember>
    Public Property CalculationTermInfoList As List(Of CalculationTermInfo)

    <DataMember>
    Public Property ActivityRateChargeBasis As String

    <DataMember>
    Public Property OutstandingDebt As Decimal

    <DataMember>
    Public Property FullPayment As Decimal

    <DataMember>
    Public Property DebtorInstallmentOption As String

    <DataMember>
    Public Property VATRate As Decimal

    <DataMember>
    Public Property InvoiceType As DLInvoiceModel.InvoiceTypeEnum

    <DataMember>
    Public Property ExistingPaymentSchedule As Guid?

    <DataMember>
    Public Property ExistingPaymentScheduleInstallmentOption As String

    <DataMember>
    Public Property ExistingPaymentScheduleLines As List(Of Installment)

    <DataMember>
    Public Property Fee As Decimal

    <DataMember>
    Public Property Sessions As Integer

    <DataMember>
    Public Property Duration As Long

    <DataMember>
    Public Property Terms As Integer

    <DataMember>
    Public Property RemissionAmt As Decimal

    <DataMember>
    Public Property SiblingDiscountAmt As Decimal

    <DataMember>
    Public Property MultiDiscountAmt As Decimal

    <DataMember>
    Public Property SubsidyAmt As Decimal

    <DataMember>
    Public Property Bursary1Amt As Decimal

    <DataMember>
    Public Property Bursary2Amt As Decimal

    <DataMember>
    Public Property VATValue As Decimal

    <DataMember>
    Public Property GoodsValue As Decimal

    <DataMember>
    Public Property TermlyInstallments As List(Of Installment)

    <DataMember>
    Public Property MonthlyInstallments As List(Of Installment)

    <DataMember>
    Public Property CalculationTermNo As Integer

    <DataMember>
    Public Property MonthlyInstallmentTitle As String

    <DataMember>
    Public Property MonthlyInstallmentDetail As String

    <DataMember>
    Public Property TermlyInstallmentTitle As String

    <DataMember>
    Public Property TermlyInstallmentDetail As String

    <DataMember>
    Public Property FullPaymentTitle As String

    <DataMember>
    Public Property CalcDescription As String

    <DataMember>
    Public Property LinkedHireCalcDesc As String

    <DataMember>
    Public Property DepositAmt As Decimal

    <DataMember>
    Public Property DeliveryAmt As Decimal

    <DataMember>
    Public Property DeliveryVATValue As Decimal

    <DataMember>
    Public Property DeliveryOffered As Boolean

    ''' <summary>
    ''' Has no DataMember attribute, so DataContractSerializer leaves it out when the object is
    ''' sent.
    ''' </summary>
    Public Property DiscountCodeAmt As Decimal

    ''' <summary>
    ''' Resets the computed amounts, titles and installment lists, as well as CalculationTermNo,
    ''' while leaving the configuration and debt inputs untouched, so the same object can be
    ''' recalculated. With CalculationTermNo at zero, no termly schedule is built until it is set
    ''' again.
    ''' </summary>
    Public Sub Clear()
        Me.Fee = 0
        Me.Sessions = 0
        Me.Duration = 0
        Me.Terms = 0
        Me.TermlyInstallments = New List(Of Installment)
        Me.MonthlyInstallments = New List(Of Installment)
        Me.RemissionAmt = 0
        Me.SiblingDiscountAmt = 0
        Me.MultiDiscountAmt = 0
        Me.SubsidyAmt = 0
        Me.Bursary1Amt = 0
        Me.Bursary2Amt = 0
        Me.VATValue = 0
        Me.GoodsValue = 0
        Me.DepositAmt = 0
        Me.DeliveryAmt = 0
        Me.DeliveryVATValue = 0
        Me.CalculationTermNo = 0
        Me.MonthlyInstallmentTitle = ""
        Me.MonthlyInstallmentDetail = ""
        Me.TermlyInstallmentTitle = ""
        Me.TermlyInstallmentDetail = ""
        Me.FullPaymentTitle = ""
        Me.TermlyInstallments = New List(Of Installment)
        Me.MonthlyInstallments = New List(Of Installment)
    End Sub

    ''' <summary>
    ''' TotalFee includes delivery. Delivery and its VAT are removed from the fee to be spread and
    ''' added to the first-payment extras, so they are never split across installments. For example,
    ''' a TotalFee of 130 with delivery 10 and delivery VAT 2 spreads 118 and adds 12 to the first
    ''' payment.
    ''' </summary>
    Public Function CalculateInstallments(ByVal TotalFee As Decimal, ByVal AddToFirstPayment As Decimal, ByVal PaymentProvider As PaymentProviderEnum, ReturnPayNowValue As Boolean) As ServerReplyContext
        ' Both builders append to these lists, so they must start empty or a repeated call would
        ' stack lines from the previous run.
        Me.TermlyInstallments = New List(Of Installment)
        Me.MonthlyInstallments = New List(Of Installment)
        Dim RTV As New ServerReplyContext
        Dim InstallmentFee As Decimal = TotalFee - (Me.DeliveryAmt + Me.DeliveryVATValue)
        AddToFirstPayment += (Me.DeliveryAmt + Me.DeliveryVATValue)

        ' Provider value 9 skips all spreading: one line dated now for the full TotalFee, delivery
        ' included, and only FullPaymentTitle is set.
        If PaymentProvider = 9 Then ' Start so any arrears can be picked up - set to today
            Me.MonthlyInstallments.Add(New Installment(DateTime.Now, TotalFee))
            Me.FullPaymentTitle = "Payments will be taken by Direct Debit"
            Return RTV
        End If

        If Not Me.OfferInstallments Then
            ' This uses the fee plus the first-payment extras, so delivery is included. Credit (a negative OutstandingDebt)
            ' lowers the amount, which never goes below zero. For example, fee 100, deposit 20 and
            ' debt -150 give -30, so 0 is paid.
            Dim PayNowValue As Decimal = (InstallmentFee + AddToFirstPayment + Me.DepositAmt)
            If Me.OutstandingDebt < 0 Then
                PayNowValue += Me.OutstandingDebt
            End If
            If PayNowValue < 0 Then PayNowValue = 0

            ' The single line and FullPayment hold the same floored amount; no titles or details
            ' are written on this path.
            Me.MonthlyInstallments.Add(New Installment(DateTime.Now, PayNowValue))
            Me.FullPayment = PayNowValue
            Return RTV
        End If

        'Work out the monthly installments
        RTV = Me.CalculateMonthlyInstallments(InstallmentFee, AddToFirstPayment, ReturnPayNowValue)
        ' A monthly failure stops before the termly schedule is attempted.
        If Not RTV.Success Then Return RTV
        ' AndAlso means a zero term number never touches CalculationTermInfoList; when a term is
        ' set, the list must be assigned.
        If Me.CalculationTermNo > 0 AndAlso Me.CalculationTermInfoList.Count > 0 Then
            RTV = Me.CalculateTermlyInstallments(InstallmentFee, AddToFirstPayment, ReturnPayNowValue)
            If Not RTV.Success Then Return RTV
        End If
        ' Holds the result of the last builder that ran.
        Return RTV
    End Function


    ''' <summary>
    ''' Fills MonthlyInstallments using one of two paths. With an existing monthly schedule, it
    ''' copies that schedule's lines and adds an even share of the fee to them. Otherwise it
    ''' generates one line per month between dates derived from the academic year or from the
    ''' selected term. Both paths then set FullPayment and the monthly title and detail text.
    ''' </summary>
    Private Function CalculateMonthlyInstallments(ByVal InstallmentFee As Decimal, ByVal AddToFirstPayment As Decimal, ReturnPayNowValue As Boolean) As ServerReplyContext
        Dim rtv As New ServerReplyContext

        Dim InstallmentArrears As Decimal
        Dim NumberMonthlyInstallments As Integer
        Dim MonthlyInstallmentStartPoint As Integer

        Try

            'Initially set number of  installments to 1 in case this schedule is required for Upselling of existing payment schedules
            NumberMonthlyInstallments = 1
            ' Merge path. ExistingPaymentScheduleLines must be assigned here even when it has no
            ' lines.
            If Me.ExistingPaymentSchedule.HasValue AndAlso Me.ExistingPaymentScheduleInstallmentOption = "M" Then
                'Need to take exisitng monthly payment schedule into account
                If Me.ExistingPaymentScheduleLines.Count > 0 Then
                    ' Index 0 is taken as the first collection. If that collection is more than 30
                    ' days away, a zero line dated now is put in front so there is a slot for
                    ' today's payment.
                    Dim firstdatadocollectdate As DateTime = Me.ExistingPaymentScheduleLines(0).ScheduleDate
                    If firstdatadocollectdate > DateTime.Now.AddDays(30) Then
                        'Need to add a 0.00 installment for today
                        Me.MonthlyInstallments.Add(New Installment(DateTime.Now, 0))
                    End If
                    'and populate the list with pre-existing installments
                    For Each line In Me.ExistingPaymentScheduleLines
                        ' New Installment objects are built, so adding the fee share changes these
                        ' copies rather than the existing lines.
                        Me.MonthlyInstallments.Add(New Installment(line.ScheduleDate, line.ScheduleAmount))
                    Next
                End If

                'If monthlyinstallments is empty (because it was monthly arrangement but the customer has had their refund pro-cessed - 
                If Me.MonthlyInstallments.Count = 0 Then
                    ' Guarantees at least one line, so FirstOrDefault and index 0 below are never
                    ' empty.
                    Me.MonthlyInstallments.Add(New Installment(DateTime.Now, 0))
                End If
                'Now make sure we are dealing with the installments that have not been invoiced
                NumberMonthlyInstallments = Me.MonthlyInstallments.Count
                ' 1-based position of the first line that receives a share of the fee.
                MonthlyInstallmentStartPoint = 1
                If Not ReturnPayNowValue Then
                    If Me.MonthlyInstallments.FirstOrDefault.ScheduleDate < DateTime.Now.Date.AddDays(3) Then

                        If NumberMonthlyInstallments = 1 Then
                            'if there is only 1 dd payment left and it is due today we need to create a future one
                            Me.MonthlyInstallments.Add(New Installment(Me.MonthlyInstallments(0).ScheduleDate.AddMonths(1), 0))
                        End If
                        MonthlyInstallmentStartPoint = 2
                    End If
                End If

                Dim AllocatedAmount As Decimal = 0
                ' The share uses the lines from the start point onward. For example, a fee of 100
                ' with 4 lines starting at 2 spreads over 3 lines at 33.33 each.
                Dim LineShare As Decimal = Math.Round(InstallmentFee / (Me.MonthlyInstallments.Count - MonthlyInstallmentStartPoint + 1), 2)
                ' The loop index is 1-based, so each line is read at i - 1.
                For i As Integer = MonthlyInstallmentStartPoint To Me.MonthlyInstallments.Count
                    If i = MonthlyInstallmentStartPoint Then 'Add all arrears to First installment
                        ' In pay-now mode the first line is overwritten rather than added to: the
                        ' fee divided by the full line count. For example, a fee of 120 over 4
                        ' lines gives 30.
                        If ReturnPayNowValue Then
                            'calculate first installment
                            Me.MonthlyInstallments(i - 1).ScheduleAmount = Math.Round(InstallmentFee / NumberMonthlyInstallments, 2)
                            If Me.OutstandingDebt < 0 Then
                                'Credit outstanding so we need to reduce the monthly installments to allow for the fact
                                If NumberMonthlyInstallments > 1 Then
                                    ' Credit is divided by the count less one and one share comes
                                    ' off the first line. For example, a debt of -60 with 4 lines
                                    ' takes 20 off, and the result is floored at zero below.
                                    Me.MonthlyInstallments(i - 1).ScheduleAmount += Math.Round(Me.OutstandingDebt / (NumberMonthlyInstallments - 1), 2)
                                Else
                                    Me.MonthlyInstallments(i - 1).ScheduleAmount += Me.OutstandingDebt
                                End If
                                If Me.MonthlyInstallments(i - 1).ScheduleAmount < 0 Then
                                    Me.MonthlyInstallments(i - 1).ScheduleAmount = 0
                                End If
                            End If
                        Else
                            ' Outside pay-now mode the share is added on top of whatever the
                            ' existing line already collects.
                            Me.MonthlyInstallments(i - 1).ScheduleAmount += LineShare
                        End If
                        'Add any additional amount on the first payment e.g. shop items
                        Me.MonthlyInstallments(i - 1).ScheduleAmount += AddToFirstPayment + DepositAmt
                        ' Only the plain share is counted, not the extras, so the last line's
                        ' remainder balances against InstallmentFee alone.
                        AllocatedAmount += LineShare
                    ElseIf i < NumberMonthlyInstallments Then
                        ' Lines between the first share line and the last take one share each. The
                        ' comparison uses the count captured before any future line was added.
                        Me.MonthlyInstallments(i - 1).ScheduleAmount += LineShare
                        AllocatedAmount += LineShare
                    Else
                        'Solves the rounding issues - add the difference to the last invoice
                        Me.MonthlyInstallments(i - 1).ScheduleAmount += InstallmentFee - AllocatedAmount
                    End If
                Next
            Else
                'Set up the start and end dates and hence the number of Monthly Invoices (only need to do this once) 
                Dim FirstinvoiceDate As Date
                ' Fresh path. For non-termly invoices the first date is the 1st of
                ' StartAcademicYearMonth less the advance days plus one. For example, month 9 with
                ' 10 advance days lands 11 days before the 1st of month 9.
                Dim FinalinvoiceDate As Date
                If Me.InvoiceType <> DLInvoiceModel.InvoiceTypeEnum.TermlyInvoice Then
                    FirstinvoiceDate = New Date(Me.AcademicYearNo, Me.StartAcademicYearMonth, 1)
                    FirstinvoiceDate = FirstinvoiceDate.AddDays(-Me.MonthlyAdvancePaymentDays - 1)
                Else 'Work out based on which term it is
                    ' For termly invoices the range comes from the selected term's FromDate and
                    ' ToDate instead.
                    FirstinvoiceDate = CalculationTermInfoList(Me.CalculationTermNo - 1).FromDate
                    FirstinvoiceDate = FirstinvoiceDate.AddDays(-Me.MonthlyAdvancePaymentDays - 1)
                End If
                If Me.InvoiceType <> DLInvoiceModel.InvoiceTypeEnum.TermlyInvoice Then
                    ' The end falls in the same start month one year later, brought forward by
                    ' FinalInstallmentDue plus one day.
                    FinalinvoiceDate = New Date(Me.AcademicYearNo + 1, Me.StartAcademicYearMonth, 1)
                    'Final Installment dtermined by last date on the yearly calculation that fits into any payment method
                    FinalinvoiceDate = FinalinvoiceDate.AddDays(-Me.FinalInstallmentDue - 1)
                Else
                    FinalinvoiceDate = Me.CalculationTermInfoList(Me.CalculationTermNo - 1).ToDate
                    FinalinvoiceDate = FinalinvoiceDate.AddDays(-Me.FinalInstallmentDue - 1)
                End If
                Dim TemporaryDate As Date = FirstinvoiceDate
                ' A start already in the past is moved to today, so no generated line is dated
                ' before today.
                If TemporaryDate < DateTime.Now.Date Then
                    FirstinvoiceDate = DateTime.Now.Date
                End If
                ' Counts monthly dates before the end date, starting from 1. For example, with an
                ' end 3.5 months after the start, dates at +1, +2 and +3 months qualify, giving 4
                ' installments. Each step adds months to the original date, so month-end clamping
                ' does not build up.
                Dim StartOfNextMonth As Date = FirstinvoiceDate.AddMonths(1)
                Do While StartOfNextMonth < FinalinvoiceDate
                    NumberMonthlyInstallments += 1
                    StartOfNextMonth = FirstinvoiceDate.AddMonths(NumberMonthlyInstallments)
                Loop

                'This is for arrears etc when customer wants to cover the whole fee.
                InstallmentArrears = Math.Round(InstallmentFee / NumberMonthlyInstallments, 2)

                'Add any additional amount on the first payment e.g. shop items
                Dim FirstInstallmentAmount As Decimal = InstallmentArrears + AddToFirstPayment + DepositAmt

                'limit the number of months
                If NumberMonthlyInstallments > If(Me.MaxNumberOfMonthlyInstallments = 0, 10, Me.MaxNumberOfMonthlyInstallments) Then 'Limit to duration or 10 (every month)
                    ' The capped count keeps the same start date, so a capped schedule finishes
                    ' before FinalinvoiceDate. The share and first amount are recomputed for the
                    ' smaller count.
                    NumberMonthlyInstallments = If(Me.MaxNumberOfMonthlyInstallments = 0, 10, Me.MaxNumberOfMonthlyInstallments)
                    InstallmentArrears = Math.Round(InstallmentFee / NumberMonthlyInstallments, 2)
                    FirstInstallmentAmount = InstallmentArrears + AddToFirstPayment + DepositAmt
                End If

                'Then add the installments on
                Dim Allocatedamount As Decimal = 0
                ' With a count of 1, only the first branch runs and that line carries the whole
                ' fee plus extras.
                For i As Integer = 1 To NumberMonthlyInstallments
                    If i = 1 Then 'First add first payment
                        Dim CalculatedFeeAmount As Decimal = FirstInstallmentAmount
                        If ReturnPayNowValue Then
                            ' Credit is taken off the first line, floored at zero, and the rest of
                            ' the total is spread again over the remaining lines. For example, a
                            ' fee of 300 over 3 lines with a debt of -40 gives a first line of 60
                            ' and two lines of 120. The last line is 300 - 60 - 120 = 120.
                            If Me.OutstandingDebt < 0 AndAlso NumberMonthlyInstallments > 1 Then
                                'Adjust fee based on outstanding amount being collected
                                CalculatedFeeAmount += Me.OutstandingDebt
                                If CalculatedFeeAmount < 0 Then CalculatedFeeAmount = 0

                                InstallmentArrears = Math.Round((InstallmentFee + AddToFirstPayment + DepositAmt - CalculatedFeeAmount) / (NumberMonthlyInstallments - 1), 2)
                            End If
                        End If
                        ' The running total starts with the whole first amount, extras included,
                        ' so the last line is computed against fee plus extras plus deposit.
                        Allocatedamount = CalculatedFeeAmount
                        Me.MonthlyInstallments.Add(New Installment(FirstinvoiceDate, CalculatedFeeAmount))

                        ' Dates step one month at a time from the first date.
                        FirstinvoiceDate = FirstinvoiceDate.AddMonths(1)
                    ElseIf i < NumberMonthlyInstallments Then
                        Me.MonthlyInstallments.Add(New Installment(FirstinvoiceDate, InstallmentArrears))
                        FirstinvoiceDate = FirstinvoiceDate.AddMonths(1)
                        ' Each middle line adds its share to the running total used for the final
                        ' remainder.
                        Allocatedamount += InstallmentArrears
                    Else
                        'Solves the rounding issues - add the difference to the last invoice
                        Me.MonthlyInstallments.Add(New Installment(FirstinvoiceDate, InstallmentFee + AddToFirstPayment + DepositAmt - Allocatedamount))
                    End If
                Next
            End If
            ' Set on both paths: the whole amount including extras and deposit, less any credit,
            ' floored at zero.
            Me.FullPayment = InstallmentFee + AddToFirstPayment + DepositAmt
            If Me.OutstandingDebt < 0 Then
                Me.FullPayment += Me.OutstandingDebt
                If Me.FullPayment <= 0 Then Me.FullPayment = 0
            End If

            'First Installment title
            If Me.FullPayment = 0 Then
                If Me.OutstandingDebt < 0 Then
                    Me.FullPaymentTitle = "Pay Nothing today as you have a credit balance"
                Else
                    Me.FullPaymentTitle = "Pay Nothing today"
                End If
            Else
                If Me.OutstandingDebt < 0 Then
                    Me.FullPaymentTitle = String.Format("Pay {0:c} today (Reduced due to {1:c} credit balance)", Me.FullPayment, -Me.OutstandingDebt)
                Else
                    If Me.DepositAmt <> 0 Then
                        Me.FullPaymentTitle = String.Format("Pay {0:c} today including {1:c} deposit", Me.FullPayment, Me.DepositAmt)
                    Else
                        Me.FullPaymentTitle = String.Format("Pay {0:c} today", Me.FullPayment)
                    End If
                End If
            End If

            If Me.DepositAmt <> 0 Then
                ' Both paths leave at least one line, so index 0 is always present here.
                Me.MonthlyInstallmentTitle = String.Format("Pay {0:c} today including {1:c} deposit", Me.MonthlyInstallments(0).ScheduleAmount, Me.DepositAmt)
            Else
                Me.MonthlyInstallmentTitle = String.Format("Pay {0:c} today", Me.MonthlyInstallments(0).ScheduleAmount)
            End If
            If Me.OutstandingDebt < 0 Then
                Me.MonthlyInstallmentTitle += " (Reduced due to " & String.Format("{0:c}", -Me.OutstandingDebt) & " credit balance)"
            End If

            'Second Installment title
            If Me.ExistingPaymentSchedule.HasValue AndAlso Me.ExistingPaymentScheduleInstallmentOption = "M" Then
                ' Index 1 stands for the regular payment and index count - 1 for the final one.
                ' For example, 5 lines give 3 monthly payments between today's payment and the
                ' final payment.
                If NumberMonthlyInstallments > 2 Then
                    Me.MonthlyInstallmentDetail = String.Format("You have a scheduled payment plan in place therefore you pay {0:c} today and the remaining part of the fee will be added to your existing payment schedule. Your revised monthly payment schedule will consist of {1} monthly payments of {2:c} starting on {3:d} with a final payment of {4:c} on {5:d} ",
                        Me.MonthlyInstallments(0).ScheduleAmount, NumberMonthlyInstallments - 2, Me.MonthlyInstallments(1).ScheduleAmount, Me.MonthlyInstallments(1).ScheduleDate, Me.MonthlyInstallments(NumberMonthlyInstallments - 1).ScheduleAmount, Me.MonthlyInstallments(NumberMonthlyInstallments - 1).ScheduleDate)
                ElseIf NumberMonthlyInstallments = 2 Then
                    Me.MonthlyInstallmentDetail = String.Format("You have a scheduled payment plan in place therefore you pay {0:c} today and the remaining part of the fee will be added to your final payment making it {1:c} on {2:d} ",
                        Me.MonthlyInstallments(0).ScheduleAmount, Me.MonthlyInstallments(NumberMonthlyInstallments - 1).ScheduleAmount, Me.MonthlyInstallments(NumberMonthlyInstallments - 1).ScheduleDate)
                Else
                    Me.MonthlyInstallmentDetail = String.Format("You pay {0:c} today", Me.MonthlyInstallments(0).ScheduleAmount)
                End If
            Else
                ' In the generated schedule, 2 lines mean one payment after today, more lines show
                ' the middle count, and a single line gives no detail unless there is other
                ' outstanding debt.
                If NumberMonthlyInstallments = 2 Then
                    Me.MonthlyInstallmentDetail = String.Format("We will create a monthly payment schedule consisting of a single final payment of {0:c} on {1:d} ",
                                                    Me.MonthlyInstallments(NumberMonthlyInstallments - 1).ScheduleAmount, Me.MonthlyInstallments(NumberMonthlyInstallments - 1).ScheduleDate)
                ElseIf NumberMonthlyInstallments > 2 Then
                    Me.MonthlyInstallmentDetail = String.Format("We will create a monthly payment schedule consisting of {0} monthly payments of {1:c} starting on {2:d} with a final payment of {3:c} on {4:d}",
                    NumberMonthlyInstallments - 2, Me.MonthlyInstallments(1).ScheduleAmount, Me.MonthlyInstallments(1).ScheduleDate, Me.MonthlyInstallments(NumberMonthlyInstallments - 1).ScheduleAmount, Me.MonthlyInstallments(NumberMonthlyInstallments - 1).ScheduleDate)
                    If Me.OutstandingDebt < 0 Then
                        Me.MonthlyInstallmentDetail += " (These payments will reduce if the credit balance is applied to this invoice rather than being refunded)"
                    End If
                Else
                    Me.MonthlyInstallmentDetail = ""
                    If Me.OutstandingDebt <> 0 Then
                        Me.MonthlyInstallmentDetail = String.Format("Your other outstanding fees will be collected as previously arranged")
                    End If
                End If
            End If
        Catch ex As Exception
            ' The exception is recorded in rtv so the caller sees a failure. Any lines added
            ' before the exception stay in MonthlyInstallments.
            rtv.SetError("Calculate Month Installments", ex, "CalculateMonthlyInstallments", "")
        End Try
        Return rtv
    End Function

    ''' <summary>
    ''' Termly counterpart of the monthly builder. It either spreads the fee over an existing termly
    ''' schedule or creates one dated line per remaining term, placing the rounding remainder on the
    ''' last line and then setting the termly title and detail.
    ''' </summary>
    Private Function CalculateTermlyInstallments(ByVal InstallmentFee As Decimal, ByVal AddToFirstPayment As Decimal, ReturnPayNowValue As Boolean) As ServerReplyContext
        Dim rtv As New ServerReplyContext
        Dim InstallmentArrears As Decimal
        Dim NumberTermlyInstallments As Integer
        Dim TermlyInstallmentStartPoint As Integer

        Try

            'Initially set number of  installments to 1 in case this schedule is required for Upselling of existing payment schedules
            NumberTermlyInstallments = 1

            TermlyInstallmentStartPoint = 1
            ' Merge path for an existing "T" schedule; ExistingPaymentScheduleLines must be
            ' assigned.
            If Me.ExistingPaymentSchedule.HasValue AndAlso Me.ExistingPaymentScheduleInstallmentOption = "T" Then
                'Need to take exisitng Termly payment schedule into account
                If ReturnPayNowValue Then
                    ' In pay-now mode a zero line dated now is always put first, unlike the
                    ' monthly 30-day check, so today's payment has its own line.
                    Me.TermlyInstallments.Add(New Installment(DateTime.Now, 0))
                End If
                For Each line In Me.ExistingPaymentScheduleLines
                    ' Copied into new objects, so adding shares leaves the existing lines
                    ' unchanged.
                    Me.TermlyInstallments.Add(New Installment(line.ScheduleDate, line.ScheduleAmount))
                Next
                'If monthlyinstallments is empty (because it was monthly arrangement but the customer has had their refund pro-cessed - 
                If Me.TermlyInstallments.Count = 0 Then
                    Me.TermlyInstallments.Add(New Installment(DateTime.Now.AddDays(14), 0))
                End If
                ' The count includes the line for today added in pay-now mode.
                NumberTermlyInstallments = Me.TermlyInstallments.Count 'Include Arrears directly into the count as it is value = 1
                If Not ReturnPayNowValue Then
                    ' The near-due window here is 7 days from the current time, wider than the
                    ' monthly 3-day window.
                    If Me.TermlyInstallments.FirstOrDefault.ScheduleDate < DateTime.Now.AddDays(7) Then
                        If NumberTermlyInstallments = 1 Then
                            'if there is only 1 dd payment left and it is due today we need to create a future one
                            Me.TermlyInstallments.Add(New Installment(Me.TermlyInstallments(0).ScheduleDate.AddMonths(1), 0))
                        End If
                        TermlyInstallmentStartPoint = 2
                    End If
                End If

                Dim AllocatedAmount As Decimal = 0
                ' Same share rule as the monthly merge: the fee over the lines from the start
                ' point onward.
                Dim LineShare As Decimal = Math.Round(InstallmentFee / (Me.TermlyInstallments.Count - TermlyInstallmentStartPoint + 1), 2)
                For i As Integer = TermlyInstallmentStartPoint To Me.TermlyInstallments.Count
                    If i = TermlyInstallmentStartPoint Then
                        'calculate first installment
                        If ReturnPayNowValue Then
                            ' In pay-now mode the first line is overwritten with the fee divided
                            ' by the full line count.
                            Me.TermlyInstallments(i - 1).ScheduleAmount = Math.Round(InstallmentFee / NumberTermlyInstallments, 2)
                            If Me.OutstandingDebt < 0 Then
                                ' Credit is divided by the count less one, taking one share off
                                ' the first line (or the whole credit when it is the only line),
                                ' which is floored at zero.
                                If NumberTermlyInstallments > 1 Then
                                    Me.TermlyInstallments(i - 1).ScheduleAmount += Math.Round(Me.OutstandingDebt / (NumberTermlyInstallments - 1), 2)
                                Else
                                    Me.TermlyInstallments(i - 1).ScheduleAmount += Me.OutstandingDebt
                                End If
                                If Me.TermlyInstallments(i - 1).ScheduleAmount < 0 Then
                                    Me.TermlyInstallments(i - 1).ScheduleAmount = 0
                                End If
                            End If
                        Else
                            ' Outside pay-now mode the share is added to the existing line's
                            ' amount.
                            Me.TermlyInstallments(i - 1).ScheduleAmount += LineShare
                        End If
                        'Add any additional amount on the first payment e.g. bursary 1
                        Me.TermlyInstallments(i - 1).ScheduleAmount += AddToFirstPayment + DepositAmt
                        ' Only the share is tracked, so the last line's remainder ignores the
                        ' extras.
                        AllocatedAmount += LineShare
                    ElseIf i < NumberTermlyInstallments Then
                        ' Middle lines take one share; the last line gets the fee less the shares
                        ' counted so far.
                        Me.TermlyInstallments(i - 1).ScheduleAmount += LineShare
                        AllocatedAmount += LineShare
                    Else
                        'Solves the rounding issues - add the difference to the last invoice
                        Me.TermlyInstallments(i - 1).ScheduleAmount += InstallmentFee - AllocatedAmount
                    End If
                Next
            Else

                'Set up the start and end dates and hence the number of Termly Invoices (only need to do this once) 
                Dim FirstInstallmentNo As Integer = 1
                Dim FinalInstallmentNo As Integer
                ' Yearly invoices cover every term from the first one whose ToDate is not before
                ' StartDate, but never start past the last term. For example, with 3 terms and a
                ' start after term 1 ends, terms 2 and 3 give 2 installments.
                If Me.InvoiceType = DLInvoiceModel.InvoiceTypeEnum.YearlyInvoice Then
                    'Need to find the first installment due
                    FinalInstallmentNo = Me.CalculationTermInfoList.Count
                    Do While Me.StartDate.Date > Me.CalculationTermInfoList(FirstInstallmentNo - 1).ToDate AndAlso FirstInstallmentNo < FinalInstallmentNo
                        FirstInstallmentNo += 1
                    Loop
                    NumberTermlyInstallments = FinalInstallmentNo - FirstInstallmentNo + 1
                Else
                    ' Other invoice types bill only the selected term, as a single line.
                    NumberTermlyInstallments = 1
                    FinalInstallmentNo = Me.CalculationTermNo
                    FirstInstallmentNo = Me.CalculationTermNo
                End If

                'This is for arrears etc when customer wants to cover the whole fee.
                InstallmentArrears = Math.Round(InstallmentFee / NumberTermlyInstallments, 2)

                'Then add the installments on
                Dim Allocatedamount As Decimal = 0
                For i As Integer = FirstInstallmentNo To FinalInstallmentNo
                    ' Each term is invoiced TermlyAdvancePaymentDays plus one day before its
                    ' start.
                    Dim ActualInvoiceDate As Date = Me.CalculationTermInfoList(i - 1).FromDate.AddDays(-Me.TermlyAdvancePaymentDays - 1)
                    'No Invoicing can be done before the next technical run which will be 7 days from today - due to the fact that there has to be a suitable min bal - using week due to load issues!
                    If ActualInvoiceDate < DateTime.Now.AddDays(7) Then ActualInvoiceDate = DateTime.Now.AddDays(7)
                    ' For a single term, the first and final numbers match, so only this branch
                    ' runs and the line carries the fee plus extras.
                    If i = FirstInstallmentNo Then
                        'Add any additional amount on the first payment e.g. shop items
                        Dim FirstInstallmentAmount As Decimal = InstallmentArrears + AddToFirstPayment + DepositAmt
                        ' Same credit re-spreading as the monthly builder, applied only when there
                        ' is more than one term.
                        If ReturnPayNowValue AndAlso Me.OutstandingDebt < 0 AndAlso NumberTermlyInstallments > 1 Then
                            'Adjust fee based on outstanding amount being collected
                            FirstInstallmentAmount += Me.OutstandingDebt
                            If FirstInstallmentAmount < 0 Then FirstInstallmentAmount = 0

                            InstallmentArrears = Math.Round((InstallmentFee + AddToFirstPayment + DepositAmt - FirstInstallmentAmount) / (NumberTermlyInstallments - 1), 2)
                        End If

                        ' The running total includes the extras, matching the total used in the
                        ' last line's remainder.
                        Allocatedamount = FirstInstallmentAmount
                        Me.TermlyInstallments.Add(New Installment(ActualInvoiceDate, FirstInstallmentAmount))
                    ElseIf i < FinalInstallmentNo Then
                        ' Each middle term adds its amount to the running total.
                        Allocatedamount += InstallmentArrears
                        Me.TermlyInstallments.Add(New Installment(ActualInvoiceDate, InstallmentArrears))
                    Else
                        'Solves the rounding issues - add the difference to the last invoice
                        Me.TermlyInstallments.Add(New Installment(ActualInvoiceDate, InstallmentFee + AddToFirstPayment + DepositAmt - Allocatedamount))
                    End If
                Next
            End If
            ' Index 0 exists on both paths: the merge path guarantees a line and the generated
            ' path runs at least one iteration.
            Me.TermlyInstallmentTitle = String.Format("Pay {0:c} today", Me.TermlyInstallments(0).ScheduleAmount)
            If Me.OutstandingDebt < 0 Then
                Me.TermlyInstallmentTitle += " (Reduced due to " & String.Format("{0:c}", -Me.OutstandingDebt) & " credit balance)"
            End If
            ' An existing termly schedule always gets the generic wording; otherwise 2 lines, more
            ' lines and a single line each get their own wording, as in the monthly builder.
            If Me.ExistingPaymentSchedule.HasValue AndAlso Me.ExistingPaymentScheduleInstallmentOption = "T" Then
                Me.TermlyInstallmentDetail = String.Format("You have a scheduled payment plan in place therefore you pay {0:c} today and the remaining part of the fee will be added to your existing payment schedule",
                                                        Me.TermlyInstallments(0).ScheduleAmount)
            ElseIf NumberTermlyInstallments = 2 Then
                Me.TermlyInstallmentDetail = String.Format("We will create a Termly payment schedule consisting of a single final payment of {0:c} on {1:d} ",
                                                Me.TermlyInstallments(NumberTermlyInstallments - 1).ScheduleAmount, Me.TermlyInstallments(NumberTermlyInstallments - 1).ScheduleDate)
            ElseIf NumberTermlyInstallments > 2 Then
                Me.TermlyInstallmentDetail = String.Format("We will create a Termly payment schedule consisting of {0} Termly payments of {1:c} starting on {2:d} with a final payment of {3:c} on {4:d}",
                NumberTermlyInstallments - 2, Me.TermlyInstallments(1).ScheduleAmount, Me.TermlyInstallments(1).ScheduleDate, Me.TermlyInstallments(NumberTermlyInstallments - 1).ScheduleAmount, Me.TermlyInstallments(NumberTermlyInstallments - 1).ScheduleDate)
                If Me.OutstandingDebt < 0 Then
                    Me.TermlyInstallmentDetail += " (These payments will reduce if the credit balance is applied to this invoice rather than being refunded)"
                End If
            Else
                Me.TermlyInstallmentDetail = ""
                If Me.OutstandingDebt <> 0 Then
                    Me.TermlyInstallmentDetail = String.Format("Your other outstanding fees will be collected as previously arranged")
                End If
            End If
        Catch exInner As Exception
            ' Exceptions, such as a term index outside the list, are returned in rtv rather than
            ' thrown.
            rtv.SetError("Calculate Month Installments", exInner, "CalculateMonthlyInstallments", "")
        End Try
        Return rtv
    End Function

End Class
