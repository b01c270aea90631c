' Generates the diary entries for an activity plan's sessions across an academic year.
' CreateSchedule checks the per-term session counts, then for each term finds a starting date and
' moves it to the requested weekday and time. It steps each date forward with GetNextDateTime
' until isBankHoliday and isDateTimeAvailable accept it for the venue and every teacher. Each
' accepted date yields one venue-owned DiaryModel plus one per teacher, each wrapped in a
' DiaryViewModel over the plan's parent diary collection. The nested UnAvailable type carries the
' periods passed to the availability checks.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityWB
    Inherits ImportModelBase

    ''' <summary>
    ''' Returns a reply carrying an error when the session counts don't fit the term setup;
    ''' otherwise the reply comes back as created, even when the year end cut scheduling short.
    ''' NoOfSessionList holds one count per term when the plan is linked to terms, else a single
    ''' count for the whole year.
    ''' </summary>
    Private Function CreateSchedule(ActivityPlanViewModel As ActivityPlanViewModel, ActivityPlanYearViewModel As ActivityPlanYearViewModel, AcademicYearViewModel As AcademicYearViewModel, ContactCategory As Integer, DayNo As Integer, StartTime As DateTime, Duration As Integer, VenueRoom As Guid, VenueName As String, RoomDsc As String, NoOfSessionList As List(Of Integer), TeacherList As Dictionary(Of Guid, List(Of UnAvailable)), VenueUnavailableList As List(Of UnAvailable)) As ServerReplyContext
        Dim xServerReply As New ServerReplyContext
        If ActivityPlanViewModel.LinkedToTerms = True Then
            If AcademicYearViewModel.AcademicYearTermViewModelCollection Is Nothing OrElse AcademicYearViewModel.AcademicYearTermViewModelCollection.VmFilteredList.Count = 0 Then
                xServerReply.SetError(XperiosLanguage.GetLanguageString("CreateSchedule_Label", "Create Schedule"), XperiosLanguage.GetLanguageString("CSNoTermInfo_Label", "Schedule Linked to Terms but no Term information supplied"), "")
                Return xServerReply
            End If
            ' Counts are matched to terms by position, so a list of 3 counts needs exactly 3
            ' filtered terms.
            If NoOfSessionList Is Nothing OrElse NoOfSessionList.Count() <> AcademicYearViewModel.AcademicYearTermViewModelCollection.VmFilteredList.Count Then
                xServerReply.SetError(XperiosLanguage.GetLanguageString("CreateSchedule_Label", "Create Schedule"), XperiosLanguage.GetLanguageString("CSSessionsNumberError_Label", "Schedule Linked to Terms but number of session items does not match number of terms"), "")
                Return xServerReply
            End If
        Else
            ' Unlinked plans start from the academic year's default first session, so exactly one
            ' count is accepted.
            If NoOfSessionList Is Nothing OrElse NoOfSessionList.Count <> 1 Then
                xServerReply.SetError(XperiosLanguage.GetLanguageString("CreateSchedule_Label", "Create Schedule"), XperiosLanguage.GetLanguageString("CSNotLinkedTerms_Labels", "Schedule not Linked to Terms and session items is not supplied or more than one supplied"), "")
                Return xServerReply
            End If
        End If

        Dim TermNo As Integer = 0
        ' SessionNo keeps counting across terms while ssCounter restarts at 1 for each term; with
        ' counts 3 and 2, the second term's sessions are numbered 4 and 5.
        Dim SessionNo As Integer = 1
        For Each NoOfSessions In NoOfSessionList
            TermNo += 1
            Dim ssCounter = 1
            Dim DiaryDate As New DateTime
            Dim CurrentTerm As AcademicYearTermViewModel = Nothing

            If ActivityPlanViewModel.LinkedToTerms = True Then
                ' The nth session count applies to the term whose TermNo is n.
                CurrentTerm = AcademicYearViewModel.AcademicYearTermViewModelCollection.VmFilteredList.Where(Function(x) x.TermNo = TermNo).FirstOrDefault
                ' CurrentTerm is used right away, so a filtered term must exist whose TermNo
                ' equals this count's position in the list, starting at 1.
                DiaryDate = CurrentTerm.DefaultFirstSession.Date
            Else
                DiaryDate = AcademicYearViewModel.DefaultFirstSession.Date

            End If

            ' DayNo -1 keeps the default first-session date; otherwise DayNo counts from 1 for
            ' Sunday (DayOfWeek is 0 for Sunday), and the date moves forward 0 to 6 days to that
            ' weekday.
            If DayNo <> -1 Then

                ' Example: from a Thursday (4), DayNo 5 gives 1, so 0 days are added and the date
                ' stays on Thursday; DayNo 2 gives -2, so 4 days are added to reach Monday.
                If DayNo - DiaryDate.DayOfWeek <= 0 Then
                    DiaryDate = DiaryDate.AddDays(DayNo - DiaryDate.DayOfWeek + 7 - 1)
                Else
                    DiaryDate = DiaryDate.AddDays(DayNo - DiaryDate.DayOfWeek - 1)
                End If

            End If

            ' A Nothing DateTime is DateTime.MinValue, so an unset StartTime keeps the midnight
            ' left by .Date above; only hours and minutes are copied, so seconds are dropped.
            If StartTime <> Nothing Then
                DiaryDate = DiaryDate.AddHours(StartTime.Hour()).AddMinutes(StartTime.Minute())
            End If

            ' Every step forward uses the plan-year Frequency, so a skipped date pushes this
            ' session and all later sessions of the term back by one interval.
            While ssCounter <= NoOfSessions

                If ActivityPlanViewModel.IgnoreBankHolidays = False Then

                    ' Bank holidays are skipped only when the plan doesn't ignore them; the date
                    ' moves by whole Frequency steps, so weekly plans keep their weekday.
                    While isBankHoliday(DiaryDate)
                        DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)

                    End While

                End If

                While isDateTimeAvailable(DiaryDate, VenueUnavailableList) = False   'if Venue Not Available Then next one

                    DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
                End While

                If TeacherList IsNot Nothing AndAlso TeacherList.Count > 0 Then
                    Dim AllTeachersAvailable As Boolean
                    ' A single unavailable teacher moves the date on and restarts the check for
                    ' all teachers, so the loop ends only at a date every teacher accepts.
                    While True
                        AllTeachersAvailable = True

                        For Each tch In TeacherList
                            If isDateTimeAvailable(DiaryDate, tch.Value) = False Then
                                AllTeachersAvailable = False
                                Exit For
                            End If
                        Next

                        If AllTeachersAvailable = True Then
                            Exit While
                        Else
                            DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
                        End If
                    End While

                End If


                ' Exit For leaves the loop over terms, not just this term, so once a session would
                ' fall past the academic year end no further sessions are made for any term, and
                ' the reply still carries no error.
                If DiaryDate > CoreFunctions.AcademicYearEnds(AcademicYearViewModel.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth) Then
                    Exit For
                End If

                ' The venue's entry is owned by the plan's VenueID and uses the caller's
                ' ContactCategory.
                Dim d1 As New DiaryModel With {.DiaryID = Guid.NewGuid(),
                                            .Owner = ActivityPlanViewModel.VenueID,
                                            .Subject = ActivityPlanViewModel.ActivityPlanDsc,
                                            .Location = VenueName,
                                            .SubLocation = RoomDsc,
                                            .Description = ActivityPlanViewModel.ActivityPlanDsc & " at " & ActivityPlanViewModel.VenueID_ContactName,
                                            .ActivityPlanYear = ActivityPlanYearViewModel.ActivityPlanYear,
                                            .SessionNo = SessionNo,
                                            .DiaryEntryType = "S",
                                            .ContactCategory = ContactCategory,
                                            .Duration = Duration,
                                            .StartDateTime = DiaryDate,
                                            .TaskResult = Nothing,
                                            .AllDayEvent = False,
                                            .Reminder = False,
                                            .ReminderMinutesBeforeStart = 0,
                                            .RegisterKey = Nothing,
                                            .AcademicYear = AcademicYearViewModel.AcademicYear}

                ' Guid.Empty means no room, leaving VenueRoom at the model's default.
                If VenueRoom <> Guid.Empty Then d1.VenueRoom = VenueRoom
                If ActivityPlanViewModel.LinkedToTerms = True Then d1.AcademicYearTerm = CurrentTerm.AcademicYearTerm
                ' Each entry is handed to a DiaryViewModel built on the plan's parent
                ' DiaryViewModelCollection.
                Dim d1Vm = New DiaryViewModel(ActivityPlanViewModel.ParentCollection.DiaryViewModelCollection, True, d1, Nothing, False)

                If TeacherList IsNot Nothing AndAlso TeacherList.Count > 0 Then
                    For Each tch In TeacherList
                        ' Teacher entries copy the venue entry's session number, time and place,
                        ' but each is owned by its teacher's key and uses contact category 32
                        ' instead of the ContactCategory argument.
                        Dim d2 As New DiaryModel With {.DiaryID = Guid.NewGuid(),
                                            .Owner = tch.Key,
                                            .Subject = ActivityPlanViewModel.ActivityPlanDsc,
                                            .Location = VenueName,
                                            .SubLocation = RoomDsc,
                                            .Description = ActivityPlanViewModel.ActivityPlanDsc & " at " & ActivityPlanViewModel.VenueID_ContactName,
                                            .ActivityPlanYear = ActivityPlanYearViewModel.ActivityPlanYear,
                                            .SessionNo = SessionNo,
                                            .DiaryEntryType = "S",
                                            .ContactCategory = 32,
                                            .Duration = Duration,
                                            .StartDateTime = DiaryDate,
                                            .TaskResult = Nothing,
                                            .AllDayEvent = False,
                                            .Reminder = False,
                                            .ReminderMinutesBeforeStart = 0,
                                            .RegisterKey = Nothing,
                                            .AcademicYear = AcademicYearViewModel.AcademicYear}

                        If VenueRoom <> Guid.Empty Then d2.VenueRoom = VenueRoom
                        If ActivityPlanViewModel.LinkedToTerms = True Then d2.AcademicYearTerm = CurrentTerm.AcademicYearTerm
                        Dim d2Vm = New DiaryViewModel(ActivityPlanViewModel.ParentCollection.DiaryViewModelCollection, True, d2, Nothing, False)
                    Next
                End If

                ssCounter += 1
                SessionNo += 1
                ' The next session starts from this session's date plus one Frequency step, and
                ' the holiday and availability checks then run again on that new date.
                DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
            End While

        Next

        Return xServerReply
    End Function

    ''' <summary>
    ''' Maps a frequency code to a step: "D" and "T" add one day, "M" one calendar month, and "W",
    ''' "B" and any other code add seven days. AddMonths clamps to the month end, so 31 January
    ''' becomes the last day of February, and the months after that stay on that earlier day of the
    ''' month.
    ''' </summary>
    Private Function GetNextDateTime(OrgDateTime As DateTime, Frequency As String) As DateTime

        Dim xDate As DateTime = OrgDateTime

        Select Case Frequency
            Case "D"
                xDate = xDate.AddDays(1)
            Case "W"
                xDate = xDate.AddDays(7)
            Case "B"
                xDate = xDate.AddDays(7)
            Case "M"
                xDate = xDate.AddMonths(1)
            Case "T"
                xDate = xDate.AddDays(1)
            Case Else
                xDate = xDate.AddDays(7)
        End Select

        Return xDate
    End Function

    Private Function isDateTimeAvailable(DiaryDate As DateTime, UnAvailableList As List(Of UnAvailable)) As Boolean
        Return True
    End Function

    Private Function isBankHoliday(DiaryDate As DateTime) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Holds a period as a date range, one flag per weekday and a time-of-day range; lists of these
    ''' go to isDateTimeAvailable for the venue and for each teacher.
    ''' </summary>
    Public Class UnAvailable
        Public Property FromDate As DateTime
        Public Property ToDate As DateTime
        Public Property Sunday As Boolean
        Public Property Monday As Boolean
        Public Property TuesDay As Boolean
        Public Property Wednesday As Boolean
        Public Property Thursday As Boolean
        Public Property Friday As Boolean
        Public Property Saturday As Boolean

        Public Property FromTime As DateTime
        Public Property ToTime As DateTime
    End Class
End Class
