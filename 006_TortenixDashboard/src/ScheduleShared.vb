Imports Tortenix.DataObject.Models

Public Class ScheduleShared

    ''' <summary>
    ''' Checks to see if StartDate is in a period for the Provision
    ''' Period as stored on 1st Dec. Note it is possible to have 2 Periods
    ''' at anytime. Each Period consists of a From Date and a To Date.)
    ''' </summary>
    Private Function CheckProvisionPeriods(ByVal StartDate As Date, tblProvision As tblProvision, tblProvisionPeriod As tblProvisionPeriod)
        With tblProvisionPeriod
            ' With only one break date set, the break is ignored and the whole From to To
            ' range counts.
            If Not .BreakFromDate Is Nothing AndAlso Not .BreakToDate Is Nothing Then

                ' From and To are inclusive and the break days are excluded inclusively. With
                ' From 1, To 30 and a break on days 10 to 15, days 1 to 9 and 16 to 30 pass.
                If ((StartDate.Date >= CDate(.FromDate) AndAlso StartDate.Date < .BreakFromDate)) OrElse (StartDate.Date > .BreakToDate AndAlso StartDate.Date <= CDate(.ToDate)) Then
                    Return True
                End If
            Else
                If (StartDate.Date >= CDate(.FromDate) AndAlso StartDate.Date <= CDate(.ToDate)) Then
                    Return True
                End If
            End If
        End With

        Return False

    End Function

    ''' <summary>
    ''' Returns True if not in any tblCalenderExcludeDate records that conflict
    ''' </summary>
    Private Function CheckNonWorkingTime(ContactId As Guid?, GroupID As Guid?, ProvisionType As Guid, Teachers As List(Of Guid), ByVal StartDateTime As Date, tblCalendarExcludeDateList As List(Of tblCalendarExcludeDate)) As Boolean
        ' Each check compares only FromDate with the candidate's date, so a record excludes
        ' just the day it starts on, whatever the time of day.
        If tblCalendarExcludeDateList.Where(Function(O) O.IsGlobal And O.FromDate = StartDateTime.Date).Any Then
            Return False
        End If

        If tblCalendarExcludeDateList.Where(Function(O) ((O.ProvisionType IsNot Nothing AndAlso O.ProvisionType = ProvisionType) And O.FromDate = StartDateTime.Date)).Any Then
            Return False
        End If

        ' Teacher exclusions are looked at only when a ContactId is given.
        If ContactId IsNot Nothing Then
            If tblCalendarExcludeDateList.Where(Function(O) O.ContactID IsNot Nothing AndAlso Teachers.Contains(O.ContactID) AndAlso O.FromDate = StartDateTime.Date).Any Then
                Return False
            End If


            If tblCalendarExcludeDateList.Where(Function(O) ((O.ContactID IsNot Nothing AndAlso O.ContactID = ContactId) And O.FromDate = StartDateTime.Date)).Any Then
                Return False
            End If
        End If

        If GroupID IsNot Nothing Then
            If tblCalendarExcludeDateList.Where(Function(O) ((O.GroupID IsNot Nothing AndAlso O.GroupID = GroupID) And O.FromDate = StartDateTime.Date)).Any Then
                Return False
            End If
        End If

        ' True means no exclusion falls on that day.
        Return True
    End Function


    ''' <summary>
    ''' Searches forward from the provided StartDate for a date when a Schedule Variation can be placed.
    ''' It uses the prefix of "D", "W", "B", "M" or "C" for the ScheduleVariation Frequency.
    ''' These represent Daily, Weekly, Bi-Weekly, Monthly and "Cancelled". Any other value
    ''' for the Frequency will be returned as {empty}. 
    ''' This function also checks the SchedulingPeriods on the provision. A Provision
    ''' can have 2 non-continuous Periods. Each Period consists of a From Date, a 
    ''' To Date and an optional BreakFrom Date / BreakTo Date range (both in the range 
    ''' of From Date - To Date (inclusive).
    ''' A BreakFrom and BreakTo date range contains a class that has stopped meeting
    ''' – typically this happens at a school where the class will be suspended around
    ''' Christmas and Easter, for example.
    ''' The function will also check the tblCalendarExcludeDate list and skip over those
    ''' days in synchronisation with the variation frequency.
    ''' </summary>
    Public Function GetNextAvailableSlotForSchedule(ByVal frequencylength As Integer, ByRef StartDate As Date, tblSchedule As tblSchedule, tblCalendarExcludeDateList As List(Of tblCalendarExcludeDate), tblProvisionType As tblProvisionType, ByVal forward As Boolean) As Boolean
        ' These teacher IDs are matched against teacher exclusions.
        Dim TeacherIDList As List(Of Guid) = tblSchedule.tblTeacherContractLineDetails.Select(Function(O) O.TeacherId).ToList
        Dim SearchFrequencyLength As Integer = frequencylength
        Dim tblProvision As tblProvision = tblSchedule.tblProvision
        ' Single throws unless exactly one period of the provision type matches the
        ' provision's period.
        Dim tblProvisionPeriod As tblProvisionPeriod = tblProvisionType.tblProvisionPeriods.Where(Function(O) O.ProvisionPeriod = tblProvision.ProvisionPeriod).Single
        Dim SlotFound As Boolean = False

        ' Search for start point - FirstLessonDay and FirstLessonTime should be set. If not, booking is out of sync but start at
        ' the beginning (StartDate of Provision) and keep searching until a free slot found.


        While Not SlotFound

            ' The candidate counts as free until a check fails, so the loop ends only on a
            ' date that passed both checks.
            SlotFound = True

            ' The fortnightly break handling needs both break dates. With only one of them the
            ' step stays 14.
            If SearchFrequencyLength = 14 AndAlso Not tblProvisionPeriod.BreakFromDate Is Nothing AndAlso Not tblProvisionPeriod.BreakToDate Is Nothing Then
                With tblProvisionPeriod
                    If StartDate.Date >= .BreakFromDate AndAlso StartDate.Date <= .BreakToDate Then
                        ' Inside the break the search falls back to weekly steps, and that
                        ' step is kept for the rest of this search.
                        SearchFrequencyLength = 7
                    ElseIf (StartDate.Date.AddDays(-7) >= .BreakFromDate AndAlso StartDate.Date.AddDays(-7) <= .BreakToDate) Then
                        ' The first candidate within a week after the break is pushed one more
                        ' week. Break on days 10 to 20 and candidate on day 24: day 17 is in
                        ' the break, so the candidate moves to day 31.
                        StartDate = StartDate.AddDays(7)
                    End If
                End With
            End If

            ' Both checks run on the candidate after any break shift above.
            If CheckNonWorkingTime(tblProvision.tblActivityPlan.VenueContactID, tblProvision.tblActivityPlan.GroupID, tblProvisionType.ProvisionType, TeacherIDList, StartDate, tblCalendarExcludeDateList) = False OrElse CheckProvisionPeriods(StartDate, tblProvision, tblProvisionPeriod) = False Then
                ' Move variation on and try again
                If SearchFrequencyLength = 0 Then
                    ' A step of 0 means monthly.
                    StartDate = StartDate.AddMonths(1)
                Else
                    If forward = True Then
                        StartDate = StartDate.AddDays(SearchFrequencyLength)
                    Else
                        StartDate = StartDate.AddDays(-SearchFrequencyLength)
                    End If
                End If
                SlotFound = False
            End If

            ' Check if start date > provision end date
            If Not tblSchedule.tblProvision.tblActivityPlan.EndDate Is Nothing Then
                ' These end checks also apply to a free date. A free slot past either end date
                ' still returns False, with StartDate left on that date.
                If StartDate.Date > tblSchedule.tblProvision.tblActivityPlan.EndDate Then
                    Return False
                End If
            End If

            ' Check if start date > provision max end date
            If StartDate.Date > tblProvision.EndDate Then
                Return False
            End If

        End While
        Return True
    End Function

    Public Sub RediariseActivityPlanPupils(tblActivityPlan As tblActivityPlan, tblDiaryVenueList As List(Of tblDiaryVenue), tblPupilTuitionList As List(Of tblPupilTuition))
        ' This event only fires when the autodiarise button is clicked in the schedule pane of the Activity Plan 7.2
        If tblActivityPlan.AutoDiarise Then
            ' Only pupil attendance is refreshed here; session dates and numbers are not
            ' changed.
            For Each tblProvision In tblActivityPlan.tblProvisions.OrderBy(Function(O) O.StartDate).ToList
                With tblProvision
                    For Each tblSchedule In .tblSchedules.OrderBy(Function(O) O.CreateDateTime).ToList

                        CreateOrAmendPupilDetail(tblSchedule, tblDiaryVenueList, tblPupilTuitionList)

                    Next
                End With
            Next
        End If
    End Sub
#Disable Warning IDE1006 ' Naming Styles
    Private Sub CreateOrAmendPupilDetail(tblSchedule As tblSchedule, tblDiaryVenueList As List(Of tblDiaryVenue), tblPupilTuitionList As List(Of tblPupilTuition))
#Enable Warning IDE1006 ' Naming Styles
        Dim tblActivityPlan As tblActivityPlan = tblSchedule.tblProvision.tblActivityPlan
        ' Only tuitions not marked deleted and details for this activity plan count, both for
        ' adding attendances and for deciding removals below.
        Dim tblPupilTuitionDetails As List(Of tblPupilTuitionDetail) = tblPupilTuitionList.Where(Function(O) Not O.ChangeTracker.State = ObjectState.Deleted).SelectMany(Function(O) O.tblPupilTuitionDetails).Where(Function(O) O.ActivityPlan = tblActivityPlan.ActivityPlan).ToList

        ' Now check each provision has a pupil record attached to it if its StartDateTime is within the tblPupilTuitionDetail Start and End Dates
        For Each tblDiaryVenue As tblDiaryVenue In tblDiaryVenueList.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted AndAlso O.Schedule = tblSchedule.Schedule).ToList

            ' EndDate is exclusive and a missing EndDate means open-ended. A detail ending
            ' exactly at the session start does not get the session.
            For Each tblPupilTuitionDetail In tblPupilTuitionDetails.Where(Function(O) O.StartDate <= tblDiaryVenue.StartDateTime AndAlso If(O.EndDate IsNot Nothing, O.EndDate > tblDiaryVenue.StartDateTime, True)).ToList

                If tblPupilTuitionDetail.tblPupilProvisions.Any(Function(O) O.Provision = tblSchedule.Provision) Then
                    Dim tblPupilProvision As tblPupilProvision = tblPupilTuitionDetail.tblPupilProvisions.Where(Function(O) O.Provision = tblSchedule.Provision).FirstOrDefault

                    ' A venue whose attendance collection is Nothing gets no new attendance.
                    If Not tblDiaryVenue.tblPupilAttendances Is Nothing Then
                        Dim tblPupilAttendance As tblPupilAttendance = tblDiaryVenue.tblPupilAttendances.Where(Function(O) O.PupilTuitionDetail = tblPupilTuitionDetail.PupilTuitionDetail).FirstOrDefault ' Find the existing tblPupilAttendance record
                        ' An existing attendance only has Duration refreshed; its Offset and
                        ' Org values stay as they are.
                        If tblPupilAttendance Is Nothing Then
                            ' create a new tblPupilAttendance record for this provision record
                            tblPupilAttendance = New tblPupilAttendance
                            tblPupilAttendance.DiaryVenueId = tblDiaryVenue.DiaryVenueId
                            ' A new attendance takes Duration and Offset into both the live
                            ' and the Org fields.
                            tblPupilAttendance.Duration = tblPupilProvision.Duration
                            tblPupilAttendance.OrgDuration = tblPupilProvision.Duration
                            tblPupilAttendance.Offset = tblPupilProvision.Offset
                            tblPupilAttendance.OrgOffset = tblPupilProvision.Offset
                            tblPupilAttendance.PupilTuitionDetail = tblPupilTuitionDetail.PupilTuitionDetail
                            tblDiaryVenue.tblPupilAttendances.Add(tblPupilAttendance)
                        Else
                            ' Amend existing tblPupilAttendance record
                            tblPupilAttendance.Duration = tblPupilProvision.Duration
                        End If

                    End If
                End If
            Next

            ' Now get a list of children who no longer are linked to this tblDiaryVenue record
            Dim tblPupilAttendanceDeleteGUIDList = New List(Of Guid)

            For Each tblPupilAttendance In tblDiaryVenue.tblPupilAttendances

                Dim tblPupilTuitionDetail1 = tblPupilTuitionDetails.Where(Function(O) O.PupilTuitionDetail = tblPupilAttendance.PupilTuitionDetail).FirstOrDefault

                ' Attendances whose detail is not in the list above are left untouched. That
                ' covers details of another plan and details of a deleted tuition.
                If Not tblPupilTuitionDetail1 Is Nothing Then

                    Dim tblPupilTuitionDetailDelete = tblPupilTuitionDetails.Where(Function(O) O.PupilTuitionDetail = tblPupilAttendance.PupilTuitionDetail AndAlso O.StartDate <= tblDiaryVenue.StartDateTime AndAlso If(O.EndDate IsNot Nothing, O.EndDate > tblDiaryVenue.StartDateTime, True)).FirstOrDefault

                    If tblPupilTuitionDetailDelete Is Nothing Then
                        ' Removal depends only on the date range of the detail.
                        tblPupilAttendanceDeleteGUIDList.Add(tblPupilAttendance.PupilAttendance)
                    End If

                End If

            Next
            ' These children are no longer attending this tblDiaryVenue record
            For Each tblPupilAttendanceGUID As Guid In tblPupilAttendanceDeleteGUIDList
                ' Single expects each PupilAttendance id once in the collection.
                tblDiaryVenue.tblPupilAttendances.Where(Function(O) O.PupilAttendance = tblPupilAttendanceGUID).Single.MarkAsDeleted()
            Next

        Next

    End Sub

    ''' <summary>
    ''' First remove all the ScheduleVariation Diary Venues
    ''' then generate the required number of ScheduleVariation Diary Venue. 
    ''' The NoOfSessions parameter either contains all the sessions
    '''or the higher of (number of sessions on a variation + extra sessions 
    ''' required. If extra sessions required but the number is less than the 
    ''' number of sessions on the the provision then the provision maxsessions 
    ''' is used as the NoOfSessionsToDiarise
    ''' Ref 1
    ''' </summary>
    Public Sub DiariseSchedule(tblScheduleFirstVariation As tblSchedule, tblCalendarExcludeDateList As List(Of tblCalendarExcludeDate), tblProvisionType As tblProvisionType, tblDiaryVenueList As List(Of tblDiaryVenue), tblPupilTuitionList As List(Of tblPupilTuition), UseProvisionMaxSessions As Boolean)
        'Ref 1
        'NoOfSessionsToDiarise: This parameter represents the number of sessions that the schedule variation requires. This is persisted on the provision once
        'the scheduler button is clicked and is a minimum figure to diarise from. Calculated for the first variation with a CreateDateTime less than the CreateDateTime for the variation being amended.
        ' 3. Retrieve the next variation and determine whether it and subsequent variations have extra sessions which should also be subtracted from the schedule variation BaseSessionNo.
        ' 4. Start to diarise from the schedule BaseSessionNo plus a scheduleBaseNoOffset
        ' 5. If there are extra sessions on the variation then use the provision.MaxSessions to determine the upper limit on the number of sessions to diarise from.

        Dim tblProvision = tblScheduleFirstVariation.tblProvision
        Dim tblActivityPlan As tblActivityPlan = tblProvision.tblActivityPlan
        Dim ScheduleBaseNoOffset As Integer = 0
        Dim NoOfSessionsToDiarise As Integer = 0
        Dim tblScheduleListSorted As List(Of tblSchedule) = tblProvision.tblSchedules.OrderBy(Function(O) O.CreateDateTime).ToList
#Disable Warning IDE1005 ' Delegate subtraction has unintended consequences
        For Each tblSchedule In tblScheduleListSorted
#Enable Warning IDE1005 ' Delegate subtraction has unintended consequences
            ' Earlier schedules are left as they are and only contribute to the numbering
            ' offset.
            If tblSchedule.CreateDateTime >= tblScheduleFirstVariation.CreateDateTime Then
                ' amend records from this Schedule Variation onwards
                NoOfSessionsToDiarise = tblSchedule.NoOfSessions
                ' If last variation and extra sessions selected then use provision's Maxsessions for the
                ' number of sessions to diarise
                If tblSchedule Is tblScheduleListSorted(tblScheduleListSorted.Count - 1) Then
                    ' Only the last schedule can take the provision's MaxSessions. A
                    ' MaxSessions of 0, or a negative value other than -1, keeps the
                    ' schedule's own NoOfSessions.
                    If UseProvisionMaxSessions = True Then
                        ' Past MaxSessions end date
                        If tblProvision.MaxSessions = -1 Then
                            ' This is only a ceiling; diarising actually stops when the slot
                            ' search passes the end dates.
                            NoOfSessionsToDiarise = 10000
                        ElseIf tblProvision.MaxSessions > 0 Then
                            NoOfSessionsToDiarise = tblProvision.MaxSessions
                        End If

                    End If
                End If

                Dim ScheduleVariationBaseDate As Date
                Dim ScheduleVariationFrequencyLength As Integer = 0


                Select Case tblActivityPlan.Frequency
                    Case "D", "T"
                        ScheduleVariationBaseDate = tblSchedule.CreateDateTime.Date
                        ScheduleVariationFrequencyLength = 1
                    Case "W"
                        ' DayOfWeek counts Sunday as 0, so this steps back to the Sunday of
                        ' the creation week. A Wednesday steps back 3 days.
                        ScheduleVariationBaseDate = tblSchedule.CreateDateTime.AddDays(-CInt(tblSchedule.CreateDateTime.DayOfWeek)).Date
                        ScheduleVariationFrequencyLength = 7
                    Case "B"
                        ScheduleVariationBaseDate = tblSchedule.CreateDateTime.AddDays(-CInt(tblSchedule.CreateDateTime.DayOfWeek)).Date
                        ScheduleVariationFrequencyLength = 14
                    ' Any other frequency code gets a step of 0, which the slot search and the
                    ' date stepping treat as one month.
                    Case Else
                        ScheduleVariationBaseDate = tblSchedule.CreateDateTime.AddDays(-CInt(tblSchedule.CreateDateTime.DayOfWeek)).Date
                        ScheduleVariationFrequencyLength = 0
                End Select

                DiariseScheduleVariation(ScheduleVariationBaseDate, ScheduleVariationFrequencyLength, ScheduleBaseNoOffset, NoOfSessionsToDiarise, tblSchedule, tblCalendarExcludeDateList, tblProvisionType, tblDiaryVenueList, tblPupilTuitionList)

            End If
            ' The offset grows by every schedule in creation order, including ones before the
            ' first variation that are not rediarised. With schedules of 10, 8 and 12 sessions
            ' and the second as the first variation, the second is numbered 11 to 18 and the
            ' third 19 to 30.
            ScheduleBaseNoOffset += tblSchedule.NoOfSessions
        Next

        ' Need to recalculate MakeUp SessionNo's as they may have dropped down
        Dim tblDiaryVenueListSorted = tblDiaryVenueList.Where(Function(O) tblProvision.tblSchedules.Any(Function(X) X.Schedule = O.Schedule) AndAlso Not O.ChangeTracker.State = ObjectState.Deleted).ToList
        Dim SessionNo As Integer = 0
        ' Get highest SessionNo from the non make-up sessions
        If tblDiaryVenueListSorted.Where(Function(O) O.ExtraSession = False).Count > 0 Then
            ' Make-up numbering continues after the highest regular SessionNo across all live
            ' sessions of every schedule of the provision. It starts from 0 when there are
            ' none.
            SessionNo = tblDiaryVenueListSorted.Where(Function(O) O.ExtraSession = False).Max(Function(O) O.SessionNo)
        End If
        ' Reset make-up SessionNo's
        For Each tblDiaryVenue In tblDiaryVenueListSorted.Where(Function(O) O.ExtraSession = True).OrderBy(Function(O) O.StartDateTime).ToList
            ' Make-up sessions are numbered in start order. With a highest regular session of
            ' 30, two make-ups become 31 and 32.
            SessionNo += 1
            tblDiaryVenue.SessionNo = SessionNo
        Next


    End Sub

    ''' <summary>
    ''' Calculate the Start Date for the first variation (0 if FrequencyLength = 0 means first visit of month, not of quarter, in a Monthly Provision)
    ''' Calculate the Start Date for subsequent variations and calculate the list of sessions and times for each variation within the provision.
    ''' Create future sessions and times for a variation based on a provision frequency. 
    ''' Calculate all the varitions even past the provision end date. 
    ''' This is necessary to keep a master list of calculated variations and compare them
    ''' with actual variation times in tblDiaryVenue. Any deviations in tblDiaryVenue would
    ''' show in this future list. Any variations past the end date are deleted. Needed if provision tenancy reduced.
    ''' </summary>
    Public Sub DiariseScheduleVariation(ScheduleVariationBaseDate As Date, FrequencyLength As Integer, BaseSessionNo As Integer, NoOfSessionsToDiarise As Integer, tblSchedule As tblSchedule, tblCalendarExcludeDateList As List(Of tblCalendarExcludeDate), tblProvisionType As tblProvisionType, tblDiaryVenueList As List(Of tblDiaryVenue), tblPupilTuitionList As List(Of tblPupilTuition))
        ' Go through each ScheduleVariation and create subsequent provision dates at correct frequency (based on compensating diary if there is one for that variation).
        Dim tblProvision = tblSchedule.tblProvision
        Dim tblActivityPlan As tblActivityPlan = tblProvision.tblActivityPlan

        ' Calculates the First Lesson DateTime
        Dim tblScheduleFirstLessonDate As Date = ScheduleVariationBaseDate
        ' If Sessions frequency = Variations Frequency (monthly) there is only 1 session that month so first session with the variation

        ' Added tests for Monthly variation in the GetNextAvailableSchedule -> Exculde and -> Period tests as well as here 
        If FrequencyLength <> 1 Then
            'add a number of days to the start wo we get to the correct day for the session
            If tblSchedule.FirstLessonDay <> 0 Then
                ' Count up to 24 as session start after midnight would be starting from the same week
                ' Should no longer happen but checks anyway
                tblScheduleFirstLessonDate = tblScheduleFirstLessonDate.AddDays(CInt(tblSchedule.FirstLessonDay) - 1)
            End If
        End If

        ' Diarise is run after Duration and Offset is changed on a Provision. To ensure the Start Time
        ' is calculated off the correct Duration and Offset for the First Schedule we always calculate the 
        ' Start Date at least once
        If tblScheduleFirstLessonDate < CDate(tblSchedule.CreateDateTime) Then
            ' The base date is the creation date for D and T, otherwise the Sunday of the
            ' creation week, and FirstLessonDay counts from 1 on that Sunday. The candidate is
            ' still at midnight here, so a lesson on the creation day itself is pushed a week
            ' unless the schedule was created exactly at midnight. Example: created Wednesday
            ' 10:00 with FirstLessonDay 2 gives that week's Monday, which moves to the
            ' following Monday. One push of 7 days is enough because the candidate never
            ' leaves the creation week.
            tblScheduleFirstLessonDate = tblScheduleFirstLessonDate.AddDays(7)
        End If

        ' The time is added only after the check above, and only its hours and minutes are
        ' used.
        If tblSchedule.FirstLessonTime IsNot Nothing Then
            ' Don't keep old dates and times - can change if we change Days on the ScheduleVariation.
            tblScheduleFirstLessonDate = tblScheduleFirstLessonDate.AddHours(tblSchedule.FirstLessonTime.Value.Hour).AddMinutes(tblSchedule.FirstLessonTime.Value.Minute)
        End If

        ' First delete any diarised sessions after the first lesson date (except MakeUp lessons
        ' This needs to be done for all frequencys (including Cancelled)
        ' First calculate how many non-cancelled lessons there currently are
        Dim SessionCount As Integer = 0
        Dim LessonCount As Integer = 0

        ' Make-up rows follow their session because of the SessionMakeUpNo ordering.
        ' ExtraSession rows are not touched here; DiariseSchedule renumbers them.
        Dim tblDiaryVenueListSorted As List(Of tblDiaryVenue) = tblDiaryVenueList.Where(Function(O) O.Schedule = tblSchedule.Schedule AndAlso O.ChangeTracker.State <> ObjectState.Deleted AndAlso O.ExtraSession = False).OrderBy(Function(O) O.SessionNo).ThenBy(Function(O) O.SessionMakeUpNo).ToList
        ' With zero sessions requested, LessonCount stays 0 and every regular row of this
        ' schedule is removed below.
        If NoOfSessionsToDiarise > 0 Then
            For Each tblDiaryVenue In tblDiaryVenueListSorted
                ' Should be next non-cancelled Session on tblSchedule before moving forward a week. This is checked in the GetNextAvailableSlot function
                If GetNextAvailableSlotForSchedule(FrequencyLength, tblScheduleFirstLessonDate, tblSchedule, tblCalendarExcludeDateList, tblProvisionType, True) = False Then
                    Exit For
                End If
                ' LessonCount covers every row kept, make-up rows included. Rows from this
                ' index on are removed below.
                LessonCount += 1

                ' Rows with a non-zero SessionMakeUpNo still use a slot search and count in
                ' LessonCount, but they keep their number, dates and room and do not advance
                ' the date. The next regular row is then checked against the same slot.
                If tblDiaryVenue.SessionMakeUpNo = 0 Then
                    SessionCount += 1
                    ' BaseSessionNo 10 and the third regular row give session 13.
                    Dim Sessionno As Integer = BaseSessionNo + SessionCount
                    ' Don't overwrite Sessions that are jumping ahead if a Session is Delayed and the dates need to be changed.
                    If tblDiaryVenue.SessionNo <> Sessionno Then tblDiaryVenue.SessionNo = Sessionno
                    ' Org fields hold the calculated value and the live fields hold the value
                    ' in use. A live value is overwritten only while it still equals its Org
                    ' value, so a session moved by hand keeps its time while its Org value
                    ' follows the recalculation.
                    If tblDiaryVenue.OrgStartDateTime <> tblScheduleFirstLessonDate Then
                        If tblDiaryVenue.OrgStartDateTime = tblDiaryVenue.StartDateTime Then
                            tblDiaryVenue.StartDateTime = tblScheduleFirstLessonDate
                        End If
                        tblDiaryVenue.OrgStartDateTime = tblScheduleFirstLessonDate
                    End If
                    If tblDiaryVenue.OrgDuration <> tblSchedule.Duration Then
                        If tblDiaryVenue.OrgDuration = tblDiaryVenue.Duration Then
                            tblDiaryVenue.Duration = tblSchedule.Duration
                        End If
                        tblDiaryVenue.OrgDuration = tblSchedule.Duration
                    End If
                    ' The extra test covers both rooms being Nothing.
                    If Not tblDiaryVenue.OrgVenueRoom.Equals(tblProvision.VenueRoom) Then
                        If tblDiaryVenue.OrgVenueRoom.Equals(tblDiaryVenue.VenueRoom) OrElse (tblDiaryVenue.OrgVenueRoom Is Nothing AndAlso tblDiaryVenue.VenueRoom Is Nothing) Then
                            tblDiaryVenue.VenueRoom = tblProvision.VenueRoom
                        End If
                        tblDiaryVenue.OrgVenueRoom = tblProvision.VenueRoom
                    End If
                    ' Calculates the following Dates and Times
                    If FrequencyLength = 0 Then ' Monthly
                        tblScheduleFirstLessonDate = tblScheduleFirstLessonDate.AddMonths(1)
                    Else
                        tblScheduleFirstLessonDate = tblScheduleFirstLessonDate.AddDays(FrequencyLength)
                    End If
                End If
                ' When there are no more lessons to establish this Schedule exit the For loop
                If SessionCount = NoOfSessionsToDiarise Then
                    ' When the target is reached here, rows sorted after this one fall past
                    ' LessonCount and are removed below. That includes make-up rows of the
                    ' same SessionNo.
                    Exit For
                End If
            Next
        End If
        ' Delete any diarised sessions after the for loop as these have not been required
        ' Make sure cancelled sessions that are to be diarised do not come out until after this For loop
        For i As Integer = LessonCount To tblDiaryVenueListSorted.Count - 1
            ' remove all new diary venue records that are marked for deletion
            If tblDiaryVenueListSorted(i).ChangeTracker.State = ObjectState.Added Then
                ' A row that was never saved (state Added) is dropped from the list. A saved
                ' row is marked deleted instead, so the deletion is stored.
                tblDiaryVenueList.Remove(tblDiaryVenueListSorted(i))
            Else ' mark all other tblDiaryVenue records as deleted
                tblDiaryVenueListSorted(i).MarkAllAsDeleted()
            End If
        Next


        ' Now add extra records if there is a larger Schedule on the Variation.
        ' The highest NoOfSessions on any Schedule Variation for this Provision record is taken as the Standard
        For i As Integer = SessionCount + 1 To NoOfSessionsToDiarise
            ' Numbering continues after the rows kept above. BaseSessionNo 10 with 6 kept rows
            ' and 9 requested creates sessions 17 to 19, stopping early once no slot is left
            ' before the end dates.
            SessionCount += 1
            Dim Sessionno As Integer = BaseSessionNo + SessionCount
            If GetNextAvailableSlotForSchedule(FrequencyLength, tblScheduleFirstLessonDate, tblSchedule, tblCalendarExcludeDateList, tblProvisionType, True) = False Then
                Exit For
            End If

            ' Create a new session for the Schedule
            Dim tblDiaryVenue As New tblDiaryVenue
            ' make sure all records are set as new so that the subsequent marked as changed calls do not persist them to the database before they are required to be persited. A call to make them non tracked and then tracked will be made once all have been changed as required
            tblDiaryVenue.StartTrackingAll()
            With tblDiaryVenue
                .Schedule = tblSchedule.Schedule
                .OrgStartDateTime = tblScheduleFirstLessonDate
                .StartDateTime = tblScheduleFirstLessonDate
                .Duration = tblSchedule.Duration
                .OrgDuration = tblSchedule.Duration
                .SessionNo = Sessionno
                .SessionMakeUpNo = 0
                .BillingStatus = "R"
                .ExtraSession = False
                .VenueRoom = tblProvision.VenueRoom
                .OrgVenueRoom = tblProvision.VenueRoom
            End With
            ' Increment dates
            If FrequencyLength = 0 Then
                ' Monthly
                tblScheduleFirstLessonDate = tblScheduleFirstLessonDate.AddMonths(1)
            Else
                tblScheduleFirstLessonDate = tblScheduleFirstLessonDate.AddDays(FrequencyLength)
            End If
            tblDiaryVenueList.Add(tblDiaryVenue)

        Next


        ' This should create any missing TeacherContracts on a Schedule login, but they should have been carried through when 
        ' Copying a new Schedule Variation for the Provision. THis is to take care of the original Schedule Variation only.
        CreateOrAmendUserDiary(tblSchedule, tblDiaryVenueList)

        ' Both steps read the StartDateTime values settled above, so they run after all
        ' sessions are placed.
        CreateOrAmendPupilDetail(tblSchedule, tblDiaryVenueList, tblPupilTuitionList)
    End Sub

    Private Sub CreateOrAmendUserDiary(tblSchedule As tblSchedule, tblDiaryVenueList As List(Of tblDiaryVenue))
        ' Get each record that needs to generate a UserDiary Record (Teacher)

        ' Now check each provision has a UserDiary record attached to it
#Disable Warning IDE1005 ' Delegate subtraction has unintended consequences
        ' Each teacher contract line gets one diary entry per regular session. Rows with a
        ' non-zero SessionMakeUpNo are included, since only ExtraSession rows are filtered
        ' out.
        For Each tblTeacherContractLineDetail In tblSchedule.tblTeacherContractLineDetails
#Enable Warning IDE1005 ' Delegate subtraction has unintended consequences
            For Each tblDiaryVenue In tblDiaryVenueList.Where(Function(O) O.Schedule = tblSchedule.Schedule AndAlso O.ChangeTracker.State <> ObjectState.Deleted AndAlso O.ExtraSession = False).OrderBy(Function(O) O.SessionNo).ThenBy(Function(O) O.SessionMakeUpNo).ToList
                Dim UserDiaryFound As Boolean = False

                For Each tblDiaryUser In tblDiaryVenue.tblDiaryUsers
                    If tblDiaryUser.TeacherContractLineDetail = tblTeacherContractLineDetail.TeacherContractLineDetail Then
                        UserDiaryFound = True
                        ' On make-up rows the teacher, travel and break values are kept as
                        ' they were set.
                        If tblDiaryVenue.SessionMakeUpNo = 0 Then
                            tblDiaryUser.ContactId = tblTeacherContractLineDetail.TeacherId
                        End If

                        With tblDiaryUser
                            ' This test must read OrgStartDateTime before it is reassigned
                            ' below, as that is what tells whether the entry was moved by
                            ' hand.
                            If .StartDateTime = .OrgStartDateTime Then
                                .StartDateTime = tblDiaryVenue.StartDateTime.AddMinutes(tblTeacherContractLineDetail.Offset)
                            Else
                                ' The entry was moved by hand, so its time of day is kept and
                                ' only the date follows the session. An entry moved to 10:30
                                ' stays at 10:30 on the session's new day.
                                .StartDateTime = tblDiaryVenue.StartDateTime.Date.AddHours(.StartDateTime.Hour).AddMinutes(.StartDateTime.Minute)
                            End If
                            ' Venue Org start 09:00 with an Offset of 15 gives 09:15.
                            .OrgStartDateTime = tblDiaryVenue.OrgStartDateTime.AddMinutes(tblTeacherContractLineDetail.Offset)
                            If .tblDiaryVenue.SessionMakeUpNo = 0 Then
                                .TravelTime = tblTeacherContractLineDetail.TravelTime
                                .TravelMileage = tblTeacherContractLineDetail.TravelMileage
                                .BreakTime = tblTeacherContractLineDetail.BreakTime
                            End If
                            ' This follows the same Org rule as the start time, so a duration
                            ' changed by hand is kept.
                            If .Duration = .OrgDuration Then
                                .Duration = tblTeacherContractLineDetail.TeacherDuration
                            End If
                            .OrgDuration = tblTeacherContractLineDetail.TeacherDuration
                        End With
                    End If
                Next
                ' Entries are only added here. An existing entry is never removed by this
                ' method.
                If UserDiaryFound = False Then
                    ' Attach a new tblUserDiary record to the tblDiaryVenue
                    Dim tblDiaryUser As New tblDiaryUser
                    With tblDiaryUser
                        .DiaryVenueId = tblDiaryVenue.DiaryVenueId
                        .TeacherContractLineDetail = tblTeacherContractLineDetail.TeacherContractLineDetail
                        .ContactId = tblTeacherContractLineDetail.TeacherId
                        .OrgStartDateTime = tblDiaryVenue.OrgStartDateTime.AddMinutes(tblTeacherContractLineDetail.Offset)
                        .StartDateTime = tblDiaryVenue.StartDateTime.AddMinutes(tblTeacherContractLineDetail.Offset)
                        .OrgDuration = tblTeacherContractLineDetail.TeacherDuration
                        .Duration = tblTeacherContractLineDetail.TeacherDuration
                        .BreakTime = tblTeacherContractLineDetail.BreakTime
                        .TravelMileage = tblTeacherContractLineDetail.TravelMileage
                        .TravelTime = tblTeacherContractLineDetail.TravelTime
                    End With
                    tblDiaryVenue.tblDiaryUsers.Add(tblDiaryUser)

                End If

            Next
        Next

    End Sub

    ''' <summary>
    ''' When the tblDiaryVenue record changes, then check to see whether children attendance needs to change.
    ''' </summary>
    ''' <param name="tblDiaryVenue"></param>
    Public Sub CheckPupilAttendanceForDiaryVenue(tblDiaryVenue As tblDiaryVenue, tblActivityPlanList As List(Of tblActivityPlan), tblPupilTuitionList As List(Of tblPupilTuition))
        ' Single throws unless exactly one schedule across the plans has the venue's Schedule.
        Dim tblSchedule As tblSchedule = tblActivityPlanList.SelectMany(Function(O) O.tblProvisions).SelectMany(Function(O) O.tblSchedules).Single(Function(O) O.Schedule = tblDiaryVenue.Schedule)

        ' A venue marked deleted is filtered out inside, so it gets no attendance changes.
        CreateOrAmendPupilDetail(tblSchedule, New List(Of tblDiaryVenue)({tblDiaryVenue}), tblPupilTuitionList)

    End Sub

    ''' <summary>
    ''' First remove all the ScheduleVariation Diary Venues
    ''' then generate the required number of ScheduleVariation Diary Venue. 
    ''' The NoOfSessions parameter either contains all the sessions
    '''or the higher of (number of sessions on a variation + extra sessions 
    ''' required. If extra sessions required but the number is less than the 
    ''' number of sessions on the the provision then the provision maxsessions 
    ''' is used as the NoOfSessionsToDiarise
    ''' </summary>

    Public Sub DiariseProvision(tblProvision As tblProvision, tblCalendarExcludeDateList As List(Of tblCalendarExcludeDate), tblProvisionType As tblProvisionType, tblDiaryVenueList As List(Of tblDiaryVenue), tblPupilTuitionList As List(Of tblPupilTuition), UseProvisionMaxSessions As Boolean)
        ' Starting from the earliest schedule rediarises every schedule, with numbering from
        ' 1. First throws when the provision has no schedules.
        Dim tblSchedule As tblSchedule = tblProvision.tblSchedules.OrderBy(Function(O) O.CreateDateTime).First
        DiariseSchedule(tblSchedule, tblCalendarExcludeDateList, tblProvisionType, tblDiaryVenueList, tblPupilTuitionList, UseProvisionMaxSessions)
    End Sub

End Class
