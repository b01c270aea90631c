' Backs the dialog for editing one diary session: its time, day, duration, task result, teachers
' and an optional make-up session. SelectedActivity must be set first, and then InitEdit is
' called; it copies the activity's values into the editable properties and loads its teacher
' entries into DiaryTeacherList. Setters keep derived values in step by raising change
' notifications for the properties computed from them. The time, day, duration and make-up setters
' also set Modified. The session-level task result cascades to every teacher entry, turning
' MakeUpAdded on copies the current time and teachers into a separate make-up list, and
' OKToSaveAsync checks that teacher results agree with the session result before deferring to the
' base class.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class EditDiaryInfoViewModel
    Inherits DialogViewModel

    ''' <summary>
    ''' Reports False when no activity is selected, and otherwise mirrors the activity's MakeUp
    ''' flag; ShowApplyToAllButton and AllowFullEdit read the same flag directly.
    ''' </summary>
    Public ReadOnly Property MakeUp As Boolean
        Get
            If Me.SelectedActivity Is Nothing Then
                Return False
            Else
                Return Me.SelectedActivity.MakeUp
            End If
        End Get
    End Property

    Private m_ApplyAll As Boolean = False
    Public Property ApplyAll As Boolean
        Get
            Return m_ApplyAll
        End Get
        Set(value As Boolean)
            ' A real change alters which task result and make-up controls are shown, so the
            ' dependent names are raised again. Switching ApplyAll in either direction also
            ' abandons a make-up in progress, because setting MakeUpAdded to False clears
            ' MakeupDiaryTeacherList.
            If ChangePropertyValue(Of Boolean)(Me.m_ApplyAll, value, "") Then
                RaisePropertyChanged("ApplyAll")
                RaisePropertyChanged("ApplyAll_Info")
                RaisePropertyChanged("TaskResult_Visible")
                RaisePropertyChanged("TaskResultInfo_Visible")
                RaisePropertyChanged("MakeUp_Visible")
                If MakeUpAdded Then
                    MakeUpAdded = False
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ApplyAll_ToolTip() As String
        Get

            Return XperiosLanguage.GetLanguageString("ApplyAll_Tooltip", "Switch between Apply to this session or Apply to all future sessions")

        End Get
    End Property

    Public ReadOnly Property ApplyAll_Info As String
        Get
            If Me.ApplyAll Then
                Return XperiosLanguage.GetLanguageString("ApplyAll_Info", "Changes will be applied to this and all future sessions")
            Else
                Return XperiosLanguage.GetLanguageString("ApplyThis_Info", "Changes will only be applied to this session")
            End If
        End Get
    End Property

    Private m_SelectedActivity As DiaryViewModel
    Public Property SelectedActivity As DiaryViewModel
        Get
            Return Me.m_SelectedActivity
        End Get
        Set(value As DiaryViewModel)
            If Me.ChangePropertyValue(Of DiaryViewModel)(Me.m_SelectedActivity, value, "") Then
                RaisePropertyChanged("SelectedActivity")
                If value IsNot Nothing Then
                    ' OrgStartDateTime keeps the start the activity had when it was selected, so
                    ' later edits of ScheduledTime or DayNo leave it untouched. A non-null
                    ' activity needs a StartDateTime here, because Nullable.Value throws when the
                    ' value is empty.
                    OrgStartDateTime = value.StartDateTime.Value
                End If
            End If
        End Set
    End Property

    Private m_OrgStartDateTime As DateTime
    Public Property OrgStartDateTime As DateTime
        Get
            Return Me.m_OrgStartDateTime
        End Get
        Set(value As DateTime)
            If Me.ChangePropertyValue(Of DateTime)(Me.m_OrgStartDateTime, value, "") Then
                RaisePropertyChanged("OrgStartDateTime")
            End If
        End Set
    End Property

    Private m_Duration As Integer
    Public Property Duration As Integer
        Get
            Return Me.m_Duration
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(Of Integer)(Me.m_Duration, value, "") Then
                RaisePropertyChanged("Duration")
                RaisePropertyChanged("DurationHours")
                RaisePropertyChanged("DurationMins")
                RaisePropertyChanged("Duration_Formatted")
                ' Every real change sets Modified, including changes made through DurationHours
                ' and DurationMins and the load done by InitEdit.
                Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property Duration_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Duration", "Duration")
        End Get
    End Property

    Public ReadOnly Property SetDay_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("SetDay_Label", "Day(s)")
        End Get
    End Property

    Public ReadOnly Property SetDay_ToolTip() As String
        Get

            Return "Select the activity day"

        End Get
    End Property

    Private m_DayNo As Integer
    Public Property DayNo As Integer

        Get
            Return Me.m_DayNo
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(Of Integer)(Me.m_DayNo, value, "") Then
                RaisePropertyChanged("DayNo")
                ' DayNo follows the numbering InitEdit gives it: the DayOfWeek value from 0 for
                ' Sunday to 6 for Saturday, or -1 when the activity has no start.
                Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property SetTime_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("SetTime_Label", "Time")
        End Get
    End Property

    ''' <summary>
    ''' Only the time of day in this value matters. TimeHours and TimeMins always rebuild it on the
    ''' same fixed day, so a new dialog shows 10:15 until InitEdit loads the activity's own time.
    ''' </summary>
    Private m_ScheduledTime As DateTime? = CDate("01-Jan-1900 10:15")
    Public Property ScheduledTime As DateTime?
        Get
            Return Me.m_ScheduledTime
        End Get
        Set(value As DateTime?)
            If Me.ChangePropertyValue(Of DateTime?)(Me.m_ScheduledTime, value, "") Then
                RaisePropertyChanged("ScheduledTime")
                RaisePropertyChanged("ScheduledTime_Formatted")
                RaisePropertyChanged("TimeHours")
                RaisePropertyChanged("TimeMins")
                Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property ScheduledTime_Formatted() As String
        Get
            If ScheduledTime Is Nothing Then
                Return ""
            Else
                Dim ScheduledTimeLocal = ScheduledTime.Value
                ' "hh" is the 12-hour clock and "tt" is the current culture's AM/PM designator, so
                ' 10:15 and 22:15 both show 10:15 and differ only in the designator.
                Return ScheduledTimeLocal.ToString("hh:mm tt")
            End If
        End Get
    End Property

    Public ReadOnly Property ScheduleTimeUTC() As DateTime?
        Get
            If ScheduledTime Is Nothing Then
                Return Nothing
            Else
                ' ScheduledTime is treated as local time whatever its Kind, then converted to UTC.
                ' This reverses InitEdit, which reads the stored start as UTC and converts it to
                ' local time.
                Return DateTime.SpecifyKind(ScheduledTime.Value, DateTimeKind.Local).ToUniversalTime
            End If
        End Get
    End Property


    Public ReadOnly Property Duration_Formatted As String
        Get

            ' Duration counts minutes (DurationHours divides it by 60), and
            ' CoreFunctions.MinutesAsHoursAndMinutes turns it into display text.
            Return CoreFunctions.MinutesAsHoursAndMinutes(Me.Duration)

        End Get
    End Property

    Private ReadOnly m_SessionNo As Integer
    Public ReadOnly Property SessionNo As Integer
        Get
            ' The number comes from the selected activity; with no activity selected it is 0.
            If Me.SelectedActivity IsNot Nothing Then
                Return Me.SelectedActivity.SessionNo
            End If

            Return 0

        End Get
    End Property

    Private m_TeacherLK As List(Of LKTeacherViewModel)
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            Return m_TeacherLK
        End Get
        Set(value As List(Of LKTeacherViewModel))
            If Me.ChangePropertyValue(Of List(Of LKTeacherViewModel))(Me.m_TeacherLK, value, "") Then
                RaisePropertyChanged("TeacherLK")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            ' TeacherLK must be assigned before this is read. Each read drops archived teachers
            ' and builds a new list of the rest, ordered by DisplayName.
            Return Me.TeacherLK.Where(Function(x) Not x.Archive).OrderBy(Function(x) x.DisplayName).ToList
        End Get
    End Property

    Public Property TimeHours As Integer
        Get
            If ScheduledTime Is Nothing Then
                ' Nothing converts to 0 for an Integer property, so an empty time reads as hour 0.
                Return Nothing
            Else
                Return ScheduledTime.Value.Hour
            End If
        End Get
        Set(value As Integer)
            ' With an existing time only the hour is replaced and the minute is kept; with no
            ' time, the new time starts at the given hour with minute 0. This TimeHours
            ' notification comes on top of the notifications ScheduledTime's setter already
            ' raises.
            If Not Me.ScheduledTime Is Nothing Then
                If ScheduledTime.Value.Hour <> value Then
                    Me.ScheduledTime = New DateTime(1900, 1, 1, value, ScheduledTime.Value.Minute, 0)
                    RaisePropertyChanged("TimeHours")
                End If
            Else
                Me.ScheduledTime = New DateTime(1900, 1, 1, value, 0, 0)
                RaisePropertyChanged("TimeHours")
            End If
        End Set
    End Property

    Public Property TimeMins As Integer
        Get
            If ScheduledTime Is Nothing Then
                Return Nothing
            Else
                ' TimeMins counts five-minute steps, so 10:15 gives 3. The / operator yields a
                ' Double, which is converted back to Integer.
                Return ScheduledTime.Value.Minute / 5
            End If
        End Get
        Set(value As Integer)
            If Not Me.ScheduledTime Is Nothing Then
                ' The step is multiplied back by 5 before comparing and building, so value 9 sets
                ' the minute to 45 and keeps the hour. The value must stay between 0 and 11,
                ' because DateTime rejects minutes of 60 or more.
                If ScheduledTime.Value.Minute <> value * 5 Then
                    Me.ScheduledTime = New DateTime(1900, 1, 1, ScheduledTime.Value.Hour, value * 5, 0)
                    RaisePropertyChanged("TimeMins")
                End If
            Else
                Me.ScheduledTime = New DateTime(1900, 1, 1, 0, value * 5, 0)
                RaisePropertyChanged("TimeMins")
            End If
        End Set
    End Property


    Public Property DurationHours As Integer
        Get
            ' Integer division: a Duration of 135 gives 2 hours.
            Return Me.Duration \ 60
        End Get
        Set(value As Integer)
            If Me.Duration \ 60 <> value Then
                ' Only the hour part is replaced and the remainder is kept: with Duration 135,
                ' setting 1 gives 60 + 15 = 75. Notifications for the other derived fields come
                ' from Duration's setter.
                Me.Duration = value * 60 + (Me.Duration Mod 60)
                RaisePropertyChanged("DurationHours")
            End If
        End Set
    End Property

    Public Property DurationMins As Integer
        Get
            ' The remaining minutes are expressed in five-minute steps: Duration 135 leaves 15
            ' minutes, which gives 3.
            Return (Me.Duration Mod 60) / 5
        End Get
        Set(value As Integer)
            If (Me.Duration Mod 60) <> value * 5 Then
                ' Duration is rebuilt from the current hours plus value*5, so with Duration 135,
                ' setting 6 gives 2*60 + 30 = 150. Unlike TimeMins there is no 60-minute limit, so
                ' value 12 gives 180, which reads back as 3 hours and 0 steps.
                Me.Duration = Me.DurationHours * 60 + value * 5
                RaisePropertyChanged("DurationMins")
            End If
        End Set
    End Property

    Public ReadOnly Property Hours_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Hours_Label", "Hours")
        End Get
    End Property

    Public ReadOnly Property Mins_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Mins_Label", "Mins")
        End Get
    End Property

    ''' <summary>
    ''' TaskResultLK raises no change notification. It must be filled before AvailableTaskResultLK
    ''' is first read, which InitEdit does when the activity has a stored task result.
    ''' </summary>
    Public Property TaskResultLK As List(Of LKTaskResultViewModel)
    Public ReadOnly Property AvailableTaskResultLK As List(Of LKTaskResultViewModel)
        Get
            ' MadeUp is tested before MakeUp, so a session that is both gets the MadeUp
            ' filter; any other session is offered every result. TaskResultLK must be set once an
            ' activity is selected.
            If Me.SelectedActivity Is Nothing Then
                Return Nothing
            ElseIf Me.SelectedActivity.MadeUp Then
                Return Me.TaskResultLK.Where(Function(x) x.MakeupRequired = False).ToList
            ElseIf Me.SelectedActivity.MakeUp Then
                Return Me.TaskResultLK.Where(Function(x) x.MakeupRequired = True).ToList
            Else
                Return Me.TaskResultLK.ToList
            End If
        End Get
    End Property

    Private m_LKTaskResultViewModel As LKTaskResultViewModel
    Public Property LKTaskResultViewModel As LKTaskResultViewModel
        Get
            Return Me.m_LKTaskResultViewModel
        End Get
        Set(value As LKTaskResultViewModel)
            If Me.ChangePropertyValue(Of LKTaskResultViewModel)(Me.m_LKTaskResultViewModel, value, "") Then
                RaisePropertyChanged("LKTaskResultViewModel")
                RaisePropertyChanged("TaskResult_IsChecked")
                RaisePropertyChanged("MakeUp_Visible")

                ' Each teacher entry is told to re-read its own AvailableTaskResultLK and
                ' TaskResult_Visible, since both follow the session-level result.
                For Each tch In Me.DiaryTeacherList
                    tch.RaisePropertyChanged("AvailableTaskResultLK")
                    tch.RaisePropertyChanged("TaskResult_Visible")
                Next

                ' With one teacher or with many, every entry ends up holding the same result as
                ' the session, Nothing included, so this overwrites any result chosen per teacher.
                ' With no teachers nothing is copied.
                If Me.DiaryTeacherList.Count = 1 Then
                    'Auto select only teacher
                    Me.DiaryTeacherList.FirstOrDefault.LKTaskResultViewModel = Me.LKTaskResultViewModel

                ElseIf Me.DiaryTeacherList.Count > 1 Then
                    'auto select
                    For Each dt In Me.DiaryTeacherList
                        If Me.LKTaskResultViewModel Is Nothing Then
                            dt.LKTaskResultViewModel = Nothing
                        Else
                            dt.LKTaskResultViewModel = Me.LKTaskResultViewModel
                        End If
                    Next

                End If

            End If
        End Set
    End Property

    Public ReadOnly Property TaskResult_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
        End Get
    End Property

    Public Property TaskResult_IsChecked As Boolean
        Get
            Return Me.LKTaskResultViewModel IsNot Nothing
        End Get
        Set(value As Boolean)
            ' CurrValue records whether a result existed before this change, and the
            ' PropertyModified call at the end uses it.
            Dim CurrValue As Boolean = Me.LKTaskResultViewModel IsNot Nothing
            If value = False Then
                ' Unchecking needs a selected activity. A made-up session keeps its result, and
                ' the user is told why.
                If Me.SelectedActivity.MadeUp Then
                    DisplayMessage("Select " & Me.TaskResult_Label, "You cannot remove the 'Task Result' from a 'Made Up' activity")
                Else
                    'Remove Task Result
                    Me.LKTaskResultViewModel = Nothing
                End If

            ElseIf Me.AvailableTaskResultLK.Count = 0 Then
                DisplayMessage("Select " & Me.TaskResult_Label, "No 'Task Results' found. Please close this form and define at least one 'Task Result' in order to select this option")

            Else
                ' Checking always picks the first entry of the filtered list, even when a result
                ' is already selected, so ticking again resets the choice to that entry. This
                ' branch needs a selected activity, because AvailableTaskResultLK returns Nothing
                ' without one.
                Me.LKTaskResultViewModel = Me.AvailableTaskResultLK(0)
                RaisePropertyChanged("TaskResult_TaskResultLK")

            End If
            ' These notifications are raised in every branch, including the ones where the change
            ' is refused, so bindings re-read the actual state either way.
            RaisePropertyChanged("TaskResult_IsChecked")
            RaisePropertyChanged("TaskResult_Visible")
            PropertyModified(Of Boolean)("TaskResult_IsChecked", CurrValue, True)
        End Set
    End Property

    Public ReadOnly Property TaskResult_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("TaskResult_ToolTip", "Select Task Result")
        End Get
    End Property

    Public ReadOnly Property TaskResult_Visible As Boolean
        Get
            ' Task results are edited only when the change applies to this one session. With
            ' ApplyAll on, TaskResultInfo_Visible is shown instead when the session already has a
            ' result.
            Return Not Me.ApplyAll
        End Get
    End Property


    Public ReadOnly Property TaskResultInfo_Visible As Boolean
        Get
            ' AndAlso stops before SelectedActivity is read while ApplyAll is off; once ApplyAll
            ' is on, an activity must be selected.
            Return Me.ApplyAll AndAlso Me.SelectedActivity.TaskResult.HasValue
        End Get
    End Property

    Private m_AllowMultiTeacher As Boolean
    Public Property AllowMultiTeacher As Boolean
        Get
            Return Me.m_AllowMultiTeacher
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_AllowMultiTeacher, value, "") Then
                RaisePropertyChanged("AllowMultiTeacher")

                ' Turning multi-teacher off keeps only index 0 of DiaryTeacherList, in list order
                ' rather than the sorted order of FilteredDiaryTeacherList. The other entries are
                ' collected first and removed afterwards, so no loop walks a list while it is
                ' being changed. Turning the option on, or a value the setter reports as
                ' unchanged, removes nothing.
                If value = False AndAlso Me.DiaryTeacherList.Count > 1 Then
                    Dim RemoveList As New List(Of DiaryTeacherViewModel)
                    For i = 1 To Me.DiaryTeacherList.Count - 1

                        RemoveList.Add(Me.DiaryTeacherList(i))

                    Next

                    For Each dt In RemoveList
                        Me.DiaryTeacherList.Remove(dt)
                    Next
                    RaisePropertyChanged("FilteredDiaryTeacherList")

                End If
            End If
        End Set
    End Property

    Private m_AllowTeacherChange As Boolean
    Public Property AllowTeacherChange As Boolean
        Get
            Return Me.m_AllowTeacherChange
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_AllowTeacherChange, value, "") Then
                RaisePropertyChanged("AllowTeacherChange")
            End If
        End Set
    End Property

    Public ReadOnly Property IsTeacherDiary As Boolean
        Get
            Return Me.SelectedActivity IsNot Nothing AndAlso Me.SelectedActivity.ContactCategory = 32
        End Get
    End Property

    Public ReadOnly Property IsVenueDiary As Boolean
        Get
            If Me.SelectedActivity IsNot Nothing Then
                ' With an activity selected, only ContactCategory 8 or 16 counts. With none, the
                ' answer falls back to AllowTeacherChange, which InitEdit sets to True in that
                ' case.
                Dim IsLearner = Me.SelectedActivity.ContactCategory = 8
                Dim IsActivity = Me.SelectedActivity.ContactCategory = 16

                Return IsLearner OrElse IsActivity
            Else
                Return Me.AllowTeacherChange
            End If
        End Get
    End Property

    Public ReadOnly Property ShowApplyToAllButton As Boolean
        Get
            ' The button is hidden when no activity is selected and for make-up sessions.
            Return Me.SelectedActivity IsNot Nothing AndAlso Me.SelectedActivity.MakeUp = False
        End Get
    End Property

    Public ReadOnly Property AllowFullEdit As Boolean
        Get
            If Me.SelectedActivity IsNot Nothing Then
                ' A make-up session can be fully edited only while it has no task result. Every
                ' other session can be, and with no activity selected nothing can.
                If Me.SelectedActivity.MakeUp Then
                    Return Me.SelectedActivity.TaskResult Is Nothing
                Else
                    Return True
                End If
            End If

            Return False

        End Get
    End Property

    Private m_AllowAddTeacher As Boolean = True
    Public Property AllowAddTeacher As Boolean
        Get
            Return Me.m_AllowAddTeacher
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_AllowAddTeacher, value, "") Then
                RaisePropertyChanged("AllowAddTeacher")
            End If
        End Set
    End Property

    Public ReadOnly Property MadeUpDate_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("MadeUpDate_Label", "MakeUp Date")
        End Get
    End Property

    Public ReadOnly Property MakeUp_Visible As Boolean
        Get
            'Dont allow addition of Makeup if current diary is a already a makeup diary and
            'Dont allow makeup to be added if apply all is selected

            Return Me.LKTaskResultViewModel IsNot Nothing AndAlso Me.SelectedActivity.MadeUp = False AndAlso Me.ApplyAll = False AndAlso Me.LKTaskResultViewModel.MakeupRequired
        End Get
    End Property

    Public ReadOnly Property MakeUp_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("MakeUp_ToolTip", "Add Makeup details")
        End Get
    End Property

    Private m_MakeUpDate As DateTime
    Public Property MakeUpDate As DateTime
        Get
            Return Me.m_MakeUpDate
        End Get
        Set(value As DateTime)
            If Me.ChangePropertyValue(Of DateTime)(Me.m_MakeUpDate, value, "") Then
                RaisePropertyChanged("MakeUpDate")
                RaisePropertyChanged("MakeUpDate_DisplayDateStart")
                RaisePropertyChanged("MakeUpDate_DisplayDateEnd")
                Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property MakeUpDateTime As DateTime
        Get
            ' The make-up start is rebuilt from the date plus hours plus five-minute steps:
            ' MakeUpTimeHours 14 and MakeUpTimeMins 6 add 14 hours and 30 minutes to midnight of
            ' MakeUpDate.
            Return Me.MakeUpDate.AddHours(Me.MakeUpTimeHours).AddMinutes(Me.MakeUpTimeMins * 5)
        End Get
    End Property

    Public ReadOnly Property MakeUpDate_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("MakeUpDate_ToolTip", "Select the date for the make up session")
        End Get
    End Property

    Public ReadOnly Property MakeUpDate_DisplayDateStart As DateTime
        Get
            If Me.SelectedActivity Is Nothing Then
                Return DateTime.Today
            Else
                ' The date picker covers one academic year. It starts on the first day of the
                ' configured start month in AcademicYear_AcademicYearNo, and
                ' MakeUpDate_DisplayDateEnd ends it the day before that month begins in the next
                ' year. For year Y and start month M, the range runs from day 1 of M in Y to the
                ' last day before M in Y+1.
                Return New DateTime(Me.SelectedActivity.AcademicYear_AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)
            End If

        End Get
    End Property

    Public ReadOnly Property MakeUpDate_DisplayDateEnd As DateTime
        Get
            If Me.SelectedActivity Is Nothing Then
                Return DateTime.Today
            Else
                Return (New DateTime(Me.SelectedActivity.AcademicYear_AcademicYearNo + 1, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)).AddDays(-1)
            End If
        End Get
    End Property

    Private m_MakeUpAdded As Boolean
    Public Property MakeUpAdded As Boolean
        Get
            Return Me.m_MakeUpAdded
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_MakeUpAdded, value, "") Then
                RaisePropertyChanged("MakeUpAdded")
                ' This branch needs a selected activity with a start time. The make-up starts as a
                ' copy of the session: the activity's local start date, the time currently shown
                ' in TimeHours and TimeMins, and one fresh entry per current teacher carrying its
                ' contract, payment and allowance values.
                If value Then
                    'Show make up stuff
                    'Copy existing info into makeup diary
                    Me.MakeUpDate = Me.SelectedActivity.StartDateTime.Value.ToLocalTime.Date
                    Me.MakeUpTimeHours = Me.TimeHours
                    Me.MakeUpTimeMins = Me.TimeMins
                    Me.MakeupDiaryTeacherList.Clear()
                    For Each dt In Me.DiaryTeacherList
                        ' Copies are marked deletable and not existing, unlike the entries
                        ' InitEdit loads. A teacher with no LKTeacherViewModel passes Nothing as
                        ' its ID through ?.
                        Me.MakeupDiaryTeacherList.Add(New DiaryTeacherViewModel(Me, dt.LKTeacherViewModel?.ID) With
                            {.DiaryID = dt.DiaryID,
                                .LKTeacherContractViewModel = dt.LKTeacherContractViewModel,
                                .AdhocPayment = dt.AdhocPayment,
                                .PaymentType = dt.PaymentType,
                                .ContractedTeacher = dt.ContractedTeacher,
                                .TravelAllowance = dt.TravelAllowance,
                                .BreakAllowance = dt.BreakAllowance,
                                .TravelDistance = dt.TravelDistance,
                                .AllowDeleteTeacher = True,
                                .ExistingTeacherRecord = False
                            })
                    Next

                    ' For venue diaries the make-up teachers are flagged as selected. This matches
                    ' MakeupTeacherTab_Visible, which shows the extra teacher tab only for venue
                    ' diaries.
                    If Me.IsVenueDiary Then
                        Me.MakeupTeachersSelected = True
                    End If
                    RaisePropertyChanged("MakeupFilteredDiaryTeacherList")

                Else
                    'Hide make up
                    Me.MakeupDiaryTeacherList.Clear()

                End If
                ' Both adding and removing a make-up mark the dialog modified and refresh the
                ' visibility of the teacher tabs.
                Me.Modified = True
                RaisePropertyChanged("HideTeacherTabHeader")
                RaisePropertyChanged("MakeupTeacherTab_Visible")
            End If
        End Set
    End Property

    Public ReadOnly Property MakeupTeacherTab_Visible As Boolean
        Get
            Return Me.MakeUpAdded AndAlso Me.IsVenueDiary
        End Get
    End Property

    Public ReadOnly Property HideTeacherTabHeader As Boolean
        Get
            Return Not Me.MakeupTeacherTab_Visible
        End Get
    End Property

    Public ReadOnly Property MakeUpTime_Formatted As String
        Get
            ' The text is built from MakeUpDateTime, so it follows MakeUpTimeHours and
            ' MakeUpTimeMins; MakeUpTimeMins counts five-minute steps, as TimeMins does.
            Return Me.MakeUpDateTime.ToString("hh:mm tt")
        End Get
    End Property

    Private m_MakeUpTimeHours As Integer
    Public Property MakeUpTimeHours As Integer
        Get
            Return Me.m_MakeUpTimeHours
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(Of Integer)(Me.m_MakeUpTimeHours, value, "") Then
                RaisePropertyChanged("MakeUpTimeHours")
                RaisePropertyChanged("MakeUpTime_Formatted")
                Modified = True
            End If
        End Set
    End Property

    Private m_MakeUpTimeMins As Integer
    Public Property MakeUpTimeMins As Integer
        Get
            Return Me.m_MakeUpTimeMins
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(Of Integer)(Me.m_MakeUpTimeMins, value, "") Then
                RaisePropertyChanged("MakeUpTimeMins")
                RaisePropertyChanged("MakeUpTime_Formatted")
                Modified = True
            End If
        End Set
    End Property

    Private m_MakeupTeachersSelected As Boolean
    Public Property MakeupTeachersSelected As Boolean
        Get
            Return Me.m_MakeupTeachersSelected
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_MakeupTeachersSelected, value, "") Then
                RaisePropertyChanged("MakeupTeachersSelected")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the teacher entries for this session. InitEdit clears and refills it, and
    ''' LKTaskResultViewModel's setter writes into each entry. Add and Remove on the list raise no
    ''' notification themselves, which is why callers raise FilteredDiaryTeacherList after changing
    ''' it.
    ''' </summary>
    Private m_DiaryTeacherList As New List(Of DiaryTeacherViewModel)
    Public Property DiaryTeacherList As List(Of DiaryTeacherViewModel)
        Get
            Return Me.m_DiaryTeacherList
        End Get
        Set(value As List(Of DiaryTeacherViewModel))
            If Me.ChangePropertyValue(Of List(Of DiaryTeacherViewModel))(Me.m_DiaryTeacherList, value, "") Then
                RaisePropertyChanged("DiaryTeacherList")
                RaisePropertyChanged("FilteredDiaryTeacherList")
            End If
        End Set
    End Property

    Public ReadOnly Property FilteredDiaryTeacherList As IEnumerable(Of DiaryTeacherViewModel)
        Get
            ' Entries are sorted by the teacher's last name and then first name, reading
            ' LKTeacherViewModel of each entry. The ordering is lazy and is redone each time the
            ' result is enumerated.
            Return Me.DiaryTeacherList.OrderBy(Function(x) x.LKTeacherViewModel.LastName).ThenBy(Function(x) x.LKTeacherViewModel.FirstName)

        End Get
    End Property

    Private m_SelectedTeacher As DiaryTeacherViewModel
    Public Property SelectedTeacher As DiaryTeacherViewModel
        Get
            Return Me.m_SelectedTeacher
        End Get
        Set(value As DiaryTeacherViewModel)
            If Me.ChangePropertyValue(Of DiaryTeacherViewModel)(Me.m_SelectedTeacher, value, "") Then
                RaisePropertyChanged("SelectedTeacher")
            End If
        End Set
    End Property

    Private m_TeacherContractLK As List(Of LKTeacherContractViewModel)
    Public Property TeacherContractLK As List(Of LKTeacherContractViewModel)
        Get
            Return Me.m_TeacherContractLK
        End Get
        Set(value As List(Of LKTeacherContractViewModel))
            If Me.ChangePropertyValue(Of List(Of LKTeacherContractViewModel))(Me.m_TeacherContractLK, value, "") Then
                RaisePropertyChanged("TeacherContractLK")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the teacher entries for the make-up session. MakeUpAdded rebuilds it, and the
    ''' AddTeacherMakeup command extends it.
    ''' </summary>
    Private m_MakeupDiaryTeacherList As New List(Of DiaryTeacherViewModel)
    Public Property MakeupDiaryTeacherList As List(Of DiaryTeacherViewModel)
        Get
            Return Me.m_MakeupDiaryTeacherList
        End Get
        Set(value As List(Of DiaryTeacherViewModel))
            If Me.ChangePropertyValue(Of List(Of DiaryTeacherViewModel))(Me.m_MakeupDiaryTeacherList, value, "") Then
                RaisePropertyChanged("MakeupDiaryTeacherList")
                RaisePropertyChanged("MakeupFilteredDiaryTeacherList")
            End If
        End Set
    End Property

    Public ReadOnly Property MakeupFilteredDiaryTeacherList As IEnumerable(Of DiaryTeacherViewModel)
        Get
            Return Me.MakeupDiaryTeacherList.OrderBy(Function(x) x.LKTeacherViewModel.LastName).ThenBy(Function(x) x.LKTeacherViewModel.FirstName)
        End Get
    End Property

    Private m_MakeupSelectedTeacher As DiaryTeacherViewModel
    Public Property MakeupSelectedTeacher As DiaryTeacherViewModel
        Get
            Return Me.m_MakeupSelectedTeacher
        End Get
        Set(value As DiaryTeacherViewModel)
            If Me.ChangePropertyValue(Of DiaryTeacherViewModel)(Me.m_MakeupSelectedTeacher, value, "") Then
                RaisePropertyChanged("MakeupSelectedTeacher")
            End If
        End Set
    End Property

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        ' The base class fills ToolBarItems and nothing is added here, so the dialog shows the
        ' base set of tools.
        MyBase.DefineMenuToolBar()

        Return Me.ToolBarItems

    End Function


    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        ' Every key falls through to the base class, so tool visibility is the same as in the base
        ' class.
        Select Case ToolBarItemKey
            Case Else
                Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select

    End Function

    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)

        ' The root and parent are set before InitialiseViewModel runs, so both are already in
        ' place during initialisation.
        Me.SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel

        Me.InitialiseViewModel()

    End Sub


    ''' <summary>
    ''' SelectedActivity must be assigned first, and TaskResultLK too when the activity has a stored
    ''' result. Without an activity the dialog starts empty, with both multi-teacher and teacher
    ''' change allowed.
    ''' </summary>
    Public Sub InitEdit()

        Me.DiaryTeacherList.Clear()

        If Me.SelectedActivity IsNot Nothing Then

            Me.Duration = Me.SelectedActivity.Duration

            ' The stored start is treated as UTC and shown in local time; ScheduleTimeUTC converts
            ' it back.
            Me.ScheduledTime = DateTime.SpecifyKind(Me.SelectedActivity.StartDateTime, DateTimeKind.Utc).ToLocalTime()

            ' DayOfWeek is taken from the local start, giving 0 for Sunday to 6 for Saturday; -1
            ' marks a missing start.
            Me.DayNo = If(Me.SelectedActivity.StartDateTime Is Nothing, -1, Me.SelectedActivity.StartDateTime.Value.ToLocalTime.DayOfWeek)

            'Make up note
            If Me.SelectedActivity.MakeUp Then
                Me.MakeUpDate = DateTime.SpecifyKind(Me.SelectedActivity.StartDateTime.Value, DateTimeKind.Utc).ToLocalTime.Date
            End If

            'Task Result
            Me.LKTaskResultViewModel = If(Me.SelectedActivity.TaskResult Is Nothing, Nothing, Me.AvailableTaskResultLK.Where(Function(x) x.ID = Me.SelectedActivity.TaskResult).FirstOrDefault)

            'Select visible teacher
            If Me.SelectedActivity.ContactCategory = ContactModel.ContactCategoryEnum.Teacher Then
                ' A teacher diary contributes itself as the only entry, and that entry cannot be
                ' deleted.
                Dim NewDiaryTelacher = New DiaryTeacherViewModel(Me, Me.SelectedActivity) With {.AllowDeleteTeacher = False, .ExistingTeacherRecord = True}
                Me.DiaryTeacherList.Add(NewDiaryTelacher)
            Else
                'add Teacher entries from child teacher diary entries
                If Me.SelectedActivity.ChildTeacherDiaryViewModelList IsNot Nothing Then
                    ' A child entry is skipped only when its ItemModel is marked deleted; entries
                    ' with no ItemModel are kept.
                    For Each tch In Me.SelectedActivity.ChildTeacherDiaryViewModelList.Where(Function(x) x.ItemModel Is Nothing OrElse x.ItemModel.IsDeleted = False)
                        'We either add this diary to the teacher array, or its entry into the diary Teacher Array is set when the Task Result LK is updated
                        Dim TchDiary = New DiaryTeacherViewModel(Me, tch) With {.ExistingTeacherRecord = True}
                        Me.DiaryTeacherList.Add(TchDiary)
                    Next
                End If

            End If

            ' This runs after the list is filled, so a single-teacher service type trims the
            ' loaded entries to the first one. The field starts as False, so when the setter
            ' reports a first False as no change, nothing is trimmed.
            Me.AllowMultiTeacher = Not ServiceTypeModel.IsSingleTeacherServiceType(CType(Me.SelectedActivity.ActivityPlanYearViewModel.ActivityPlanViewModel.ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum))
            Me.AllowTeacherChange = Not Me.SelectedActivity.ActivityPlanYearViewModel.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = 11

        Else
            Me.AllowMultiTeacher = True
            Me.AllowTeacherChange = True

        End If

        ' The first teacher by name is preselected, or Nothing when the list is empty.
        Me.SelectedTeacher = Me.FilteredDiaryTeacherList.FirstOrDefault()
        RaisePropertyChanged("FilteredDiaryTeacherList")

    End Sub

    Public Sub AddTeacher(TeacherID As Guid)
        ' Entries added by ID are non-deletable and treated as existing records, like the entries
        ' InitEdit loads.
        Me.DiaryTeacherList.Add(New DiaryTeacherViewModel(Me, TeacherID) With {.AllowDeleteTeacher = False, .ExistingTeacherRecord = True})
        RaisePropertyChanged("FilteredDiaryTeacherList")
    End Sub

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Select Case CStr(Param)
            Case "AddTeacher"
                ' A blank entry is added for the user to fill in. Unlike AddTeacher, it keeps
                ' whatever flags the DiaryTeacherViewModel constructor sets.
                Me.DiaryTeacherList.Add(New DiaryTeacherViewModel(Me))
                RaisePropertyChanged("DiaryTeacherList")
                RaisePropertyChanged("FilteredDiaryTeacherList")
                Return New CommandReplyContext(True)

            Case "AddTeacherMakeup"
                Me.MakeupDiaryTeacherList.Add(New DiaryTeacherViewModel(Me))
                RaisePropertyChanged("MakeupDiaryTeacherList")
                RaisePropertyChanged("MakeupFilteredDiaryTeacherList")
                Return New CommandReplyContext(True)

            Case "ApplyChanges"
                ' ApplyChanges reports success without further work here; every other command goes
                ' to the base class.
                Return New CommandReplyContext(True)

            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select

    End Function


    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

        'Check Task Results
        'If any teacher has an Delivered, Undelivered or Partially Delivered Task Result then the Activity is Delivered
        'You cannot have an Undelivered or Partially Delivered Task Result on a Delivered Activity
        'At least one teacher must have a Delivered Task Result on a Delivered Activity

        If Me.LKTaskResultViewModel IsNot Nothing Then
            ' When the session result is not marked delivered, any teacher with a delivered result
            ' fails the save; for example, an undelivered session with one delivered teacher is
            ' refused.
            If Me.LKTaskResultViewModel.MarkAsDelivered = False Then
                For Each dt In Me.DiaryTeacherList
                    If dt.LKTaskResultViewModel IsNot Nothing AndAlso dt.LKTaskResultViewModel.MarkAsDelivered = True Then
                        Dim ErrReply As New ServerReplyContext
                        ErrReply.SetError("Edit Diary", "A teacher cannot have a Delivered Task Result on a Undelivered Activity", "")
                        Return ErrReply
                    End If
                Next
            Else
                'Make sure at least one teacher has a Delivered/Partially Delivered Task Result
                Dim AtLeastOneTeacherDelivered As Boolean = False
                ' When the session result is delivered, the loop scans every teacher, and a
                ' teacher with no result counts as not delivered, so a session whose two teachers
                ' both lack a result fails the save.
                For Each dt In Me.DiaryTeacherList
                    If dt.LKTaskResultViewModel IsNot Nothing AndAlso dt.LKTaskResultViewModel.MarkAsDelivered = True Then
                        AtLeastOneTeacherDelivered = True
                    End If
                Next

                If AtLeastOneTeacherDelivered = False Then
                    Dim ErrReply As New ServerReplyContext
                    ErrReply.SetError("Edit Diary", "At least one teacher must have a Delivered Task Result on a Delivered Activity", "")
                    Return ErrReply

                End If

            End If
        End If

        ' The base class's own check runs only after the task result rules have passed.
        Return Await MyBase.OKToSaveAsync

    End Function

End Class
