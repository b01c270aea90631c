Imports Tortenix.Xperios.Core

''' <summary>
''' The schedule manager that diary changes go through before they are written: it builds a
''' pupil's diary entries from the sessions they join, and gives the public holidays of an
''' education system, which schedules skip.
''' </summary>
Public Class DiaryManager
    Implements IDisposable

    ''' <summary>
    ''' A pupil's own entry for each session of MasterDiaries (the sessions of the venue's plan
    ''' year), owned by PupilActivityID, at the same time, term and session number, described as
    ''' ActivityPlanDsc at VenueName. The entries are new: the caller commits and saves them.
    ''' </summary>
    Public Function AddPupilToDiary(MasterDiaries As List(Of LKDiaryModel), VenueName As String, ActivityPlanDsc As String, PupilActivityID As Guid) As ServerModelListReplyContext(Of DiaryModel)
        Dim Reply As New ServerModelListReplyContext(Of DiaryModel)
        Try
            For Each Session In MasterDiaries.OrderBy(Function(x) x.SessionNo)
                Reply.ModelList.Add(New DiaryModel With {.DiaryID = Guid.NewGuid, .Owner = PupilActivityID, .TuitionApplicant = PupilActivityID,
                                    .Subject = ActivityPlanDsc, .Location = VenueName, .SubLocation = Session.SubLocation,
                                    .Description = ActivityPlanDsc & " at " & VenueName, .ContactCategory = XperiosEnums.ContactCategoryEnum.Pupil,
                                    .ActivityPlanYear = Session.ActivityPlanYear, .AcademicYear = Session.AcademicYear, .AcademicYearTerm = Session.AcademicYearTerm,
                                    .SessionNo = Session.SessionNo, .DiaryEntryType = "S", .Duration = Session.Duration, .StartDateTime = Session.StartDateTime,
                                    .VenueRoom = Session.VenueRoom, .MakeUp = Session.MakeUp})
            Next
        Catch ex As Exception
            Reply.SetError("Add Pupil To Diary", ex, "AddPupilToDiary", "")
        End Try
        Return Reply
    End Function

    ''' <summary>
    ''' The public holidays of the academic year AcademicYearNo (1 September of that year to 31
    ''' August of the next) for the education system, with the substitute weekday where a holiday
    ''' falls at a weekend.
    ''' </summary>
    Public Shared Function BankHolidayDates(EducationSystem As ConfigurationModel.EducationSystemEnum, AcademicYearNo As Integer) As List(Of Date)
        Dim YearStart As New Date(AcademicYearNo, 9, 1)
        Dim YearEnd As New Date(AcademicYearNo + 1, 8, 31)
        Return {AcademicYearNo, AcademicYearNo + 1}.SelectMany(Function(y) CalendarYearHolidays(EducationSystem, y)).
            Where(Function(d) d >= YearStart AndAlso d <= YearEnd).OrderBy(Function(d) d).ToList
    End Function

    Private Shared Function CalendarYearHolidays(EducationSystem As ConfigurationModel.EducationSystemEnum, Year As Integer) As List(Of Date)
        Dim Easter = EasterSunday(Year)
        ' Fixed dates that move to the next free weekday when they fall at a weekend.
        Dim Fixed As New List(Of Date)
        Dim Moving As New List(Of Date)
        Select Case EducationSystem
            Case ConfigurationModel.EducationSystemEnum.USA
                ' Federal holidays: a Saturday one is kept on the Friday before, a Sunday one on the Monday after.
                Dim Observed = Function(d As Date) If(d.DayOfWeek = DayOfWeek.Saturday, d.AddDays(-1), If(d.DayOfWeek = DayOfWeek.Sunday, d.AddDays(1), d))
                Return New List(Of Date) From {
                    Observed(New Date(Year, 1, 1)), NthWeekday(Year, 1, DayOfWeek.Monday, 3), NthWeekday(Year, 2, DayOfWeek.Monday, 3),
                    LastWeekday(Year, 5, DayOfWeek.Monday), Observed(New Date(Year, 6, 19)), Observed(New Date(Year, 7, 4)),
                    NthWeekday(Year, 9, DayOfWeek.Monday, 1), NthWeekday(Year, 10, DayOfWeek.Monday, 2), Observed(New Date(Year, 11, 11)),
                    NthWeekday(Year, 11, DayOfWeek.Thursday, 4), Observed(New Date(Year, 12, 25))}
            Case ConfigurationModel.EducationSystemEnum.Eire
                Fixed.AddRange({New Date(Year, 1, 1), New Date(Year, 3, 17), New Date(Year, 12, 25), New Date(Year, 12, 26)})
                ' St Brigid's Day: 1 February when a Friday, else the first Monday of February.
                Moving.AddRange({If(New Date(Year, 2, 1).DayOfWeek = DayOfWeek.Friday, New Date(Year, 2, 1), NthWeekday(Year, 2, DayOfWeek.Monday, 1)),
                                 Easter.AddDays(1), NthWeekday(Year, 5, DayOfWeek.Monday, 1), NthWeekday(Year, 6, DayOfWeek.Monday, 1),
                                 NthWeekday(Year, 8, DayOfWeek.Monday, 1), LastWeekday(Year, 10, DayOfWeek.Monday)})
            Case ConfigurationModel.EducationSystemEnum.Scottish
                Fixed.AddRange({New Date(Year, 1, 1), New Date(Year, 1, 2), New Date(Year, 11, 30), New Date(Year, 12, 25), New Date(Year, 12, 26)})
                Moving.AddRange({Easter.AddDays(-2), NthWeekday(Year, 5, DayOfWeek.Monday, 1), LastWeekday(Year, 5, DayOfWeek.Monday), NthWeekday(Year, 8, DayOfWeek.Monday, 1)})
            Case Else
                ' English (England and Wales), and Northern Ireland with its two days more.
                Fixed.AddRange({New Date(Year, 1, 1), New Date(Year, 12, 25), New Date(Year, 12, 26)})
                If EducationSystem = ConfigurationModel.EducationSystemEnum.NI Then Fixed.AddRange({New Date(Year, 3, 17), New Date(Year, 7, 12)})
                Moving.AddRange({Easter.AddDays(-2), Easter.AddDays(1), NthWeekday(Year, 5, DayOfWeek.Monday, 1), LastWeekday(Year, 5, DayOfWeek.Monday), LastWeekday(Year, 8, DayOfWeek.Monday)})
        End Select
        Dim Holidays As New List(Of Date)(Moving)
        For Each Holiday In Fixed.OrderBy(Function(d) d)
            Do While Holiday.DayOfWeek = DayOfWeek.Saturday OrElse Holiday.DayOfWeek = DayOfWeek.Sunday OrElse Holidays.Contains(Holiday)
                Holiday = Holiday.AddDays(1)
            Loop
            Holidays.Add(Holiday)
        Next
        Return Holidays
    End Function

    Private Shared Function NthWeekday(Year As Integer, Month As Integer, Weekday As DayOfWeek, N As Integer) As Date
        Dim First As New Date(Year, Month, 1)
        Return First.AddDays((7 + Weekday - First.DayOfWeek) Mod 7 + 7 * (N - 1))
    End Function

    Private Shared Function LastWeekday(Year As Integer, Month As Integer, Weekday As DayOfWeek) As Date
        Dim Last As New Date(Year, Month, Date.DaysInMonth(Year, Month))
        Return Last.AddDays(-((7 + Last.DayOfWeek - Weekday) Mod 7))
    End Function

    ''' <summary>
    ''' Easter Sunday of the Gregorian calendar (the anonymous computus).
    ''' </summary>
    Private Shared Function EasterSunday(Year As Integer) As Date
        Dim a = Year Mod 19, b = Year \ 100, c = Year Mod 100
        Dim d = b \ 4, e = b Mod 4, f = (b + 8) \ 25, g = (b - f + 1) \ 3
        Dim h = (19 * a + b - d - g + 15) Mod 30, i = c \ 4, k = c Mod 4
        Dim l = (32 + 2 * e + 2 * i - h - k) Mod 7, m = (a + 11 * h + 22 * l) \ 451
        Return New Date(Year, (h + l - 7 * m + 114) \ 31, ((h + l - 7 * m + 114) Mod 31) + 1)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
