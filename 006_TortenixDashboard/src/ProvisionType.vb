' Wraps a service client for provision types and their periods, and adds local helpers that build
' and check period schedules. The fetch methods pass ConnectionKey to Client and hand back what
' the service returns, and the update sends an object only when it has changes. The generator
' methods append new tblProvisionPeriod objects to the given type's tblProvisionPeriods
' collection, mostly through CreatePeriod. ValidateProvisionType then checks that collection in
' date order. The three lookup methods share one pattern: when not live, try a named local cache,
' fetch and save on a miss, then add filters and return the filtered list.
Imports System
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject
Imports Tortenix.Connector
Imports Tortenix.Models
Imports System.Linq


''' <summary>
''' Client and ConnectionKey, used throughout, come from the base class, which is typed to the
''' IProvisionType service contract.
''' </summary>
Public Class ProvisionType : Inherits DashboardWCFClientBase(Of IProvisionType)

    Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    ''' <summary>
    ''' The service address is resolved by name through DashboardCloudService, not hard-coded here.
    ''' </summary>
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("ProvisionType", "Education"))
    End Function

    ''' <summary>
    ''' Fills the caller's list in place instead of returning one. It is cleared first, so if the
    ''' service call throws, the caller is left with an empty list rather than the old contents.
    ''' </summary>
    Public Sub GetProvisionTypeListByDateRange(ByVal FromDate As Date, ByVal ToDate As Date, ByVal tblProvisionTypeList As List(Of tblProvisionType))
        tblProvisionTypeList.Clear()
        Dim tmpList As List(Of tblProvisionType) = New List(Of tblProvisionType)(Client.GetProvisionTypeListByDateRange(ConnectionKey, FromDate, ToDate))
        tblProvisionTypeList.AddRange(tmpList)
    End Sub

    Public Function GetProvisionType(ProvisionType As Guid) As tblProvisionType
        Dim obj As tblProvisionType = Nothing
        obj = Client.GetProvisionType(ConnectionKey, ProvisionType)
        ' Tracking starts here so that later edits are recorded, which is what lets
        ' UpdateProvisionType's HasChanges test see them.
        obj.StartTrackingAll()

        Return obj
    End Function

    ''' <summary>
    ''' Get provision period using provision and period.
    ''' </summary>
    ''' <param name="ProvisionType">Provision Type Guid</param>
    ''' <param name="PeriodNo">Integer</param>
    ''' <param name="PeriodYear">Integer</param>
    Public Function GetProvisionPeriodFromPeriodNo(ProvisionType As Guid, PeriodNo As Integer, PeriodYear As Integer) As tblProvisionPeriod
        Dim obj As tblProvisionPeriod = Nothing
        ' Plain pass-through; unlike GetProvisionType, the result is not put into tracking mode.
        obj = Client.GetProvisionPeriodFromPeriodNo(ConnectionKey, ProvisionType, PeriodNo, PeriodYear)
        Return obj
    End Function

    Public Sub UpdateProvisionType(ByVal UpdateContext As UpdateContext, ByVal tblProvisionType As tblProvisionType)
        ' Nothing is sent when there are no changes. AcceptAllChanges runs only after the service
        ' call returns, so if the call throws, the changes stay pending for a retry.
        If tblProvisionType.HasChanges = True Then
            Client.UpdateProvisionType(ConnectionKey, UpdateContext, tblProvisionType)
            tblProvisionType.AcceptAllChanges()
        End If
    End Sub

    Public Sub GetNewAnnualProvisionPeriods(ByVal tblProvisionType As tblProvisionType)
        ' PStart is the academic year start month. PEnd is the month before it, wrapping so that
        ' start month 1 gives 12 and start month 9 gives 8.
        Dim PStart As Integer = ParameterEducation.tblParameterEducation(ConnectionKey).StartAcademicYearMonth
        Dim PEnd As Integer = IIf(ParameterEducation.tblParameterEducation(ConnectionKey).StartAcademicYearMonth = 1, 12, ParameterEducation.tblParameterEducation(ConnectionKey).StartAcademicYearMonth - 1)
        Dim Year As Integer = Now.Year
        ' Finds the calendar year in which the current academic year began. With start month 9 and
        ' the current month 3 of year Y, Year becomes Y-1.
        If PStart > Now.Month Then Year -= 1
        Dim YearCount As Integer = 5
        ' The range is inclusive, so six periods are created, from Year to Year+5. Each has
        ' PeriodNo 1 and spans a full year; start month 9 of year Y gives 1 Sep Y to 31 Aug Y+1.
        ' Unlike CreatePeriod, ProvisionType is not set on these periods.
        For MyYear As Integer = Year To Year + YearCount
            Dim newPeriod As New tblProvisionPeriod
            With newPeriod
                .PeriodNo = 1
                .PeriodYear = MyYear
                .ProvisionPeriodDsc = "Period " & (MyYear - Year) + 1
                .FromDate = New Date(MyYear, PStart, 1)
                .ToDate = .FromDate.AddYears(1).AddDays(-1)
            End With
            tblProvisionType.tblProvisionPeriods.Add(newPeriod)
        Next
    End Sub

    ''' <summary>
    ''' Returns the first problem found as a message, or an empty string when every check passes.
    ''' </summary>
    Public Function ValidateProvisionType(ByVal tblProvisionType As tblProvisionType) As String
        If tblProvisionType.ProvisionTypeDsc.Trim = "" Then
            Return "Please enter the provision type description"
        End If

        Dim prevPeriod As tblProvisionPeriod = Nothing
        Dim ExpectedPeriodNo As Integer = 1

        ' Sorting by FromDate makes each period's neighbour in the loop its neighbour in time,
        ' which the overlap check below relies on.
        For Each _tblProvisionPeriod As tblProvisionPeriod In tblProvisionType.tblProvisionPeriods.OrderBy(Function(o) o.FromDate).Select(Function(p) p)


            If _tblProvisionPeriod.ProvisionPeriodDsc = "" Then Return "Please enter a description for each period."
            ' Break dates are checked only when both are set; a period with just one of them
            ' passes this check.
            If _tblProvisionPeriod.BreakFromDate Is Nothing = False Then
                If _tblProvisionPeriod.BreakToDate Is Nothing = False Then
                    If _tblProvisionPeriod.BreakFromDate > _tblProvisionPeriod.BreakToDate OrElse
                        _tblProvisionPeriod.BreakFromDate < _tblProvisionPeriod.FromDate OrElse
                        _tblProvisionPeriod.BreakToDate > _tblProvisionPeriod.ToDate Then
                        Return "Period half term dates must be valid and within the period."
                    End If
                End If
            End If
            ' Equal from and to dates are rejected as well, so a period must span at least two
            ' days.
            If _tblProvisionPeriod.FromDate >= _tblProvisionPeriod.ToDate Then Return "Period 'from' dates must be earlier than the provision period 'to' dates."

            'added check to ensure no overlapping periods (date wise)

            If Not prevPeriod Is Nothing Then
                ' A shared boundary day counts as overlap, so each period must start at least one
                ' day after the previous one ends.
                If prevPeriod.ToDate >= _tblProvisionPeriod.FromDate Then
                    Return (String.Format("periods must not overlap : {0} {1} - {2} {3}", prevPeriod.PeriodYear, prevPeriod.ProvisionPeriodDsc, _tblProvisionPeriod.PeriodYear, _tblProvisionPeriod.ProvisionPeriodDsc))
                End If
            End If

            prevPeriod = _tblProvisionPeriod

            'added check to ensure numbers are sequential.
            If _tblProvisionPeriod.PeriodNo = ExpectedPeriodNo Then
                ExpectedPeriodNo += 1
            ElseIf _tblProvisionPeriod.PeriodNo <> 1 Then
                Return (String.Format("Please check that the period numbers (PeriodNo) are set up correctly. They must be numbered 1 up to the number of periods. Please check {0} {1}", _tblProvisionPeriod.PeriodYear, _tblProvisionPeriod.PeriodNo))
            Else
                ExpectedPeriodNo = 2
            End If

        Next

        Return ""
    End Function

    ''' <summary>
    ''' NoOfPeriods picks the pattern: "1" appends one month, "M" twelve months, "W" 52 weeks, and
    ''' any other numeric value that many equal periods. A non-numeric value adds nothing.
    ''' </summary>
    Public Sub GetNewProvisionPeriods(ByVal AcademicYear As Short, ByVal AcademicYearStartMonth As Byte, ByVal IncludeProvisionBreaks As Boolean, ByVal NoOfPeriods As String, ByVal tblProvisionType As tblProvisionType)
        Select Case NoOfPeriods
            Case "1"  'Termly
                Dim MonthStart As Date
                Dim MonthEnd As Date
                Dim Period As tblProvisionPeriod
                Dim PeriodNumber As Integer
                ' Appends after the last item in collection order, not date order. The new number
                ' counts the existing periods in AcademicYear plus one.
                If tblProvisionType.tblProvisionPeriods.Count > 0 Then 'add to end of existing periods
                    Period = tblProvisionType.tblProvisionPeriods.Item(tblProvisionType.tblProvisionPeriods.Count - 1)
                    MonthStart = Period.ToDate.AddDays(1)
                    MonthEnd = MonthStart.AddMonths(1).AddDays(-1)
                    PeriodNumber = tblProvisionType.tblProvisionPeriods.Where(Function(o) o.PeriodYear = AcademicYear).Count + 1
                Else                                                            'add to the academic year starting on given start date (StartMonth) 
                    MonthStart = New Date(AcademicYear, AcademicYearStartMonth, 1)
                    MonthEnd = MonthStart.AddMonths(1).AddDays(-1)
                    PeriodNumber = 1
                End If
                ' Both break dates are MonthStart, so when breaks are included the break is the
                ' single first day of the month.
                CreatePeriod(AcademicYear, PeriodNumber, "Period " & PeriodNumber, 1, MonthStart, MonthEnd, MonthStart, MonthStart, IncludeProvisionBreaks, tblProvisionType)
            Case "M" 'monthly
                ' Twelve consecutive calendar months from day 1 of the start month, all with
                ' PeriodNo 1. Each is described by its abbreviated month name, has a one-day break
                ' on its 13th and 4 default sessions. Existing periods are not considered.
                Dim MonthStart As Date = New Date(AcademicYear, AcademicYearStartMonth, 1)
                Dim MonthEnd As Date = MonthStart.AddMonths(1).AddDays(-1)
                Dim BreakFrom As Date = MonthStart.AddDays(12)
                Dim BreakTo As Date = BreakFrom
                For MonthCount As Integer = 1 To 12
                    CreatePeriod(AcademicYear, 1, Format(MonthStart, "MMM"), 4, MonthStart, MonthEnd, BreakFrom, BreakTo, IncludeProvisionBreaks, tblProvisionType)
                    MonthStart = MonthEnd.AddDays(1)
                    MonthEnd = MonthStart.AddMonths(1).AddDays(-1)
                    BreakFrom = MonthStart.AddDays(12)
                    BreakTo = BreakFrom
                Next
            Case "W" 'Weekly
                ' Fifty-two back-to-back seven-day blocks from day 1 of the start month, covering
                ' 364 days. Each has PeriodNo 1 and a one-day break on its fourth day.
                Dim WeekStart As Date = New Date(AcademicYear, AcademicYearStartMonth, 1)
                Dim WeekEnd As Date = WeekStart.AddDays(6)
                Dim BreakFrom As Date = WeekStart.AddDays(3)
                Dim BreakTo As Date = BreakFrom
                For WeekCount As Integer = 1 To 52
                    CreatePeriod(AcademicYear, 1, "Week " & WeekCount, 1, WeekStart, WeekEnd, BreakFrom, BreakTo, IncludeProvisionBreaks, tblProvisionType)
                    WeekStart = WeekEnd.AddDays(1)
                    WeekEnd = WeekStart.AddDays(6)
                    BreakFrom = WeekStart.AddDays(3)
                    BreakTo = BreakFrom
                Next
            Case Else
                If IsNumeric(NoOfPeriods) = True Then
                    Dim FromDate As Date
                    Dim ToDate As Date
                    Dim BreakFrom As Date
                    Dim BreakTo As Date
                    Dim tmpYear As String = AcademicYear
                    ' The year label is "Y" for a January start and "Y/Y+1" otherwise. It is used
                    ' only in the evenly split descriptions below.
                    If AcademicYearStartMonth <> 1 Then tmpYear = AcademicYear & "/" & AcademicYear + 1
                    ' Three named terms with fixed month and day values. Autumn falls in
                    ' AcademicYear, while Spring and Summer fall in the next calendar year but
                    ' still carry PeriodYear AcademicYear. The dates do not vary from year to
                    ' year.
                    If NoOfPeriods = "3" AndAlso AcademicYearStartMonth = 9 Then
                        FromDate = New Date(AcademicYear, 9, 2)
                        ToDate = New Date(AcademicYear, 12, 18)
                        BreakFrom = New Date(AcademicYear, 10, 26)
                        BreakTo = New Date(AcademicYear, 10, 30)
                        CreatePeriod(AcademicYear, 1, "Autumn", 10, FromDate, ToDate, BreakFrom, BreakTo, IncludeProvisionBreaks, tblProvisionType)
                        FromDate = New Date(AcademicYear + 1, 1, 4)
                        ToDate = New Date(AcademicYear + 1, 4, 1)
                        BreakFrom = New Date(AcademicYear + 1, 2, 15)
                        BreakTo = New Date(AcademicYear + 1, 2, 19)
                        CreatePeriod(AcademicYear, 2, "Spring", 10, FromDate, ToDate, BreakFrom, BreakTo, IncludeProvisionBreaks, tblProvisionType)
                        FromDate = New Date(AcademicYear + 1, 4, 19)
                        ToDate = New Date(AcademicYear + 1, 7, 22)
                        BreakFrom = New Date(AcademicYear + 1, 5, 31)
                        BreakTo = New Date(AcademicYear + 1, 6, 4)
                        CreatePeriod(AcademicYear, 3, "Summer", 10, FromDate, ToDate, BreakFrom, BreakTo, IncludeProvisionBreaks, tblProvisionType)
                    Else
                        'increment = 365 minus remainder, returns a number that will divide by no of periods, nearest to 365.
                        Dim Increment As Integer = ((365 - (365 Mod NoOfPeriods)) / NoOfPeriods)
                        ' Worked example: 4 periods gives 365 Mod 4 = 1, then 364 / 4 = 91, which
                        ' is already whole weeks, so WeeklyDefault is 13. For 12 periods, 360 / 12
                        ' = 30 rounds down to 28, so the 12 periods cover 336 days. Above 52
                        ' periods the increment rounds to 0.
                        Increment = ((Increment \ 7) * 7) 'round down to whole weeks
                        Dim IsoDate As Date = New Date(AcademicYear, AcademicYearStartMonth, 1)
                        Dim WeeklyDefault As Integer = (Increment \ 7)
                        'create periods
                        For _Period As Integer = 0 To NoOfPeriods - 1
                            ' Periods are contiguous: period k runs from start + Increment*k to
                            ' the day before start + Increment*(k+1). The break dates repeat the
                            ' same span, so an included break covers the whole period.
                            FromDate = IsoDate.AddDays(Increment * _Period)
                            ToDate = IsoDate.AddDays((Increment * (_Period + 1)) - 1)
                            BreakFrom = IsoDate.AddDays(Increment * _Period)
                            BreakTo = IsoDate.AddDays((Increment * (_Period + 1)) - 1)
                            CreatePeriod(AcademicYear, _Period + 1, "Period " & (_Period + 1) & " " & tmpYear, WeeklyDefault, FromDate, ToDate, BreakFrom, BreakTo, IncludeProvisionBreaks, tblProvisionType)
                        Next
                    End If
                Else
                    ' Reached for non-numeric codes; the collection is left unchanged.
                    Return
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Builds one period tied to the owner's ProvisionType key, with DefaultMaxSessions 0, and adds
    ''' it to the owner's collection. Break dates are cleared unless breaks are included. The
    ''' callers here ignore the returned period.
    ''' </summary>
    Private Function CreatePeriod(ByVal AcademicYear As Short, ByVal TermNo As Byte, ByVal TermDsc As String, ByVal DefaultSessions As Byte, ByVal FromDate As Date, ByVal Todate As Date, ByVal BreakFrom As Date, ByVal BreakTo As Date, ByVal IncludeProvisionBreaks As Boolean, ByVal tblProvisionType As tblProvisionType) As tblProvisionPeriod
        Dim Period As New tblProvisionPeriod
        With Period
            .PeriodYear = AcademicYear
            .PeriodNo = TermNo
            .ProvisionPeriodDsc = TermDsc
            .ProvisionType = tblProvisionType.ProvisionType
            .FromDate = FromDate
            .ToDate = Todate
            .DefaultSessions = DefaultSessions
            .DefaultMaxSessions = 0
            If IncludeProvisionBreaks = True Then
                .BreakFromDate = BreakFrom
                .BreakToDate = BreakTo
            Else
                .BreakFromDate = Nothing
                .BreakToDate = Nothing
            End If
        End With
        tblProvisionType.tblProvisionPeriods.Add(Period)
        Return Period

    End Function

    Public Function GetProvisionPeriod(ProvisionPeriod As Guid) As tblProvisionType
        Dim obj As tblProvisionType = Nothing
        ' Pass-through with no tracking started; the service's result is typed as
        ' tblProvisionType.
        obj = Client.GetProvisionPeriod(ConnectionKey, ProvisionPeriod)
        Return obj
    End Function

    ''' <summary>
    ''' Get first begin date ( start of year for as at date )
    ''' </summary>
    ''' <param name="ProvisionType">Provision Type Guid</param>
    ''' <param name="AsAtDate">System.DateTime As at Date</param>
    Public Function GetProvisionPeriodAfterDate(ProvisionType As Guid, AsAtDate As Date) As tblProvisionType
        Dim obj As tblProvisionType = Nothing
        ' Passes AsAtDate through to the service's starting-after-date query and returns its
        ' result untracked.
        obj = Client.GetProvisionPeriodStartingAfterDate(ConnectionKey, ProvisionType, AsAtDate)
        Return obj
    End Function

    ''' <summary>
    ''' Returns the first period, in collection order, that is not marked Deleted and either has
    ''' both dates exactly one year later or has the same PeriodNo with PeriodYear one higher.
    ''' Returns Nothing when no period matches. AddYears maps 29 Feb to 28 Feb, so leap-day periods
    ''' match only by number.
    ''' </summary>
    Public Function FindNextYearsProvisionPeriod(ByVal tblProvisionPeriod As tblProvisionPeriod, ByVal tblProvisionType As tblProvisionType) As tblProvisionPeriod

        For Each _tblProvisionPeriod As tblProvisionPeriod In tblProvisionType.tblProvisionPeriods
            If _tblProvisionPeriod.ChangeTracker.State <> Tortenix.DataObject.Models.ObjectState.Deleted Then
                If (_tblProvisionPeriod.FromDate = tblProvisionPeriod.FromDate.AddYears(1) AndAlso _tblProvisionPeriod.ToDate = tblProvisionPeriod.ToDate.AddYears(1)) OrElse
                   (_tblProvisionPeriod.PeriodNo = tblProvisionPeriod.PeriodNo AndAlso _tblProvisionPeriod.PeriodYear = tblProvisionPeriod.PeriodYear + 1) Then
                    Return _tblProvisionPeriod
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Get provision type description using ID
    ''' </summary>
    ''' <param name="ProvisionType">Provision Type Guid</param>
    Public Function GetProvisionTypeDsc(ProvisionType As Guid) As String
        ' Fetches the whole provision type from the service, and starts tracking it, just to read
        ' its description.
        Dim _tblProvisionType As tblProvisionType = GetProvisionType(ProvisionType)
        Return _tblProvisionType.ProvisionTypeDsc
    End Function

    Public Function ProvisionTypeLookup(IncludeArchive As Boolean, IncludeAll As Boolean, PeriodTypeMask As String) As List(Of dtoProvisionTypeLookup)
        Dim LookupBase As DataObjectLookupBase(Of dtoProvisionTypeLookup) = Nothing
        Dim Lookup As New LookupBase(Of dtoProvisionTypeLookup)(ConnectionKey)
        ' The local cache is used only when not live; in live mode every call goes to the service.
        If ConnectorSharedData.isTortenixLive = False Then
            LookupBase = Lookup.GetLookupCache("ProvisionType")
        End If
        If LookupBase Is Nothing Then
            LookupBase = Client.ProvisionTypeLK(ConnectionKey)
            If ConnectorSharedData.isTortenixLive = False Then Lookup.SaveLookupCache(LookupBase)
        End If
        ' An empty mask means no PeriodType filter; otherwise rows are matched by bitmask.
        If PeriodTypeMask <> "" Then LookupBase.AddFilter("PeriodType", DataObjectLookupRowBase.FilterOperator.BitMask, PeriodTypeMask)


        ' Archived types are hidden unless IncludeArchive is set.
        If IncludeArchive = False Then LookupBase.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equals, False)
        Dim FilteredLookupList As List(Of dtoProvisionTypeLookup) = LookupBase.GetFilteredLookupList

        ' The "(All)" row is added after filtering, so filters never remove it. Its Guid.Empty ID
        ' is the same value the period and year lookups treat as "no provision type filter".
        If IncludeAll = True Then
            Dim LookupObj As New dtoProvisionTypeLookup
            LookupObj.ID = Guid.Empty
            LookupObj.ProvisionTypeDsc = "(All)"
            LookupObj.Archive = False
            LookupObj.DefaultDuration = 0
            LookupObj.DefaultFrequency = "W"
            LookupObj.DefaultSessions = 0
            LookupObj.PeriodType = "T"
            FilteredLookupList.Add(LookupObj)
        End If

        Return FilteredLookupList
    End Function

    Public Function ProvisionPeriodLookup(ProvisionType As Guid, PeriodYear As Short, OpenForReportingOnly As Boolean) As List(Of dtoProvisionPeriodLookup)

        Dim LookupBase As DataObjectLookupBase(Of dtoProvisionPeriodLookup) = Nothing
        Dim Lookup As New LookupBase(Of dtoProvisionPeriodLookup)(ConnectionKey)
        If ConnectorSharedData.isTortenixLive = False Then
            LookupBase = Lookup.GetLookupCache("ProvisionPeriod")
        End If
        If LookupBase Is Nothing Then
            LookupBase = Client.ProvisionPeriodLK(ConnectionKey)
            If ConnectorSharedData.isTortenixLive = False Then Lookup.SaveLookupCache(LookupBase)
        End If
        If ProvisionType <> Guid.Empty Then LookupBase.AddFilter("ProvisionType", DataObjectLookupRowBase.FilterOperator.Equals, ProvisionType)
        ' For a Short, Nothing is 0, so PeriodYear 0 means no year filter.
        If PeriodYear <> Nothing Then LookupBase.AddFilter("PeriodYear", DataObjectLookupRowBase.FilterOperator.Equals, PeriodYear)
        If OpenForReportingOnly = True Then LookupBase.AddFilter("OpenReporting", DataObjectLookupRowBase.FilterOperator.Equals, True)

        Return LookupBase.GetFilteredLookupList
    End Function

    ''' <summary>
    ''' Convenience overload that does not restrict to periods open for reporting.
    ''' </summary>
    Public Function ProvisionPeriodLookup(ProvisionType As Guid, PeriodYear As Short) As List(Of dtoProvisionPeriodLookup)
        Return ProvisionPeriodLookup(ProvisionType, PeriodYear, False)
    End Function

    Public Function PeriodYearLookup(ProvisionType As Guid) As List(Of dtoPeriodYearLookup)

        Dim LookupBase As DataObjectLookupBase(Of dtoPeriodYearLookup) = Nothing
        Dim Lookup As New LookupBase(Of dtoPeriodYearLookup)(ConnectionKey)
        If ConnectorSharedData.isTortenixLive = False Then
            LookupBase = Lookup.GetLookupCache("PeriodYear")
        End If
        If LookupBase Is Nothing Then
            LookupBase = Client.PeriodYearLK(ConnectionKey)
            If ConnectorSharedData.isTortenixLive = False Then Lookup.SaveLookupCache(LookupBase)
        End If
        ' Guid.Empty skips the filter, returning years for every provision type.
        If ProvisionType <> Guid.Empty Then LookupBase.AddFilter("ProvisionType", DataObjectLookupRowBase.FilterOperator.Equals, ProvisionType)

        Return LookupBase.GetFilteredLookupList
    End Function

End Class
