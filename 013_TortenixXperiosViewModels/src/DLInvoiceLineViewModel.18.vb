' Handles three jobs for an invoice line: narrowing the Service Type lookup to suit the parent
' invoice, working out the line's charge values, and notifying bindings when values change.
' CalculateFee checks the service type, then picks a calculator from
' ServiceType_ServiceTypeCategory. Each calculator reads the parent DLInvoiceViewModel,
' LKServiceTypeModel and LKActivityRateModel and writes a CalculationOutput through
' SetLineValuesAsync or SetLineValues. The STDTUIT charge check only runs if
' LKActivityRateChargeModelList exists, so GetChargesAsync must load it first for that check to
' apply. DebounceCalculateFee delays calls to CalculateFee, and _calculateLock lets only one run
' at a time.
Imports System.Threading

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModel

    ''' <summary>
    ''' Only the "ServiceType" lookup is filtered here; any other name goes to the base class. The
    ''' predicates take ILKServiceTypeViewModel, so a list passed under this name is expected to
    ''' hold items of that type. Archived entries are always dropped.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(ByVal LKName As String, ByVal LKList As List(Of T)) As List(Of T)
        Select Case LKName
            Case "ServiceType"
                If DLInvoiceViewModel IsNot Nothing Then

                    ' Invoice types 1 and 2 allow the same set of categories and differ only in
                    ' InvoiceFrequency. Types 11, 12, 15 and 13 each allow exactly one category.
                    ' Any other type uses the base filter.
                    Select Case DLInvoiceViewModel.InvoiceType
                        Case 1
                            ' Example: a non-archived item with category 4 and frequency "Y" is
                            ' kept for invoice type 1. The same item is dropped for type 2,
                            ' because type 2 needs frequency "T".
                            Return LKList.Where(Function(x As ILKServiceTypeViewModel) x.Archive = False AndAlso x.InvoiceFrequency = "Y" AndAlso
                                (x.ServiceTypeCategory = 8 OrElse
                                x.ServiceTypeCategory = 6 OrElse
                                x.ServiceTypeCategory = 1 OrElse
                                x.ServiceTypeCategory = 3 OrElse
                                x.ServiceTypeCategory = 10 OrElse
                                x.ServiceTypeCategory = 12 OrElse
                                x.ServiceTypeCategory = 13 OrElse
                                x.ServiceTypeCategory = 14 OrElse
                                x.ServiceTypeCategory = 4 OrElse
                                x.ServiceTypeCategory = 15 OrElse
                                x.ServiceTypeCategory = 16)).ToList()
                        Case 2
                            Return LKList.Where(Function(x As ILKServiceTypeViewModel) x.Archive = False AndAlso x.InvoiceFrequency = "T" AndAlso
                                (x.ServiceTypeCategory = 8 OrElse
                                x.ServiceTypeCategory = 6 OrElse
                                x.ServiceTypeCategory = 1 OrElse
                                x.ServiceTypeCategory = 3 OrElse
                                x.ServiceTypeCategory = 10 OrElse
                                x.ServiceTypeCategory = 12 OrElse
                                x.ServiceTypeCategory = 13 OrElse
                                x.ServiceTypeCategory = 14 OrElse
                                x.ServiceTypeCategory = 4 OrElse
                                x.ServiceTypeCategory = 15 OrElse
                                x.ServiceTypeCategory = 16)).ToList()
                        Case 11
                            Return LKList.Where(Function(x As ILKServiceTypeViewModel) x.Archive = False AndAlso x.ServiceTypeCategory = 5).ToList()
                        Case 12
                            Return LKList.Where(Function(x As ILKServiceTypeViewModel) x.Archive = False AndAlso x.ServiceTypeCategory = 2).ToList()
                        Case 15
                            Return LKList.Where(Function(x As ILKServiceTypeViewModel) x.Archive = False AndAlso x.ServiceTypeCategory = 7).ToList()
                        Case 13
                            Return LKList.Where(Function(x As ILKServiceTypeViewModel) x.Archive = False AndAlso x.ServiceTypeCategory = 9).ToList()
                        Case Else
                            ' When a parent invoice exists but its type is not listed above, the
                            ' base filter applies rather than the category-11 rule below.
                            Return MyBase.FilterLookup(LKName, LKList)
                    End Select

                End If
                ' Reached only when DLInvoiceViewModel is Nothing. Every non-archived service type
                ' except category 11 is offered.
                Return LKList.Where(Function(x As ILKServiceTypeViewModel) x.Archive = False AndAlso x.ServiceTypeCategory <> 11).ToList()
            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select
    End Function

    ''' <summary>
    ''' Reads the charges for a specified Activity Rate and populates LKActivityRateChargeModelList;
    ''' </summary>
    Public Async Function GetChargesAsync(ActivityRate As Guid) As Task


        ' Loads at most once. After the list exists, later calls do nothing, even with a different
        ' ActivityRate. The list is assigned before the await, so a second caller during the
        ' request returns at once. A failed request leaves the list empty, and this method will
        ' not try again.
        If LKActivityRateChargeModelList Is Nothing Then
            LKActivityRateChargeModelList = New List(Of LKActivityRateChargeModel)
            ' The proxy is disposed once the reply has been read.
            Using visualModel As New ActivityRateChargeProxy
                Dim reply = Await visualModel.ActivityRateChargeLookupByActivityRateAsync(ActivityRate)
                If Not reply.Success Then
                    BaseViewModel.DisplayErrorMessage("Get Charges", reply.ErrorContext)
                Else
                    ' Items are added to the list created above rather than replacing it, so any
                    ' reference to that list taken earlier sees the loaded charges.
                    For Each item In reply.ModelList
                        LKActivityRateChargeModelList.Add(item)
                    Next

                End If
            End Using
        End If
    End Function


    ''' <summary>
    ''' Returns the first validation error on ServiceType as the reply, before any calculation runs.
    ''' Otherwise it returns whatever the calculator chosen by the service type category returns.
    ''' </summary>
    Public Async Function CalculateFee() As Task(Of ServerReplyContext)

        Dim BusinessError = GetValidationError(NameOf(ServiceType))
        If BusinessError IsNot Nothing Then
            Return BusinessError
        End If

        Dim ServicetypeErr = GetValidationError(NameOf(DLInvoiceLineViewModel.ServiceType))
        If ServicetypeErr IsNot Nothing Then
            Return ServicetypeErr
        End If


        ' Several categories can share one calculator. Categories 8, 6, 1, 3, 10, 12, 13 and 14
        ' all use the tuition calculation, and 16 and 17 both use the purchase calculation.
        Select Case ServiceType_ServiceTypeCategory
            Case 8,
            6, 1, 3, 10, 12, 13, 14
                Dim y = GetAllValidationErrors()
                Return Await Tuition_CalculateValuesAsync(_timeoutCts.Token)

            Case 2
                Return Await Hire_CalculateValuesAsync(_timeoutCts.Token)

            Case 5
                Return Await Group_CalculateValuesAsync(_timeoutCts.Token)

            Case 7
                Return Await Audition_CalculateValuesAsync(_timeoutCts.Token)

            Case 9
                Return Await ExamSession_CalculateValuesAsync(_timeoutCts.Token)
            Case 15
                Return Await Event_CalculateValuesAsync(_timeoutCts.Token)
            Case 4
                Return Await Study_CalculateValuesAsync(_timeoutCts.Token)
            Case 16, 17
                Return Await Purchase_CalculateValuesAsync(_timeoutCts.Token)
            Case Else

                Dim y = GetError(NameOf(ServiceType_ServiceTypeCategory))
                ' An unlisted category, including one with no value, returns a reply with this
                ' message instead of throwing.
                Return New ServerReplyContext("Service Type category is not supported")


        End Select


    End Function

    ''' <summary>
    ''' Uses the activity rate's cost as the net unit price, with a quantity of 1. The start and end
    ''' dates come from the rate or from the invoice's first period.
    ''' </summary>
    Private Async Function Tuition_CalculateValuesAsync(token As CancellationToken) As Task(Of ServerReplyContext)


        Dim text_DLInvoiceViewModel = DLInvoiceViewModel
        ' A missing invoice, service type or rate returns a reply built with no arguments, the
        ' same as the successful path at the end. None of these cases carries a message.
        If DLInvoiceViewModel Is Nothing Then Return New ServerReplyContext
        Dim text_ServiceTypeModel = LKServiceTypeModel
        If text_ServiceTypeModel Is Nothing Then Return New ServerReplyContext
        Dim text_DLARateModel = LKActivityRateModel
        If text_DLARateModel Is Nothing Then Return New ServerReplyContext
        Dim colActivityRateCharge = LKActivityRateChargeModelList
        If colActivityRateCharge Is Nothing Then
            colActivityRateCharge = New List(Of LKActivityRateChargeModel)
        Else
            ' Rejects the rate when any of its loaded charges has the code STDTUIT. The check is
            ' skipped when the charges were never loaded.
            If (from item in colActivityRateCharge where item.ChargeCode = "STDTUIT" ).Any Then Return New ServerReplyContext("Activity Rate has an incdorrect Charge")

        End If

        Dim ratenetvalue As Decimal = 0


        Dim dlaCharge As Decimal = text_DLARateModel.Cost
        ' The rate cost is passed through RoundAmount with 5 as the precision argument before it
        ' becomes NetUnitPrice.
        dlaCharge = RoundAmount(dlaCharge, 5)
        Dim dlaCharge_Str = dlaCharge


        ' Counts how many of the two FA flags are set, so fascnt is 0, 1 or 2.
        Dim fascnt As Integer = 0
        If text_DLARateModel.IncludeFA1 Then fascnt = fascnt + 1
        If text_DLARateModel.IncludeFA2 Then fascnt = fascnt + 1


        Try
            Dim dtfrom As Date? = Nothing
            Dim dtfrom_d As Date? = Nothing
            Dim dtto As Date? = Nothing

            ' With UseActivityRateDates the rate's own DateFrom and DateTo are used; otherwise the
            ' invoice's Period1From and Period1To are used. DateOfStart_Display always gets the
            ' same value as DateOfStart.
            If text_DLARateModel.UseActivityRateDates Then
                dtfrom = text_DLARateModel.DateFrom
                dtfrom_d = dtfrom
                dtto = text_DLARateModel.DateTo
            Else
                dtfrom = text_DLInvoiceViewModel.Period1From
                dtfrom_d = dtfrom
                dtto = text_DLInvoiceViewModel.Period1To
            End If

            If dtfrom.HasValue Then
                Dim dtfrom_Str As String = dtfrom.Value.ToString()
                If text_DLARateModel.IncludeFA1 Then dtfrom_Str = dtfrom_Str & vbNewLine & "or"
                If text_DLARateModel.IncludeFA2 Then dtfrom_Str = dtfrom_Str & vbNewLine & "or"
            End If

            Dim res As Decimal = 0
            res = RoundAmount(dlaCharge * fascnt, 5)

            ' UnitPrice and cost come from the service type, while NetUnitPrice is the rounded
            ' rate cost. For example, a standard charge of 30 and a rate cost of 25 give UnitPrice
            ' 30, NetUnitPrice 25 and Quantity 1.
            Await SetLineValuesAsync(New Models.CalculationOutput With {
                        .UnitPrice = text_ServiceTypeModel.StandardCharge,
                        .ServiceTypeCostPrice = text_ServiceTypeModel.StandardCost,
                        .NetUnitPrice = dlaCharge,
                        .Quantity = 1,
                        .VATCode = text_ServiceTypeModel.VATCode,
                        .DateOfStart = dtfrom,
                        .DateOfStart_Display = dtfrom_d,
                        .DateOfEnd = dtto,
                        .DateOfService = text_DLInvoiceViewModel.DateOfTransaction})

            Return New ServerReplyContext

        Catch ex As Exception
            ' An exception raised while writing the line values is returned inside the reply
            ' rather than thrown to the caller.
            Return New ServerReplyContext(ex)

        End Try

    End Function

    ''' <summary>
    ''' Checks only that the invoice and service type are present. It then returns a reply without
    ''' writing any line values.
    ''' </summary>
    Private Async Function Hire_CalculateValuesAsync(token As CancellationToken) As Task(Of ServerReplyContext)

        Dim text_DLInvoiceViewModel = DLInvoiceViewModel
        If DLInvoiceViewModel Is Nothing Then Return New ServerReplyContext
        Dim text_ServiceTypeModel = LKServiceTypeModel
        If text_ServiceTypeModel Is Nothing Then Return New ServerReplyContext
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Charges per session. Units is the rate's session count and NetUnitPrice is the rate cost.
    ''' </summary>
    Private Async Function Group_CalculateValuesAsync(token As CancellationToken) As Task(Of ServerReplyContext)
        Dim text_DLInvoiceViewModel = DLInvoiceViewModel
        If DLInvoiceViewModel Is Nothing Then Return New ServerReplyContext
        Dim text_ServiceTypeModel = LKServiceTypeModel
        If text_ServiceTypeModel Is Nothing Then Return New ServerReplyContext
        Dim text_DLARateModel = LKActivityRateModel
        If text_DLARateModel Is Nothing Then Return New ServerReplyContext



        Dim valCnt = text_DLARateModel.CoreSessionsCount
        ' GetValueOrDefault turns a missing count into 0 before rounding with precision 0. So
        ' valCnt always has a value from here on, and Units becomes 0 when the rate has no count.
        valCnt = RoundAmount(valCnt.GetValueOrDefault, 0)

        Dim sesncnt = valCnt
        Dim chrgs As Decimal = 0


        If sesncnt.HasValue Then
            chrgs = text_ServiceTypeModel.StandardCharge * sesncnt
        End If


        Try

            Dim durinhours As Decimal = 0
            Dim sttime = text_DLARateModel.SessionStartTime
            Dim entime = text_DLARateModel.SessionEndTime

            ' Unlike the tuition path, Quantity and the service dates are not set here, only
            ' Units.
            Await SetLineValuesAsync(New Models.CalculationOutput With {
                        .UnitPrice = text_ServiceTypeModel.StandardCharge,
                        .ServiceTypeCostPrice = text_ServiceTypeModel.StandardCost,
                        .NetUnitPrice = text_DLARateModel.Cost,
                        .VatCode = text_ServiceTypeModel.VATCode,
                        .DateOfService = text_DLInvoiceViewModel.DateOfTransaction,
                        .Units = sesncnt})

            Return New ServerReplyContext

        Catch ex As Exception
            Return New ServerReplyContext(ex)
        End Try
    End Function


    ''' <summary>
    ''' Uses the rate's session count as Quantity, with a missing count read as 0. Unlike the group
    ''' and event paths, the count is not passed through RoundAmount.
    ''' </summary>
    Private Async Function Audition_CalculateValuesAsync(token As CancellationToken) As Task(Of ServerReplyContext)

        Dim text_DLInvoiceViewModel = DLInvoiceViewModel
        If DLInvoiceViewModel Is Nothing Then Return New ServerReplyContext
        Dim text_ServiceTypeModel = LKServiceTypeModel
        If text_ServiceTypeModel Is Nothing Then Return New ServerReplyContext

        Dim text_DLARateModel = LKActivityRateModel
        If text_DLARateModel Is Nothing Then Return New ServerReplyContext



        Dim valCnt = text_DLARateModel.CoreSessionsCount

        Dim sesncnt = valCnt.GetValueOrDefault
        Dim chrgs As Decimal = 0


        chrgs = text_ServiceTypeModel.StandardCharge * sesncnt

        Try

            Dim text_Qty_StartTime As TimeSpan? = Nothing
            Dim text_Qty_EndTime As TimeSpan? = Nothing

            text_Qty_StartTime = text_DLARateModel.SessionStartTime
            text_Qty_EndTime = text_DLARateModel.SessionEndTime


            ' Only prices and quantity are written; the VAT code and dates are not set by this
            ' path.
            Await SetLineValuesAsync(New Models.CalculationOutput With {
                        .UnitPrice = text_ServiceTypeModel.StandardCharge,
                        .ServiceTypeCostPrice = text_ServiceTypeModel.StandardCost,
                        .NetUnitPrice = text_DLARateModel.Cost,
                        .Quantity = sesncnt})

            Return New ServerReplyContext

        Catch ex As Exception

            Return New ServerReplyContext(ex)

        End Try

    End Function


    ''' <summary>
    ''' Exam sessions are charged like tuition lines, with a quantity of 1 and the rounded rate
    ''' cost. The extra rule is that the rate may cover only one venue.
    ''' </summary>
    Private Async Function ExamSession_CalculateValuesAsync(token As CancellationToken) As Task(Of ServerReplyContext)


        Dim text_DLInvoiceViewModel = DLInvoiceViewModel
        If DLInvoiceViewModel Is Nothing Then Return New ServerReplyContext
        Dim text_ServiceTypeModel = LKServiceTypeModel
        If text_ServiceTypeModel Is Nothing Then Return New ServerReplyContext
        Dim text_DLARateModel = LKActivityRateModel
        If text_DLARateModel Is Nothing Then Return New ServerReplyContext

        ' A missing CoreSessionsCount counts as 1 and passes. A count of 2 or more returns this
        ' message before any value is written.
        If text_DLARateModel.CoreSessionsCount.GetValueOrDefault(1) > 1 Then Return New ServerReplyContext("Exam Sessions on Invoices must allow only 1 Venue. A child activity rate record must be created for any additional venues.")

        Dim colActivityRateCharge = LKActivityRateChargeModelList
        If colActivityRateCharge Is Nothing Then
            colActivityRateCharge = New List(Of LKActivityRateChargeModel)
        Else
            ' Same STDTUIT rule as the tuition path. It applies only when charges have been
            ' loaded.
            If (From item In colActivityRateCharge Where item.ChargeCode = "STDTUIT").Any Then Return New ServerReplyContext("Activity Rate has an incorrect Charge")

        End If

        Dim ratenetvalue As Decimal = 0


        Dim dlaCharge As Decimal = text_DLARateModel.Cost
        dlaCharge = RoundAmount(dlaCharge, 5)
        Dim dlaCharge_Str = dlaCharge


        Dim fascnt As Integer = 0
        If text_DLARateModel.IncludeFA1 Then fascnt = fascnt + 1
        If text_DLARateModel.IncludeFA2 Then fascnt = fascnt + 1


        Try
            Dim dtfrom As Date? = Nothing
            Dim dtfrom_d As Date? = Nothing
            Dim dtto As Date? = Nothing

            If text_DLARateModel.UseActivityRateDates Then
                dtfrom = text_DLARateModel.DateFrom
                dtfrom_d = dtfrom
                dtto = text_DLARateModel.DateTo
            Else
                dtfrom = text_DLInvoiceViewModel.Period1From
                dtfrom_d = dtfrom
                dtto = text_DLInvoiceViewModel.Period1To
            End If


            If dtfrom.HasValue Then
                If text_DLARateModel.IncludeFA1 Then dtfrom = dtfrom & vbNewLine & "or"
                If text_DLARateModel.IncludeFA1 Then dtfrom = dtfrom & vbNewLine & "or"
            End If

            Dim res As Decimal = 0
            res = RoundAmount(dlaCharge * fascnt, 5)


            ' No VAT code or dates are set here. Only the prices and a quantity of 1 are written.
            Await SetLineValuesAsync(New Models.CalculationOutput With {
                        .UnitPrice = text_ServiceTypeModel.StandardCharge,
                        .ServiceTypeCostPrice = text_ServiceTypeModel.StandardCost,
                        .NetUnitPrice = dlaCharge,
                        .Quantity = 1})

            Return New ServerReplyContext

        Catch ex As Exception
            Return New ServerReplyContext(ex)
        End Try
    End Function

    ''' <summary>
    ''' Charges per session like the group path: Units is the rounded session count, and a missing
    ''' count gives 0.
    ''' </summary>
    Private Async Function Event_CalculateValuesAsync(token As CancellationToken) As Task(Of ServerReplyContext)
        Dim Autocalc_Cnt As Integer = 0
        Dim text_DLInvoiceViewModel = DLInvoiceViewModel
        If DLInvoiceViewModel Is Nothing Then Return New ServerReplyContext
        Dim text_ServiceTypeModel = LKServiceTypeModel
        If text_ServiceTypeModel Is Nothing Then Return New ServerReplyContext
        Dim text_DLARateModel = LKActivityRateModel
        If text_DLARateModel Is Nothing Then Return New ServerReplyContext

        Dim valCnt = text_DLARateModel.CoreSessionsCount
        valCnt = RoundAmount(valCnt.GetValueOrDefault, 0)

        Dim sesncnt = valCnt.GetValueOrDefault
        Dim chrgs As Decimal = 0

        chrgs = text_ServiceTypeModel.StandardCharge * sesncnt

        ' These notifications on the parent invoice's totals are raised before the new line values
        ' are written below.
        text_DLInvoiceViewModel.RaisePropertyChanged("InvoiceTotalNoService")
        text_DLInvoiceViewModel.RaisePropertyChanged("InvoiceTotal")
        text_DLInvoiceViewModel.RaisePropertyChanged("InvoiceVAT")

        If Autocalc_Cnt <> 0 Then Return New ServerReplyContext

        Try
            Dim text_Qty_StartTime As TimeSpan? = Nothing
            Dim text_Qty_EndTime As TimeSpan? = Nothing

            text_Qty_StartTime = text_DLARateModel.SessionStartTime
            text_Qty_EndTime = text_DLARateModel.SessionEndTime

            ' Units takes the session count after rounding with precision 0.
            Await SetLineValuesAsync(New Models.CalculationOutput With {
                        .UnitPrice = text_ServiceTypeModel.StandardCharge,
                        .ServiceTypeCostPrice = text_ServiceTypeModel.StandardCost,
                        .NetUnitPrice = text_DLARateModel.Cost,
                        .Units = sesncnt})

            Return New ServerReplyContext

        Catch ex As Exception
            Return New ServerReplyContext(ex)
        End Try
    End Function

    ''' <summary>
    ''' Charges the service type's standard charge once per enrolment. For example, a count of 3 and
    ''' a standard charge of 20 give Quantity 3, with UnitPrice and NetUnitPrice both 20.
    ''' </summary>
    Private Async Function Study_CalculateValuesAsync(token As CancellationToken) As Task(Of ServerReplyContext)


        Dim text_DLInvoiceViewModel = DLInvoiceViewModel
        If DLInvoiceViewModel Is Nothing Then Return New ServerReplyContext
        Dim text_ServiceTypeModel = LKServiceTypeModel
        If text_ServiceTypeModel Is Nothing Then Return New ServerReplyContext


        Dim text_DLARateModel = LKActivityRateModel
        If text_DLARateModel Is Nothing Then Return New ServerReplyContext


        Dim enrolNum = text_DLARateModel.CoreSessionsCount
        ' The enrolment number comes from CoreSessionsCount. A missing value is rejected here,
        ' unlike the other paths, which read it as 0.
        If Not enrolNum.HasValue Then Return New ServerReplyContext("Invalid Enrolment Number")


        Dim colActivityRateCharge = LKActivityRateChargeModelList
        If colActivityRateCharge Is Nothing Then
            colActivityRateCharge = New List(Of LKActivityRateChargeModel)
        End If

        Dim ratenetvalue As Decimal = 0


        Dim dlaCharge As Decimal = text_DLARateModel.Cost

        dlaCharge = RoundAmount(dlaCharge, 5)
        Dim dlaCharge_Str = dlaCharge


        Dim fascnt As Integer = 0
        If text_DLARateModel.IncludeFA1 Then fascnt += 1
        If text_DLARateModel.IncludeFA2 Then fascnt += 1


        Try
            Dim dtfrom As Date? = Nothing
            Dim dtfrom_d As Date? = Nothing
            Dim dtto As Date? = Nothing

            If text_DLARateModel.UseActivityRateDates Then
                dtfrom = text_DLARateModel.DateFrom
                dtfrom_d = dtfrom
                dtto = text_DLARateModel.DateTo
            Else
                dtfrom = text_DLInvoiceViewModel.Period1From
                dtfrom_d = dtfrom
                dtto = text_DLInvoiceViewModel.Period1To
            End If


            If dtfrom.HasValue Then
                Dim dtfrom_Str As String = dtfrom.Value.ToString()
                If text_DLARateModel.IncludeFA1 Then dtfrom_Str = dtfrom_Str & vbNewLine & "or"
                If text_DLARateModel.IncludeFA2 Then dtfrom_Str = dtfrom_Str & vbNewLine & "or"
            End If

            Dim res As Decimal = 0
            res = RoundAmount(dlaCharge * fascnt, 5)

            Dim unitCharge = text_ServiceTypeModel.StandardCharge
            Dim unit = enrolNum.GetValueOrDefault

            Dim unitPrice = text_ServiceTypeModel.StandardCharge

            ' The start and end dates come straight from the rate's DateFrom and DateTo, whatever
            ' UseActivityRateDates says.
            Await SetLineValuesAsync(New Models.CalculationOutput With {
                                     .UnitPrice = unitPrice,
                                     .NetUnitPrice = unitPrice,
                                     .ServiceTypeCostPrice = text_ServiceTypeModel.StandardCost,
                                     .Quantity = unit,
                                     .VATCode = text_ServiceTypeModel.VATCode,
                                     .DateOfStart = text_DLARateModel.DateFrom,
                                     .DateOfEnd = text_DLARateModel.DateTo,
                                     .DateOfService = text_DLInvoiceViewModel.DateOfTransaction
                                     })
            Return New ServerReplyContext

        Catch ex As Exception
            Return New ServerReplyContext(ex)
        End Try
    End Function


    ''' <summary>
    ''' Unlike the other calculators, a missing invoice, service type or rate returns a reply with a
    ''' message. The line values are written through the synchronous SetLineValues.
    ''' </summary>
    Private Async Function Purchase_CalculateValuesAsync(token As CancellationToken) As Task(Of ServerReplyContext)


        Dim ct = DLInvoiceViewModel
        If ct Is Nothing Then
            Return New ServerReplyContext("Invoice not found")
        End If
        If LKServiceTypeModel Is Nothing Then
            Return New ServerReplyContext("Service Type not found")
        End If
        Dim rate = LKActivityRateModel
        If rate Is Nothing Then
            Return New ServerReplyContext("Rate not found")
        End If

        Dim charge As Decimal = 0
        Try

            ' Units takes the rate's CoreSessionsCount as it stands, with no rounding and no
            ' default for a missing count.
            SetLineValues(New Models.CalculationOutput With {
                        .UnitPrice = LKServiceTypeModel.StandardCharge,
                        .ServiceTypeCostPrice = LKServiceTypeModel.StandardCost,
                        .NetUnitPrice = rate.Cost,
                        .Units = rate.CoreSessionsCount,
                        .DateOfStart = rate.DateFrom,
                        .DateOfEnd = rate.DateTo,
                        .DateOfService = ct.DateOfTransaction
                        })



            ' The two pending-update flags are set only after the line values have been written.
            ' If an exception is thrown, they stay as they were.
            bgAccountUpdatesPendingStore = True
            SetPropertyChanged(NameOf(AccountUpdatesPendingStore))
            bgAccountChargesUpdatesPendingStore = True
            SetPropertyChanged(NameOf(AccountChargesUpdatesPendingStore))

            Dim rs As New ServerReplyContext
            Return rs

        Catch ex As Exception
            Return New ServerReplyContext(ex)
        End Try

    End Function

    ''' <summary>
    ''' Copies the subsidy, bursary, remission, discount and activity rate values from the pupil
    ''' activity first. The overload that applies the calculation output therefore runs with these
    ''' already set.
    ''' </summary>
    Public Sub SetInvoiceLineValues(PupilActivityViewModel As PupilActivityViewModel, CalculationOutput As Models.CalculationOutput)
        Subsidy = PupilActivityViewModel.Subsidy
        Bursary1 = PupilActivityViewModel.Bursary1
        Bursary2 = PupilActivityViewModel.Bursary2
        Remission = PupilActivityViewModel.Remission
        DiscountCodeID = PupilActivityViewModel.DiscountCodeID
        DiscountDsc = PupilActivityViewModel.DiscountDsc
        ActivityRate = PupilActivityViewModel.ActivityRate


        SetInvoiceLineValues(CalculationOutput)
    End Sub

    ''' <summary>
    ''' Only raises change notifications for the formatted amounts, visibility flags and
    ''' descriptions, so bound views read them again; nothing is recalculated here.
    ''' </summary>
    Public Sub RefreshLineValues()
        RaisePropertyChanged(NameOf(DebitTransValue_Formatted))
        RaisePropertyChanged(NameOf(CreditTransValue_Formatted))
        RaisePropertyChanged(NameOf(TransValue_Formatted))
        RaisePropertyChanged(NameOf(Subsidy_Visible))
        RaisePropertyChanged(NameOf(Bursary1_Visible))
        RaisePropertyChanged(NameOf(Bursary2_Visible))
        RaisePropertyChanged(NameOf(Remission_Visible))
        RaisePropertyChanged(NameOf(DiscountCodeID_Visible))
        RaisePropertyChanged(NameOf(SiblingDiscount_Visible))
        RaisePropertyChanged(NameOf(MultiDiscount_Visible))
        RaisePropertyChanged(NameOf(Remission_RemissionDsc))
        RaisePropertyChanged(NameOf(Bursary1_BursaryDsc))
        RaisePropertyChanged(NameOf(Bursary2_BursaryDsc))
        RaisePropertyChanged(NameOf(AbsGoodsValue_Formatted))
        RaisePropertyChanged(NameOf(AbsVATValue_Formatted))
        RaisePropertyChanged(NameOf(AbsCost_Formatted))
        RaisePropertyChanged(NameOf(AbsTransValue_Formatted))
        RaisePropertyChanged(NameOf(ResolvedDiscountDsc))
        RaisePropertyChanged(NameOf(Discount_Formatted))

    End Sub

    ''' <summary>
    ''' Replaced on every DebounceCalculateFee call, and cancelling it stops only a calculation that
    ''' is still waiting.
    ''' </summary>
    Private _calculateDebounceCts As CancellationTokenSource
    ''' <summary>
    ''' A single permit, so at most one debounced CalculateFee runs at a time on this line.
    ''' </summary>
    Private ReadOnly _calculateLock As New SemaphoreSlim(1, 1)

    ''' <summary>
    ''' Only the last call within delayMs leads to a calculation. For example, calls at 0, 200 and
    ''' 400 ms with the default 500 give one CalculateFee at about 900 ms. The task is not kept, and
    ''' the reply from CalculateFee is discarded, so errors do not reach the caller.
    ''' </summary>
    Public Sub DebounceCalculateFee(Optional delayMs As Integer = 500)
        ' Cancel previous debounce
        If _calculateDebounceCts IsNot Nothing Then
            ' Cancelling before disposing makes the earlier delay end with
            ' OperationCanceledException, which the catch below takes as a skipped run.
            _calculateDebounceCts.Cancel()
            _calculateDebounceCts.Dispose()
        End If
        _calculateDebounceCts = New CancellationTokenSource()
        Dim token = _calculateDebounceCts.Token

        Task.Run(Async Function()
                     Try
                         ' Cancellation during the wait throws here, so the code below is reached
                         ' only by the latest call.
                         Await Task.Delay(delayMs, token)
                         If token.IsCancellationRequested Then Return
                         ' The debounce token is not passed on. Once started, a calculation runs
                         ' to the end even if a newer call arrives; the newer one waits for it.
                         Await _calculateLock.WaitAsync(token)
                         Try
                             ' Runs inside Task.Run, so the calculation and any notifications it
                             ' raises run off the calling thread.
                             Await CalculateFee()
                         Finally
                             ' Releasing in Finally frees the semaphore even when CalculateFee
                             ' throws, so later debounced calls are not blocked.
                             _calculateLock.Release()
                         End Try
                     Catch ex As OperationCanceledException
                         ' Ignore cancellation
                     End Try
                 End Function)
    End Sub

End Class
