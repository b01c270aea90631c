Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class StudyWB
    Inherits ImportModelBase

    Public RoomDsc As String

    ''' <summary>
    ''' Builds diary entries for each teacher and session. It returns a reply with an error set when
    ''' the session counts do not fit the term setup, and an empty reply otherwise.
    ''' </summary>
    Private Function CreateSchedule(ActivityPlanViewModel As ActivityPlanViewModel, ActivityPlanYearViewModel As ActivityPlanYearViewModel, AcademicYearViewModel As AcademicYearViewModel, ContactCategory As Integer, DayNo As Integer, StartTime As Date, Duration As Integer, VenueRoom As Guid, VenueName As String, RoomDsc As String, NoOfSessionList As List(Of Integer), TeacherList As Dictionary(Of Guid, List(Of UnAvailable)), VenueUnavailableList As List(Of UnAvailable)) As ServerReplyContext
        Dim retvar As New ServerReplyContext
        If ActivityPlanViewModel.LinkedToTerms Then
            If AcademicYearViewModel.AcademicYearTermViewModelCollection Is Nothing OrElse AcademicYearViewModel.AcademicYearTermViewModelCollection.VmFilteredList.Count = 0 Then
                retvar.SetError(XperiosLanguage.GetLanguageString("CreateSchedule_Label", "Create Schedule"), XperiosLanguage.GetLanguageString("CSNoTermInfo_Label", "Schedule Linked to Terms but no Term information supplied"), "")
                Return retvar
            End If
            ' When linked to terms, there is one session count per term, taken in term order.
            ' Terms must be numbered 1 to n to match.
            If NoOfSessionList Is Nothing OrElse NoOfSessionList.Count <> AcademicYearViewModel.AcademicYearTermViewModelCollection.VmFilteredList.Count Then
                retvar.SetError(XperiosLanguage.GetLanguageString("CreateSchedule_Label", "Create Schedule"), XperiosLanguage.GetLanguageString("CSSessionsNumberError_Label", "Schedule Linked to Terms but number of session items does not match number of terms"), "")
                Return retvar
            End If
        Else
            ' When not linked to terms, exactly one count covers the whole academic year.
            If NoOfSessionList Is Nothing OrElse NoOfSessionList.Count <> 1 Then
                retvar.SetError(XperiosLanguage.GetLanguageString("CreateSchedule_Label", "Create Schedule"), XperiosLanguage.GetLanguageString("CSNotLinkedTerms_Labels", "Schedule not Linked to Terms and session items is not supplied or more than one supplied"), "")
                Return retvar
            End If
        End If

        Dim TermCount As Integer = 0
        ' SessionCount runs across all terms, while SessionNo restarts in each term. For counts
        ' [10, 12], diary sessions are numbered 1 to 22.
        Dim SessionCount As Integer = 1
        For Each TermSessions In NoOfSessionList
            TermCount = TermCount + 1
            Dim SessionNo As Integer = 1

            Dim DiaryDate As Date = If(ActivityPlanViewModel.LinkedToTerms, AcademicYearViewModel.AcademicYearTermViewModelCollection.VmFilteredList.Where(Function(x) x.TermNo = TermCount).FirstOrDefault.DefaultFirstSession.Date, AcademicYearViewModel.DefaultFirstSession.Date)

            If DayNo <> -1 Then
                ' Moves forward to the first DayNo weekday on or after the start date, with Sunday
                ' as 0. For a Friday (5) and DayNo 1, 1 - 5 = -4, so 3 days are added to reach
                ' Monday. DayNo -1 keeps the start date.
                DiaryDate = If((DayNo - DiaryDate.DayOfWeek) < 0, DiaryDate.AddDays(DayNo - DiaryDate.DayOfWeek + 7), DiaryDate.AddDays(DayNo - DiaryDate.DayOfWeek)) 'Find correct Day
            End If

            ' An unset StartTime leaves the session at midnight. Seconds are ignored.
            If StartTime <> Nothing Then
                DiaryDate = DiaryDate.AddHours(StartTime.Hour).AddMinutes(StartTime.Minute)
            End If

            ' A term count of zero schedules nothing for that term.
            While SessionNo <= TermSessions
                'Find corret Date First
                If Not ActivityPlanViewModel.IgnoreBankHolidays Then
                    While isBankHoliday(DiaryDate)
                        DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
                    End While
                End If

                While Not isDateTimeAvailable(DiaryDate, VenueUnavailableList)
                    DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
                End While

                'Find at least one datetime when all teachers are available if teacher is defined for activity
                If Not TeacherList Is Nothing AndAlso TeacherList.Count > 0 Then
                    ' A date is only accepted when every teacher is free. One clash moves the
                    ' session on for all of them.
                    While True
                        Dim foundOne As Boolean = True
                        For Each TeacherItem In TeacherList
                            If Not isDateTimeAvailable(DiaryDate, TeacherItem.Value) Then
                                foundOne = False
                                Exit For
                            End If
                        Next
                        If foundOne Then
                            Exit While
                        End If
                        DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
                    End While
                End If



                ' Once a session falls after the academic year end, the outer For is exited. The
                ' remaining sessions and terms are not scheduled.
                If DiaryDate <= CoreFunctions.AcademicYearEnds(AcademicYearViewModel.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth) Then
                    'Venue and chedule is created back in the methiod calling this method.

                    If Not TeacherList Is Nothing AndAlso TeacherList.Count > 0 Then
                        For Each Teacher In TeacherList
                            ' Each teacher gets their own entry with the same session number and
                            ' start time.
                            Dim model As New DiaryModel With {.DiaryID = Guid.NewGuid, .Owner = Teacher.Key, .Subject = ActivityPlanViewModel.ActivityPlanDsc, .Location = "", .SubLocation = RoomDsc, .Description = ActivityPlanViewModel.ActivityPlanDsc + " at " + ActivityPlanViewModel.VenueID_ContactName, .ActivityPlanYear = ActivityPlanYearViewModel.ActivityPlanYear, .SessionNo = SessionCount, .DiaryEntryType = "S", .ContactCategory = 32, .Duration = Duration, .StartDateTime = DiaryDate, .TaskResult = Nothing, .AllDayEvent = False, .Reminder = False, .ReminderMinutesBeforeStart = 0, .RegisterKey = Nothing}
                            ' Guid.Empty means no room, so VenueRoom is left unset.
                            If VenueRoom <> Guid.Empty Then
                                model.VenueRoom = VenueRoom
                            End If

                            Dim diaryEntry As New DiaryViewModel(ActivityPlanViewModel.ParentCollection.DiaryViewModelCollection, True, model, Nothing, False)
                        Next
                    End If

                    SessionNo = SessionNo + 1
                    SessionCount = SessionCount + 1
                    ' The next session is found by stepping from this one, so skipped dates push
                    ' every later session back.
                    DiaryDate = GetNextDateTime(DiaryDate, ActivityPlanYearViewModel.Frequency)
                Else
                    Exit For
                End If


            End While


        Next
        Return retvar
    End Function

    ''' <summary>
    ''' Unknown frequency codes step one week. AddMonths clamps to the month end, so 31 Jan goes to
    ''' 28 or 29 Feb, and later months then stay on that day.
    ''' </summary>
    Private Function GetNextDateTime(OrgDateTime As Date, Frequency As String) As Date
        Dim NewDateTime As Date = OrgDateTime
        Select Case Frequency
            Case "D" 'Daily
                NewDateTime = NewDateTime.AddDays(1)
            Case "W" 'Weekly
                NewDateTime = NewDateTime.AddDays(7)
            Case "B" 'Biweekly
                NewDateTime = NewDateTime.AddDays(7)
            Case "M" 'Monthly
                NewDateTime = NewDateTime.AddMonths(1)
            Case "T" 'Term
                NewDateTime = NewDateTime.AddDays(1)
            Case Else
                NewDateTime = NewDateTime.AddDays(7)
        End Select
        Return NewDateTime
    End Function
    Private Function isDateTimeAvailable(DiaryDate As Date, UnAvailableList As List(Of UnAvailable)) As Boolean
        Dim retvar As Boolean = True
        Return retvar
    End Function

    Private Function isBankHoliday(DiaryDate As Date) As Boolean
        Dim retvar As Boolean = False
        Return retvar

    End Function

    Public Class UnAvailable
        Public Property FromDate As Date
        Public Property ToDate As Date
        Public Property Sunday As Boolean
        Public Property Monday As Boolean
        Public Property TuesDay As Boolean
        Public Property Wednesday As Boolean
        Public Property Thursday As Boolean
        Public Property Friday As Boolean
        Public Property Saturday As Boolean
        Public Property FromTime As Date
        Public Property ToTime As Date
    End Class

End Class
