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
    ''' Keeps the span between start and end but restarts at today's month and day in the given
    ''' year, at midnight. Run on 29 February with a non-leap year, it throws.
    ''' </summary>
    Public Sub MoveToYear(AcademicYearNo As Integer)
        Dim OffsetDate As TimeSpan = EndDateTime - StartDateRange
        StartDateRange = New DateTime(AcademicYearNo, Date.Now.Month, Date.Now.Day)
        EndDateTime = StartDateRange + OffsetDate
    End Sub
End Class
