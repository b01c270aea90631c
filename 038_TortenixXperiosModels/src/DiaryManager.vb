Imports Tortenix.Xperios.Core

''' <summary>
''' The schedule manager that diary changes go through before they are written: it lays out an
''' activity plan year's sessions, builds a pupil's diary entries from the sessions they join, and
''' gives the public holidays of an education system, which schedules skip.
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
    ''' Lays out the sessions of DiariseInfo's activity plan year and adds their entries to its
    ''' DiaryModels (new, for the caller to save): one for the venue, one for each teacher (with
    ''' their pay claim) and one for each pupil enrolled on the day, at ScheduledLocalTime for
    ''' Duration minutes, numbered on from FromSessionNo. Linked to terms, each term of
    ''' ScheduleTermInfoList takes its own count (Term1Sessions ...), from the plan year's start of
    ''' that term (Term1Start ...), else the term's first session, up to the term's end; else one
    ''' run of Term1Sessions from AcademicYearDefaultFirstSession. Sessions fall on the weekday
    ''' DayNo (0 Sunday; any other value keeps the start's day), every week ("W"), fortnight ("B"),
    ''' day ("D") or month ("M"), from StartDate up to EndDate; a date in a term's break, on a
    ''' public holiday (unless IgnoreBankHolidays) or in a non-working time of the organisation,
    ''' service type, venue, a teacher or a pupil is passed over for the next. ChangedDiaryModel
    ''' names the entry a change starts from; the callers diarise in full and pass Nothing.
    ''' </summary>
    Public Function Diarise(DiariseInfo As DiariseInfo, ChangedDiaryModel As DiaryModel) As ServerReplyContext
        Dim Reply As New ServerReplyContext
        Try
            With DiariseInfo
                Dim Terms = If(.ScheduleTermInfoList, New List(Of ScheduleTermInfo)).OrderBy(Function(x) x.TermNo).ToList
                Dim Counts = { .Term1Sessions, .Term2Sessions, .Term3Sessions, .Term4Sessions, .Term5Sessions, .Term6Sessions}
                Dim Starts = { .Term1Start, .Term2Start, .Term3Start, .Term4Start, .Term5Start, .Term6Start}
                Dim Holidays = If(.IgnoreBankHolidays OrElse .BankHolidayModelList Is Nothing, New List(Of Date), .BankHolidayModelList.Select(Function(x) x.HolidayDate.Date).ToList)
                Dim Blocks = { .OrganisationNonWorkingTimeModelList, .ServiceTypeNonWorkingTimeModelList, .VenueNonWorkingTimeModelList}.
                    Concat(If(.TeacherList, New Dictionary(Of Guid, TeacherInfo)).Values.Select(Function(x) x.NonWorkingTimeModelList)).
                    Concat(If(.PupilList, New List(Of PupilInfo)).Select(Function(x) x.NonWorkingTimeModelList)).
                    Where(Function(x) x IsNot Nothing).SelectMany(Function(x) x).ToList
                Dim Runs As New List(Of Tuple(Of ScheduleTermInfo, Date, Date, Integer))
                If .LinkedToTerms AndAlso Terms.Count > 0 Then
                    For Each Term In Terms.Where(Function(x) x.TermNo >= 1 AndAlso x.TermNo <= 6)
                        Dim First = If(Starts(Term.TermNo - 1), If(Term.DefaultFirstSession = Date.MinValue, Term.FromDate, Term.DefaultFirstSession))
                        Runs.Add(Tuple.Create(Term, First, Term.ToDate, Counts(Term.TermNo - 1)))
                    Next
                Else
                    Dim YearEnd = If(.AcademicYearNo > 0 AndAlso .StartAcademicYearMonth > 0, New Date(.AcademicYearNo + 1, .StartAcademicYearMonth, 1).AddDays(-1), Date.MaxValue.Date)
                    Runs.Add(Tuple.Create(CType(Nothing, ScheduleTermInfo), .AcademicYearDefaultFirstSession, YearEnd, .Term1Sessions))
                End If

                Dim SessionNo = Math.Max(1, .FromSessionNo)
                For Each Run In Runs
                    Dim Day = If(Run.Item2 < .StartDate.Date, .StartDate.Date, Run.Item2.Date)
                    If .DayNo >= 0 AndAlso .DayNo <= 6 Then Day = Day.AddDays((.DayNo - Day.DayOfWeek + 7) Mod 7)
                    Dim Made = 0
                    While Made < Run.Item4 AndAlso Day <= Run.Item3.Date AndAlso (.EndDate Is Nothing OrElse Day <= .EndDate.Value.Date)
                        Dim Start = Day + .ScheduledLocalTime.TimeOfDay
                        Dim Finish = Start.AddMinutes(.Duration)
                        Dim Term = If(Run.Item1, Terms.FirstOrDefault(Function(x) Day >= x.FromDate.Date AndAlso Day <= x.ToDate.Date))
                        Dim InBreak = Term IsNot Nothing AndAlso Term.BreakFromDate IsNot Nothing AndAlso Term.BreakToDate IsNot Nothing AndAlso Day >= Term.BreakFromDate.Value.Date AndAlso Day <= Term.BreakToDate.Value.Date
                        Dim Blocked = Blocks.Any(Function(x) Start < If(x.ToDate.TimeOfDay = TimeSpan.Zero, x.ToDate.Date.AddDays(1), x.ToDate) AndAlso Finish > x.FromDate)
                        If Not (InBreak OrElse Holidays.Contains(Day) OrElse Blocked) Then
                            AddSession(DiariseInfo, Term, SessionNo, Date.SpecifyKind(Start, DateTimeKind.Local).ToUniversalTime)
                            SessionNo += 1
                            Made += 1
                        End If
                        Select Case .Frequency
                            Case "D" : Day = Day.AddDays(1)
                            Case "B" : Day = Day.AddDays(14)
                            Case "M" : Day = Day.AddMonths(1)
                            Case Else : Day = Day.AddDays(7)
                        End Select
                    End While
                Next
            End With
        Catch ex As Exception
            Reply.SetError("Diarise", ex, "Diarise", "")
        End Try
        Return Reply
    End Function

    ''' <summary>
    ''' The entries of one session: the venue's, each teacher's and each pupil's enrolled on its day.
    ''' </summary>
    Private Shared Sub AddSession(Info As DiariseInfo, Term As ScheduleTermInfo, SessionNo As Integer, StartDateTime As Date)
        Dim Entry = Function(Owner As Guid, Category As Integer) New DiaryModel With {.DiaryID = Guid.NewGuid, .Owner = Owner, .ContactCategory = Category,
            .Subject = Info.ActivityPlanDsc, .Location = Info.VenueName, .Description = Info.ActivityPlanDsc & " at " & Info.VenueName,
            .ActivityPlanYear = Info.ActivityPlanYear, .AcademicYear = Info.AcademicYear, .AcademicYearTerm = If(Term Is Nothing, Info.AcademicYearTerm, Term.AcademicYearTerm),
            .SessionNo = SessionNo, .DiaryEntryType = "S", .Duration = Info.Duration, .StartDateTime = StartDateTime, .VenueRoom = Info.VenueRoom, .TaskResult = Info.TaskResult}
        If Info.VenueID IsNot Nothing Then Info.DiaryModels.Add(Entry(Info.VenueID.Value, Info.VenueContactCategory))
        For Each Teacher In If(Info.TeacherList, New Dictionary(Of Guid, TeacherInfo))
            Dim TeacherEntry = Entry(Teacher.Key, XperiosEnums.ContactCategoryEnum.Teacher)
            TeacherEntry.TeacherID = Teacher.Key
            TeacherEntry.PaymentType = Teacher.Value.PaymentType
            TeacherEntry.TeacherContract = Teacher.Value.TeacherContract
            TeacherEntry.AdhocPayment = Teacher.Value.AdhocPayment
            TeacherEntry.BreakAllowance = Teacher.Value.BreakAllowance
            TeacherEntry.TravelAllowance = Teacher.Value.TravelAllowance
            TeacherEntry.TravelDistance = Teacher.Value.TravelDistance
            Info.DiaryModels.Add(TeacherEntry)
        Next
        Dim Day = StartDateTime.ToLocalTime.Date
        For Each Pupil In If(Info.PupilList, New List(Of PupilInfo)).Where(Function(x) x.StartDate.Date <= Day AndAlso (x.FinishDate Is Nothing OrElse x.FinishDate.Value.Date >= Day))
            Dim PupilEntry = Entry(Pupil.PupilActivityID, XperiosEnums.ContactCategoryEnum.Pupil)
            PupilEntry.TuitionApplicant = Pupil.PupilActivityID
            Info.DiaryModels.Add(PupilEntry)
        Next
    End Sub

    ''' <summary>
    ''' The public holidays of the academic year AcademicYearNo (1 September of that year to 31
    ''' August of the next) for the education system, on the days they are kept, from the
    ''' PublicHoliday package's calendar of that country (England and Wales for English).
    ''' </summary>
    Public Shared Function BankHolidayDates(EducationSystem As ConfigurationModel.EducationSystemEnum, AcademicYearNo As Integer) As List(Of Date)
        Dim YearStart As New Date(AcademicYearNo, 9, 1)
        Dim YearEnd As New Date(AcademicYearNo + 1, 8, 31)
        Dim Calendar As PublicHoliday.IPublicHolidays
        Select Case EducationSystem
            Case ConfigurationModel.EducationSystemEnum.Scottish
                Calendar = New PublicHoliday.UKBankHoliday(PublicHoliday.UKBankHoliday.UkCountries.Scotland)
            Case ConfigurationModel.EducationSystemEnum.NI
                Calendar = New PublicHoliday.UKBankHoliday(PublicHoliday.UKBankHoliday.UkCountries.NorthernIreland)
            Case ConfigurationModel.EducationSystemEnum.Eire
                Calendar = New PublicHoliday.IrelandPublicHoliday
            Case ConfigurationModel.EducationSystemEnum.USA
                Calendar = New PublicHoliday.USAPublicHoliday
            Case Else
                Calendar = New PublicHoliday.UKBankHoliday(PublicHoliday.UKBankHoliday.UkCountries.England)
        End Select
        ' A holiday kept in the year before its own (New Year's Day on 31 December) comes in both
        ' years' lists.
        Return {AcademicYearNo, AcademicYearNo + 1}.SelectMany(Function(y) Calendar.PublicHolidays(y)).
            Where(Function(d) d >= YearStart AndAlso d <= YearEnd).Distinct.OrderBy(Function(d) d).ToList
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
