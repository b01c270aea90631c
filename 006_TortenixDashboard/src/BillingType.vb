' Client-side wrapper over a billing type service that fetches and saves billing types, validates
' their billing periods, and generates those periods from a provision type or from calendar rules.
' The generating methods only add to or change the in-memory tblBillingPeriods collection and make
' no service call; UpdateBillingType is the method here that sends changes. The Get methods for
' billing types start change tracking so that UpdateBillingType can tell whether anything changed.
' All three lookup methods follow one pattern: read a local cache unless isTortenixLive is set,
' fetch from the service on a miss, then add filters.
Imports Tortenix.DataObject.Models

Public Class BillingType
    Inherits CoreV4.DashboardWCFClientBase(Of IDataAccess.IBillingType)

    Public Sub New(ByVal ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("BillingType", "Education"))
    End Function

    Public Function GetDefaultBillingType() As DataObject.Models.tblBillingType
        Dim tblBillingType As DataObject.Models.tblBillingType
        tblBillingType = Client.GetDefaultBillingType(ConnectionKey)
        ' Tracking starts on every billing type handed out, so that UpdateBillingType can detect
        ' later edits.
        tblBillingType.StartTrackingAll()
        Return tblBillingType
    End Function
    Public Function GetBillingType(ByVal BillingType As System.Guid) As DataObject.Models.tblBillingType
        Dim tblBillingType As DataObject.Models.tblBillingType = Nothing
        tblBillingType = Client.GetBillingType(ConnectionKey, BillingType)
        tblBillingType.StartTrackingAll()
        Return tblBillingType
    End Function
    Public Function GetBillingTypesByProvisionType(ByVal ProvisionType As Guid) As List(Of DataObject.Models.tblBillingType)
        ' The service result is copied into a new list and tracking is started on each item, so
        ' any of them can later be passed to UpdateBillingType.
        Dim lst As New List(Of DataObject.Models.tblBillingType)(Client.GetBillingTypesByProvisionType(ConnectionKey, ProvisionType))
        For Each itm In lst
            itm.StartTrackingAll()
        Next
        Return lst
    End Function

    Public Sub UpdateBillingType(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblBillingType As DataObject.Models.tblBillingType)
        ' Only tracked edits cause a service call, and AcceptAllChanges then resets tracking so
        ' the same edits are not sent again.
        If tblBillingType.HasChanges Then
            Client.UpdateBillingType(ConnectionKey, UpdateContext, tblBillingType)
            tblBillingType.AcceptAllChanges()
        End If
    End Sub
    Public Function GetBillingPeriod(ByVal BillingPeriod As System.Guid) As DataObject.Models.tblBillingPeriod
        ' Unlike the billing type getters, this returns the period without starting change
        ' tracking.
        Return Client.GetBillingPeriod(ConnectionKey, BillingPeriod)
    End Function

    ''' <summary>
    ''' Validates a Billing type
    ''' </summary>
    Public Function ValidateBillingType(ByVal tblBillingType As DataObject.Models.tblBillingType) As String
        ' The first rule that fails is returned as a message, and an empty string means every rule
        ' passed.
        If tblBillingType.BillingTypeDsc = "" Then
            Return "Please enter the Billing Type description"
        End If
        'Check the periods do not overlap
        Dim Period As DataObject.Models.tblBillingPeriod = Nothing
        ' Because periods are sorted by FromDate, each one only needs to be compared with the one
        ' just before it, which Period holds.
        For Each tblBillPeriod In tblBillingType.tblBillingPeriods.OrderBy(Function(O) O.FromDate)
            If tblBillPeriod.BillingPeriodDsc = "" Then
                Return "Please enter a description for each period."
            End If
            If tblBillPeriod.FromDate >= tblBillPeriod.ToDate Then
                Return "Period 'from' dates must be earlier than the billing period 'to' dates."
            End If
            If Not Period Is Nothing Then
                ' The previous period must end strictly before this one starts. A period ending on
                ' the 31st followed by one starting on the 1st passes, but two periods that share
                ' a day fail.
                If Period.ToDate >= tblBillPeriod.FromDate Then
                    Return String.Format("periods must not overlap : {0} {1} - {2} {3}", Period.PeriodYear, Period.BillingPeriodDsc, tblBillPeriod.PeriodYear, tblBillPeriod.BillingPeriodDsc)
                End If
            End If
            Period = tblBillPeriod
        Next
        Return ""
    End Function

    Public Sub GetNewBillingPeriodsFromProvisionPeriods(ByVal Description As String, ByVal PeriodYear As Integer, ByVal PeriodNo As Integer, ByVal FromDate As Date, ByVal ToDate As Date, ByVal tblBillingType As DataObject.Models.tblBillingType)
        ' Appends one period with a caller-supplied description and dates through CreatePeriod.
        CreatePeriod(PeriodYear, PeriodNo, Description, FromDate, ToDate, tblBillingType)
    End Sub

    ''' <summary>
    ''' Generate the BillingPeriods for a BillingType based on the ProvisionType record for the Provision Type
    ''' </summary>
    Public Sub CreateBillingPeriodsBasedOnProvisionType(ByVal tblProvisionType As DataObject.Models.tblProvisionType, ByVal tblBillingType As DataObject.Models.tblBillingType)
        Dim ThisBillingPeriod As DataObject.Models.tblBillingPeriod
        'Create a copy of the billing periods. (do not iterate the collection directly, since you are removing items from it)
        Dim oldBillingPeriods As New List(Of DataObject.Models.tblBillingPeriod)
        For Each oldBillingPeriod In tblBillingType.tblBillingPeriods
            oldBillingPeriods.Add(oldBillingPeriod)
        Next
        'Mark the existing billing periods as deleted
        For Each existing In oldBillingPeriods
            ' Each period is found again by its BillingPeriod key, and Single throws if two
            ' periods in the collection share that key.
            If tblBillingType.tblBillingPeriods.Contains(existing) Then
                'The billing period exists
                tblBillingType.tblBillingPeriods.Single(Function(O) O.BillingPeriod = existing.BillingPeriod).MarkAsDeleted()
            End If
        Next
        'Add or update the new periods in the BillingType
        Dim LastProvisionPeriodNo As Integer = (From One In tblProvisionType.tblProvisionPeriods Order By One.PeriodNo Descending Select One.PeriodNo).First
        Using ProvisionTypeHandler As New ProvisionType(ConnectionKey) 'use a new provisiontypeHandler to preserve provision period context (we can not guarantee that provision type is saved by more than one handler)
            For Each _tblProvisionPeriod In (From One In tblProvisionType.tblProvisionPeriods Order By One.FromDate Select One)
                ' The match is by PeriodNo and PeriodYear, and SingleOrDefault throws if more than
                ' one billing period matches.
                ThisBillingPeriod = tblBillingType.tblBillingPeriods.Where(Function(O) O.PeriodNo = _tblProvisionPeriod.PeriodNo AndAlso O.PeriodYear = _tblProvisionPeriod.PeriodYear).SingleOrDefault
                If ThisBillingPeriod Is Nothing Then
                    'If the billing period does not exist, then add a new billing period
                    ThisBillingPeriod = New DataObject.Models.tblBillingPeriod
                    ' A new period copies its description, start date and numbering from the
                    ' provision period; its ToDate is set by the end-date logic below.
                    ThisBillingPeriod.BillingType = tblBillingType.BillingType
                    ThisBillingPeriod.BillingPeriodDsc = _tblProvisionPeriod.ProvisionPeriodDsc
                    ThisBillingPeriod.FromDate = _tblProvisionPeriod.FromDate
                    ThisBillingPeriod.PeriodNo = _tblProvisionPeriod.PeriodNo
                    ThisBillingPeriod.PeriodYear = _tblProvisionPeriod.PeriodYear
                    tblBillingType.tblBillingPeriods.Add(ThisBillingPeriod) 'add the new period
                Else
                    'There is a billing period
                    If _tblProvisionPeriod.FromDate <> ThisBillingPeriod.FromDate Then ThisBillingPeriod.FromDate = _tblProvisionPeriod.FromDate
                End If
                'process the end date (if this is the last period, then use the provision period to set the Date)
                If _tblProvisionPeriod.PeriodNo = LastProvisionPeriodNo Then
                    ' The provision period's own ToDate is copied only when the highest period
                    ' number is 1.
                    If LastProvisionPeriodNo = 1 Then
                        'If there is only one period, then use the provision period's end date
                        If ThisBillingPeriod.ToDate <> _tblProvisionPeriod.ToDate Then ThisBillingPeriod.ToDate = _tblProvisionPeriod.ToDate
                    Else
                        'If the last period is not the year's end
                        'use period 1's from date to help determine the end of the years cycle, then take one year away from it
                        Dim PeriodOne As DataObject.Models.tblProvisionPeriod = ProvisionTypeHandler.GetProvisionPeriodFromPeriodNo(tblProvisionType.ProvisionType, 1, _tblProvisionPeriod.PeriodYear)
                        ' The provision period numbered 1 in the same year is read through the
                        ' separate handler. For example, if it starts on day 1 of month 9, this
                        ' last period ends on the last day of month 8 in the following year.
                        ThisBillingPeriod.ToDate = PeriodOne.FromDate.AddYears(1).AddDays(-1)
                    End If
                Else
                    'if this is not the last period, then get the next periods fromdate and roll it back to get the previous periods end date
                    Dim Nextperiod As DataObject.Models.tblProvisionPeriod = ProvisionTypeHandler.GetProvisionPeriodFromPeriodNo(tblProvisionType.ProvisionType, ThisBillingPeriod.PeriodNo + 1, _tblProvisionPeriod.PeriodYear)
                    ' Any other period ends the day before the next-numbered provision period in
                    ' the same year starts. For example, a next period starting on day 1 of month
                    ' 11 gives a ToDate on the last day of month 10.
                    ThisBillingPeriod.ToDate = Nextperiod.FromDate.AddDays(-1)
                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Create a new billing period based on a given start year, length and start and end month/day
    ''' </summary>
    Public Sub GetNewBillingPeriods(ByVal AcademicYear As Integer, ByVal PeriodNo As Integer, ByVal NoOfPeriods As Integer, ByVal AcademicYearStartMonth As Integer, ByVal StartMonth As Integer, ByVal StartDay As Integer, ByVal EndMonth As Integer, ByVal EndDate As Integer, ByVal tblBillingType As DataObject.Models.tblBillingType)
        Dim fromDate As Date
        Dim toDate As Date
        ' A NoOfPeriods value other than 1, 3, 6 or 12 matches no case, and nothing is added.
        Select Case NoOfPeriods
            Case 1
                'Single period - Use start/end dates
                fromDate = New Date(AcademicYear, (StartMonth), StartDay)
                ' An end month earlier than the start month moves the end into the next year. For
                ' example, StartMonth 9 with EndMonth 7 gives a toDate in AcademicYear + 1.
                toDate = New Date(If(EndMonth < StartMonth, AcademicYear + 1, AcademicYear), EndMonth, EndDate)
                CreatePeriod(AcademicYear, PeriodNo, "Period " & PeriodNo, fromDate, toDate, tblBillingType)
            Case 3
                'Set-day, three months only
                fromDate = New Date(AcademicYear, AcademicYearStartMonth, StartDay)
                toDate = New Date(AcademicYear + 1, 1, 3)
                CreatePeriod(AcademicYear, 1, "Period " & PeriodNo, fromDate, toDate, tblBillingType)
                fromDate = toDate.AddDays(1)
                toDate = New Date(AcademicYear + 1, 4, 18)
                CreatePeriod(AcademicYear, 2, "Period " & PeriodNo + 1, fromDate, toDate, tblBillingType)
                fromDate = toDate.AddDays(1)
                toDate = New Date(AcademicYear + 1, AcademicYearStartMonth, 1).AddDays(-1)
                CreatePeriod(AcademicYear, 3, "Period " & PeriodNo + 2, fromDate, toDate, tblBillingType)
            Case 6, 12
                'will generate periods by adjusting week ends to the day of the month
                Dim PeriodLength As Integer = (365 - (365 Mod NoOfPeriods)) / NoOfPeriods
                PeriodLength = (PeriodLength \ 7) * 7
                Dim StartWeekOf As New Date(AcademicYear, AcademicYearStartMonth, 1)
                Dim WeeksPerPeriod As Integer = PeriodLength \ 7
                ' Periods are numbered 1 to NoOfPeriods starting from day 1 of
                ' AcademicYearStartMonth, and the PeriodNo, StartDay and end arguments are not
                ' used in this branch. With 28-day periods, period 1 covers offsets 0 to 27 and
                ' period 2 starts at offset 28.
                For mth As Integer = 0 To NoOfPeriods - 1
                    fromDate = StartWeekOf.AddDays(PeriodLength * (mth))
                    toDate = StartWeekOf.AddDays(PeriodLength * (mth + 1) - 1)
                    CreatePeriod(AcademicYear, mth + 1, "Period " & mth + 1, fromDate, toDate, tblBillingType)
                Next mth
        End Select
    End Sub
    Public Sub GetNewBillingAnnualPeriod(ByVal StartYear As Short, ByVal PeriodNo As Integer, ByVal StartDate As Date, ByVal tblBillingType As DataObject.Models.tblBillingType)
        Dim FromDate As Date
        Dim ToDate As Date
        FromDate = StartDate
        ' ToDate is the same month and day one year later, minus one day. A start on day 1 of
        ' month 9 therefore ends on the last day of month 8 in the following year.
        ToDate = New Date(FromDate.Year + 1, FromDate.Month, FromDate.Day)
        ToDate = ToDate.AddDays(-1)
        ' StartYear becomes PeriodYear on its own and is not taken from StartDate's year.
        CreatePeriod(StartYear, PeriodNo, "Annual Period " & PeriodNo, FromDate, ToDate, tblBillingType)
    End Sub

    Private Sub CreatePeriod(ByVal AcademicYear As Integer, ByVal TermNo As Integer, ByVal TermDsc As String, ByVal FromDate As Date, ByVal ToDate As Date, ByVal tblBillingType As DataObject.Models.tblBillingType)
        ' The new period is only filled in and added to the collection, with no overlap or date
        ' check; ValidateBillingType is where such checks happen.
        Dim NewBillingPeriod As New DataObject.Models.tblBillingPeriod
        With NewBillingPeriod
            .BillingType = tblBillingType.BillingType
            .PeriodYear = AcademicYear
            .PeriodNo = TermNo
            .BillingPeriodDsc = TermDsc
            .FromDate = FromDate
            .ToDate = ToDate
        End With
        tblBillingType.tblBillingPeriods.Add(NewBillingPeriod)
    End Sub

    Public Function BillingPeriodYearLookup(ByVal BillingType As System.Guid) As List(Of DataObject.dtoBillingPeriodYearLookup)
        Dim CacheDate As Date = Nothing
        Dim CacheFileName As String = ""
        ' The local cache is only used when isTortenixLive is False.
        If Connector.ConnectorSharedData.isTortenixLive = False Then
            Dim tmpSpec As Environment.SpecialFolder = Environment.SpecialFolder.ApplicationData
            ' The cache file lives under the user's application data folder, in a folder for the
            ' current product key. Its creation time, when the file exists, is sent to the service
            ' as CacheDate; otherwise CacheDate keeps its default value.
            CacheFileName = Environment.GetFolderPath(tmpSpec) & "\Tortenix\" & CoreV4.Common.Product.Key & "\Cache\Lookups\lk.cache"
            Dim fi As New System.IO.FileInfo(CacheFileName)
            If fi.Exists Then
                CacheDate = fi.CreationTime
            End If
        End If
        'Load the periods from data
        Dim List As New List(Of DataObject.dtoBillingPeriodYearLookup)(Client.BillingPeriodYearLK(ConnectionKey, CacheDate, BillingType))
        If Connector.ConnectorSharedData.isTortenixLive = False Then
            If List IsNot Nothing Then
                'Saves the lookup list
                DataProxyFunctions.SaveLookupCache(CacheFileName, List)
            Else
                'Pulls from the cache
                List = DataProxyFunctions.GetLookupCache(Of DataObject.dtoBillingPeriodYearLookup)(CacheFileName)
            End If
        End If
        Return List
    End Function

    Public Function GetBillingPeriodFromDate(ByVal BillingType As Guid, ByVal AsAtDate As Date) As DataObject.Models.tblBillingPeriod
        Return Client.GetBillingPeriodFromDate(ConnectionKey, BillingType, AsAtDate)
    End Function
    Public Function GetBillingTypeDsc(ByVal BillingType As Guid) As String
        Return GetBillingType(BillingType).BillingTypeDsc
    End Function
    Public Function GetBillingPeriodAnnualByPeriodYear(ByVal BillingType As Guid, ByVal PeriodYear As Integer) As Guid
        Return Client.GetBillingPeriodAnnualByPeriodYear(ConnectionKey, BillingType, PeriodYear)
    End Function
    ''' <summary>
    ''' Get all the 'FromDates' for the billing 
    ''' from the start date up to ten years after todays date
    ''' </summary>
    Public Function GetTimespanBillingFromDates(StartDate As Date, noOfMonths As Integer) As List(Of Date)
        Dim lst As New List(Of Date)
        Dim dateWorking As Date = StartDate
        ' Dates are collected from StartDate in steps of noOfMonths for as long as they fall
        ' before ten years from today. A StartDate on or past that limit gives an empty list, and
        ' noOfMonths must be positive for the loop to end. Each step starts from the previous
        ' result, so a 31st that AddMonths clamps to the 28th stays on the 28th from then on.
        Dim dateLimit As Date = (Now.Date).AddYears(10)

        While dateWorking < dateLimit
            lst.Add(dateWorking)
            dateWorking = dateWorking.AddMonths(noOfMonths)
        End While
        Return lst
    End Function
    Public Function BillingTypeLookup(ByVal IncludeArchive As Boolean, ByVal PeriodTypeMask As String, Optional ByVal IncludeUnspecified As Boolean = False) As List(Of DataObject.dtoBillingTypeLookup)
        Dim lkl As Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoBillingTypeLookup) = Nothing
        Dim LkUp As New CoreV4.LookupBase(Of DataObject.dtoBillingTypeLookup)(ConnectionKey)
        ' Same cache pattern as BankLookup, stored under the key "BillingType".
        If Connector.ConnectorSharedData.isTortenixLive = False Then
            lkl = LkUp.GetLookupCache("BillingType")
        End If
        If lkl Is Nothing Then
            lkl = Client.BillingTypeLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then
                LkUp.SaveLookupCache(lkl)
            End If
        End If
        If IncludeUnspecified Then
            ' The "(All)" row has Guid.Empty as its ID and is added before the filters below, so
            ' those filters apply to it as well.
            lkl.LookupList.Add(New DataObject.dtoBillingTypeLookup With {.Archive = False,
                                                    .BillingTypeDsc = "(All)",
                                                    .ID = System.Guid.Empty,
                                                    .PeriodType = "",
                                                     .ProvisionType = Nothing})
        End If

        'The billing type's period type contains the PeriodTypeMask
        If PeriodTypeMask <> "" Then
            ' An empty mask adds no period type filter.
            lkl.AddFilter("PeriodType", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Contains, PeriodTypeMask)
        End If
        If IncludeArchive = False Then
            lkl.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equals, False)
        End If
        Return lkl.GetFilteredLookupList
    End Function
    Public Function BillingPeriodLookup(ByVal BillingType As Guid, ByVal PeriodYear As Short) As List(Of DataObject.dtoBillingPeriodLookup)
        Dim lkl As Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoBillingPeriodLookup) = Nothing
        Dim LkUp As New CoreV4.LookupBase(Of DataObject.dtoBillingPeriodLookup)(ConnectionKey)
        If Connector.ConnectorSharedData.isTortenixLive = False Then
            lkl = LkUp.GetLookupCache("BillingPeriod")
        End If
        If lkl Is Nothing Then
            lkl = Client.BillingPeriodLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then
                LkUp.SaveLookupCache(lkl)
            End If
        End If
        ' A PeriodYear of 0 or an empty BillingType means no filter is added for that field.
        If PeriodYear <> 0 Then
            lkl.AddFilter("PeriodYear", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equals, CInt(PeriodYear))
        End If
        If BillingType <> System.Guid.Empty Then
            lkl.AddFilter("BillingType", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equals, BillingType)
        End If
        Return lkl.GetFilteredLookupList
    End Function
End Class
