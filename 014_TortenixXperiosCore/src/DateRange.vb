Public Class DateRange
    Public Property StartDateRange As DateTime
    Public Property EndDateTime As DateTime
    Public Sub New()
    End Sub
    Public Sub New(StartEndDate As DateTime)
        StartDateRange = StartEndDate
        EndDateTime = StartEndDate
    End Sub
    Public Sub New(StartDate As DateTime, EndDate As DateTime)
        StartDateRange = StartDate
        EndDateTime = EndDate
    End Sub
    ''' <summary>
    ''' Keeps the span between start and end but restarts at the start's own month and day in the given
    ''' year, at midnight. A 29 February start becomes 28 February in a non-leap year.
    ''' </summary>
    Public Sub MoveToYear(AcademicYearNo As Integer)
        Dim OffsetDate As TimeSpan = EndDateTime - StartDateRange
        StartDateRange = StartDateRange.Date.AddYears(AcademicYearNo - StartDateRange.Year)
        EndDateTime = StartDateRange + OffsetDate
    End Sub
End Class
