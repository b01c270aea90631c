''' <summary>
''' The working days of an activity plan year (TuitionApplicantViewModel.LoadDiaryAsync's draw
''' calendar): the weekdays of its academic year's terms.
''' </summary>
Public Class WorkdaySessionLK

    Private ReadOnly Terms As List(Of LKAcademicYearTermViewModel)

    Public Sub New(Terms As IEnumerable(Of LKAcademicYearTermViewModel))
        Me.Terms = Terms.OrderBy(Function(t) t.FromDate).ToList
    End Sub

    ''' <summary>
    ''' The first working day: the first weekday of the first term (today while no term is held).
    ''' </summary>
    Public ReadOnly Property WorkDayDate As Date
        Get
            Return If(WorkDayList.Count > 0, WorkDayList(0), Date.Today)
        End Get
    End Property

    ''' <summary>
    ''' Every weekday of the terms.
    ''' </summary>
    Public ReadOnly Property WorkDayList As List(Of Date)
        Get
            Dim Days As New List(Of Date)
            For Each Term In Terms
                Dim Day = Term.FromDate.Date
                Do While Day <= Term.ToDate.Date
                    If Day.DayOfWeek <> DayOfWeek.Saturday AndAlso Day.DayOfWeek <> DayOfWeek.Sunday Then Days.Add(Day)
                    Day = Day.AddDays(1)
                Loop
            Next
            Return Days
        End Get
    End Property

    ''' <summary>
    ''' The last working day of the academic year's terms of those calendar types (the terms are
    ''' the teaching and working calendar alike); the day before WorkDayDate while no term is held.
    ''' </summary>
    Public Function LastDayOfAYTermWorkingDays(CalendarTypes As CalendarModel.CalendarTypeEnum()) As Date
        Dim Days = WorkDayList
        Return If(Days.Count > 0, Days(Days.Count - 1), WorkDayDate.AddDays(-1))
    End Function

End Class
