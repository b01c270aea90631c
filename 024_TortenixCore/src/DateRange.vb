''' <summary>
''' Holds a start and end date, and MoveToYear shifts the range into another year while keeping its
''' length.
''' </summary>
Public Class DateRange
  Private _StartDateRange As Date
  Public Property StartDateRange() As Date
    Get
      Return _StartDateRange
    End Get
    Set(ByVal value As Date)
      _StartDateRange = value
    End Set
  End Property
  Private _EndDateTime As Date
  Public Property EndDateTime() As Date
    Get
      Return _EndDateTime
    End Get
    Set(ByVal value As Date)
      _EndDateTime = value
    End Set
  End Property

  Sub New()

  End Sub

  Sub New(ByVal StartEndDate As Date)
    StartDateRange = StartEndDate
    EndDateTime = StartEndDate
  End Sub

  Sub New(ByVal StartDate As Date, ByVal EndDate As Date)
    StartDateRange = StartDate
    EndDateTime = EndDate
  End Sub

  Public Sub MoveToYear(ByVal AcademicYearNo As Integer)
    Dim DATasSpan As TimeSpan

    ' The span is read before the start changes, so the range's length survives the move.
    DATasSpan = EndDateTime - StartDateRange

    ' .Date drops the time of day, so a start at 09:00 with a two-day span ends up starting and
    ' ending at midnight.
    StartDateRange = StartDateRange.Date.AddYears(AcademicYearNo - StartDateRange.Year)
    EndDateTime = StartDateRange + DATasSpan
  End Sub
End Class
