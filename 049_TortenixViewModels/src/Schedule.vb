Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Writes the diary of one activity plan year for the plan year's Create Schedule button, as
''' the spreadsheet imports do for the plans they build (PupilActivityWB.CreateSchedule): per
''' session one entry owned by the venue and one per teacher (ContactCategory 32). The entries
''' join the plan year's DiaryViewModelCollection and are saved with it.
''' </summary>
Public Class Schedule

    ''' <summary>
    ''' NoOfSessionList holds the session count of each term in turn (one count for a plan not
    ''' linked to terms, which then starts at the academic year's first session). DayList holds
    ''' Sunday to Saturday: the first ticked day moves each term's first session forward to that
    ''' weekday; with none ticked the term's first-session date is kept. Sessions then follow at
    ''' the plan year's Frequency, skipping times the venue or a teacher is unavailable, and stop
    ''' at the end of the academic year.
    ''' </summary>
    Public Function CreateDiary(ActivityPlanViewModel As ActivityPlanViewModel,
                                ActivityPlanYearViewModel As ActivityPlanYearViewModel,
                                AcademicYearViewModel As LKAcademicYearViewModel,
                                AcademicYearTerms As List(Of LKAcademicYearTermModel),
                                ContactCategory As Integer,
                                StartTime As Date,
                                Duration As Integer,
                                VenueRoom As Guid,
                                VenueName As String,
                                RoomDsc As String,
                                NoOfSessionList As List(Of Integer),
                                DayList As Boolean(),
                                TeacherList As Dictionary(Of Guid, List(Of PupilActivityWB.UnAvailable)),
                                VenueUnavailableList As List(Of PupilActivityWB.UnAvailable)) As ServerReplyContext

        Dim Reply As New ServerReplyContext
        If AcademicYearViewModel Is Nothing OrElse AcademicYearViewModel.LKAcademicYearModel Is Nothing Then
            Reply.Success = False
            Reply.ErrorContext = New ErrorContext("The plan year has no academic year", "CreateDiary")
            Return Reply
        End If
        Dim AcademicYear As LKAcademicYearModel = AcademicYearViewModel.LKAcademicYearModel
        Dim YearEnds As Date = AcademicYearEnds(AcademicYear.AcademicYearNo, EnsembleViewModel.CurrentConfiguration.StartAcademicYearMonth)
        Dim DayNo As Integer = If(DayList Is Nothing, -1, Array.IndexOf(DayList, True))

        Dim TermNo As Integer = 0
        Dim SessionNo As Integer = 1
        For Each NoOfSessions In NoOfSessionList
            TermNo += 1
            Dim DiaryDate As Date
            If ActivityPlanViewModel.LinkedToTerms Then
                Dim Term As LKAcademicYearTermModel = AcademicYearTerms.Where(Function(x) x.AcademicYear = AcademicYear.AcademicYear AndAlso x.TermNo = TermNo).FirstOrDefault
                If Term Is Nothing Then
                    Reply.Success = False
                    Reply.ErrorContext = New ErrorContext($"{AcademicYear.AcademicYearDsc} has no term {TermNo}", "CreateDiary")
                    Return Reply
                End If
                DiaryDate = Term.DefaultFirstSession.Date
            Else
                DiaryDate = AcademicYear.DefaultFirstSession.Date
            End If

            If DayNo <> -1 Then
                DiaryDate = DiaryDate.AddDays((DayNo - DiaryDate.DayOfWeek + 7) Mod 7)
            End If
            If StartTime <> Nothing Then
                DiaryDate = DiaryDate.AddHours(StartTime.Hour).AddMinutes(StartTime.Minute)
            End If

            Dim LoopNo As Integer = 1
            While LoopNo <= NoOfSessions
                While Not IsDateTimeAvailable(DiaryDate, Duration, VenueUnavailableList) OrElse
                      (TeacherList IsNot Nothing AndAlso TeacherList.Any(Function(t) Not IsDateTimeAvailable(DiaryDate, Duration, t.Value)))
                    DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
                End While

                If DiaryDate > YearEnds Then Return Reply

                Dim Owners As New List(Of KeyValuePair(Of Guid, Integer)) From {New KeyValuePair(Of Guid, Integer)(ActivityPlanViewModel.VenueID.Value, ContactCategory)}
                If TeacherList IsNot Nothing Then
                    Owners.AddRange(TeacherList.Keys.Select(Function(t) New KeyValuePair(Of Guid, Integer)(t, 32)))
                End If
                For Each Owner In Owners
                    Dim Diary As New DiaryModel With {.DiaryID = Guid.NewGuid,
                                                      .Owner = Owner.Key,
                                                      .Subject = ActivityPlanViewModel.ActivityPlanDsc,
                                                      .Location = VenueName,
                                                      .SubLocation = RoomDsc,
                                                      .Description = ActivityPlanViewModel.ActivityPlanDsc & " at " & ActivityPlanViewModel.VenueID_ContactName,
                                                      .ActivityPlanYear = ActivityPlanYearViewModel.ActivityPlanYear,
                                                      .SessionNo = SessionNo,
                                                      .ParentSessionNo = 0,
                                                      .ContactCategory = Owner.Value,
                                                      .Duration = Duration,
                                                      .StartDateTime = DiaryDate,
                                                      .AllDayEvent = False,
                                                      .Reminder = False,
                                                      .ReminderMinutesBeforeStart = 0}
                    If VenueRoom <> Guid.Empty Then Diary.VenueRoom = VenueRoom
                    Dim DiaryViewModel As New DiaryViewModel(ActivityPlanYearViewModel.DiaryViewModelCollection, True) With {.ItemModel = Diary}
                Next

                LoopNo += 1
                SessionNo += 1
                DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
            End While
        Next

        Return Reply
    End Function

    ''' <summary>
    ''' D daily, W weekly, B fortnightly, M monthly; anything else weekly.
    ''' </summary>
    Private Function GetNextDateTime(OrgDateTime As Date, Frequency As String) As Date
        Select Case Frequency
            Case "D" : Return OrgDateTime.AddDays(1)
            Case "B" : Return OrgDateTime.AddDays(14)
            Case "M" : Return OrgDateTime.AddMonths(1)
            Case Else : Return OrgDateTime.AddDays(7)
        End Select
    End Function

    ''' <summary>
    ''' A session is unavailable when it falls within an entry's dates, on one of its weekdays,
    ''' and overlaps its times.
    ''' </summary>
    Private Function IsDateTimeAvailable(DiaryDate As Date, Duration As Integer, UnAvailableList As List(Of PupilActivityWB.UnAvailable)) As Boolean
        If UnAvailableList Is Nothing Then Return True
        Dim SessionStart As TimeSpan = DiaryDate.TimeOfDay
        Dim SessionEnd As TimeSpan = SessionStart.Add(TimeSpan.FromMinutes(Duration))
        For Each Item In UnAvailableList
            If DiaryDate.Date < Item.FromDate.Date OrElse DiaryDate.Date > Item.ToDate.Date Then Continue For
            Dim Days As Boolean() = {Item.Sunday, Item.Monday, Item.TuesDay, Item.Wednesday, Item.Thursday, Item.Friday, Item.Saturday}
            If Not Days(DiaryDate.DayOfWeek) Then Continue For
            If SessionStart < Item.ToTime.TimeOfDay AndAlso SessionEnd > Item.FromTime.TimeOfDay Then Return False
        Next
        Return True
    End Function

End Class
