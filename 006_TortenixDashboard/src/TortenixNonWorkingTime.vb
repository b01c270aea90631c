' A user control that shows a multi-month calendar where the user toggles excluded days for one
' owner: global, one provision type, one contact's schedule or one group's schedule. One of the
' four Display overloads sets the mode and the shared exclusion list, and DisplayData then paints
' the days. A mouse press and release on the month view adds or removes tblCalendarExcludeDate
' entries in that same list, widens the changed-date range and raises Modified. UpdateOk writes
' the current mode's entries through the Calendar data object, while RediariseInMemorySchedule
' reruns schedules against the edited in-memory lists.
Imports Tortenix.DataObject.Models
Imports Tortenix.Insight
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinSchedule

Public Class TortenixNonWorkingTime
#Region "Private Declares"
    Private m_ContactID As Guid
    Private m_tblProvisionType As tblProvisionType
    Private m_GroupID As Guid
    ''' <summary>
    ''' Day under the mouse at MouseDown, or Nothing when no press is pending; MouseUp compares it
    ''' with the release day to tell a click from a drag.
    ''' </summary>
    Private m_SelectedDate1 As Object
    ''' <summary>
    ''' Earliest and latest day toggled since the last load, save, confirm or rediarise; Nothing,
    ''' the default Date, means no change yet.
    ''' </summary>
    Private m_firstDateChanged As Date
    Private m_lastDateChanged As Date
    ''' <summary>
    ''' Shared exclusion list. It is loaded here in global and provision-type modes and taken from
    ''' the caller in schedule modes; it is edited in place, so a caller-supplied list sees every
    ''' change.
    ''' </summary>
    Private m_tblCalendarExcludeDateList As List(Of tblCalendarExcludeDate)
    Private m_tblActivityPlanList As List(Of tblActivityPlan)
    Private m_tblDiaryVenueList As List(Of tblDiaryVenue)
    Private m_tblPupilTuitionList As List(Of tblPupilTuition)
    ''' <summary>
    ''' Set by updateDateChanged; cleared by DisplayData, by a successful UpdateOk and by a
    ''' confirmed UpdateDiary.
    ''' </summary>
    Private m_modified As Boolean
    ''' <summary>
    ''' Kept from Display and passed into the UpdateContext when saving.
    ''' </summary>
    Private m_FunctionKey As String
#End Region


#Region "Public interface"
    ''' <summary>
    ''' Raised with the current changed range on every toggle, and with two Nothing dates when
    ''' UpdateDiary is confirmed so listeners can reset.
    ''' </summary>
    Public Event Modified(firstDateChanged As Date, lastDateChanged As Date)
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Dock = DockStyle.Fill
    End Sub
    Public Function isModified() As Boolean
        Return m_modified
    End Function
    ''' <summary>
    ''' Asks the user to confirm. On OK it clears the changed range and the modified flag, raises
    ''' Modified with empty dates and returns True; on Cancel it returns False and changes nothing.
    ''' It writes nothing itself.
    ''' </summary>
    Public Function UpdateDiary() As Boolean
        Dim MsgText As String = "This update will cause rediarising. This could take several minutes. Continue? "
        If CoreFunctions.Prompt(MsgText, "Non Working Time", MessageBoxButtons.OKCancel) <> Windows.Forms.DialogResult.OK Then Return False
        m_firstDateChanged = Nothing
        m_lastDateChanged = Nothing
        m_modified = False
        RaiseEvent Modified(Nothing, Nothing)
        Return True
    End Function
    ''' <summary>
    ''' Returns True without touching the database when nothing changed. Otherwise it saves only the
    ''' current mode's entries, including those marked deleted, and clears the change state. Any
    ''' exception is reported and returns False, and m_modified stays set so a later call can retry.
    ''' </summary>
    Public Function UpdateOk() As Boolean
        If Not m_modified Then
            Return True
        Else
            Using CalendarDB = New Calendar(CoreV4.Common.ConnectionKey)
                Try
                    Dim UpdateContext As New Tortenix.DataObject.UpdateContext(CoreV4.Common.CurrenttblUser.UserID, m_FunctionKey)
                    CalendarDB.UpdateCalendarExcludeDate(UpdateContext, Me.GetCalendarExcludeDateListForDisplayMode)
                    m_firstDateChanged = Nothing
                    m_lastDateChanged = Nothing
                    m_modified = False
                    Return True
                Catch ex As Exception
                    CoreFunctions.ShowErrorMessage("There was a problem with saving the unavailable time.", "Update Error")
                    Return False
                End Try
            End Using
        End If
    End Function
    ''' <summary>
    ''' Global mode loads a fresh list of global entries only; those are the editable days here, so
    ''' no red service-wide marking is drawn.
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String)
        m_FunctionKey = FunctionKey
        m_DisplayMode = DisplayModeEnum.GlobalNonWorkingTime
        m_tblCalendarExcludeDateList = New List(Of tblCalendarExcludeDate)
        Using CalendarDB = New Calendar(CoreV4.Common.ConnectionKey)
            CalendarDB.GetCalendarExcludeDateGlobalOnly(m_tblCalendarExcludeDateList)
        End Using
        DisplayData()
    End Sub

    Public Sub Display(ByVal FunctionKey As String, tblProvisionType As tblProvisionType)
        ' This will show the service wideRegister dates for the given provision type for this academic year
        ' if ProvisionType is New then the Service wide data should be shown and the user is 
        ' creating a provision type.
        ' The user can change the unavailable days which will cause cancelled provisions
        ' HOWEVER - the screen closing / saving and closing actions must cause all the provision schedules to be deleted 
        '           and a complete rediary for ALL of this providers other provision types
        m_FunctionKey = FunctionKey
        m_DisplayMode = DisplayModeEnum.ProvisionType
        m_tblProvisionType = tblProvisionType
        m_tblCalendarExcludeDateList = New List(Of tblCalendarExcludeDate)
        Using CalendarDB = New Calendar(CoreV4.Common.ConnectionKey)
            CalendarDB.GetCalendarExcludeDateByProvisionType(tblProvisionType.ProvisionType, True, m_tblCalendarExcludeDateList)
        End Using
        ' DisplayData gives IsGlobal entries in this list red text, and this provision type's
        ' entries the dark red selected look.
        DisplayData()
    End Sub

    ''' <summary>
    ''' Schedule mode keeps references to the caller's lists and limits the calendar to fromDate
    ''' through todate, starting the multi-month view at fromDate's month. The activity plan, venue
    ''' and tuition lists are used only by RediariseInMemorySchedule.
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String, ContactID As Guid, fromDate As Date, todate As Date, tblActivityPlanList As List(Of tblActivityPlan), tblDiaryVenueList As List(Of tblDiaryVenue), tblPupilTuitionList As List(Of tblPupilTuition), tblCalendarExcludeDateList As List(Of tblCalendarExcludeDate))
        m_FunctionKey = FunctionKey
        m_DisplayMode = DisplayModeEnum.Schedule
        m_ContactID = ContactID
        m_tblCalendarExcludeDateList = tblCalendarExcludeDateList
        m_tblActivityPlanList = tblActivityPlanList
        m_tblDiaryVenueList = tblDiaryVenueList
        m_tblPupilTuitionList = tblPupilTuitionList
        UltraCalendarInfo1.MinDate = fromDate
        UltraCalendarInfo1.MaxDate = todate
        UltraMonthViewMulti1.FirstMonth = UltraMonthViewMulti1.CalendarInfo.GetMonth(fromDate.Month, fromDate.Year)
        DisplayData()
    End Sub
    ''' <summary>
    ''' Same as the contact schedule overload, but the tuition list is replaced by a new empty one,
    ''' so rediarising in group mode passes no pupil tuition.
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String, ByVal GroupID As Guid, fromDate As Date, todate As Date, tblActivityPlanList As List(Of tblActivityPlan), tblDiaryVenueList As List(Of tblDiaryVenue), ByVal tblCalendarExcludeDateList As List(Of tblCalendarExcludeDate))
        m_FunctionKey = FunctionKey
        m_DisplayMode = DisplayModeEnum.GroupSchedule
        m_GroupID = GroupID
        m_tblCalendarExcludeDateList = tblCalendarExcludeDateList
        m_tblActivityPlanList = tblActivityPlanList
        m_tblDiaryVenueList = tblDiaryVenueList
        m_tblPupilTuitionList = New List(Of tblPupilTuition)
        UltraCalendarInfo1.MinDate = fromDate
        UltraCalendarInfo1.MaxDate = todate
        UltraMonthViewMulti1.FirstMonth = UltraMonthViewMulti1.CalendarInfo.GetMonth(fromDate.Month, fromDate.Year)
        DisplayData()
    End Sub
    ''' <summary>
    ''' Resets every day look, then gives global days red text (except in global mode) and the
    ''' current mode's non-deleted entries the selected look. BeginUpdate and EndUpdate sit in
    ''' Try/Finally, so painting is re-enabled even when an exception is rethrown. It ends with no
    ''' change range and unmodified, because the view now matches the list.
    ''' </summary>
    Private Sub DisplayData()
        UltraCalendarLook1.Reset()
        Try
            UltraMonthViewMulti1.BeginUpdate()
            If m_DisplayMode <> DisplayModeEnum.GlobalNonWorkingTime Then
                For Each CalendarExcludeDate In GetCalendarExcludeDateListGlobalOnly()
                    Me.SetServiceWideDayAppearance(CalendarExcludeDate.FromDate)
                Next
            End If

            For Each CalendarExcludeDate In GetCalendarExcludeDateListForDisplayMode()
                If CalendarExcludeDate.ChangeTracker.State <> ObjectState.Deleted Then
                    Me.SetDayAppearance(CalendarExcludeDate.FromDate, True)
                End If
            Next
            m_firstDateChanged = Nothing
            m_lastDateChanged = Nothing
        Catch ex As Exception
            Throw
        Finally
            UltraMonthViewMulti1.EndUpdate()
        End Try
        m_modified = False
    End Sub
    ''' <summary>
    ''' True once any day has been toggled since the last load, save, confirm or rediarise; it
    ''' relies on Nothing meaning unset.
    ''' </summary>
    Public Function RediariseInMemoryScheduleIsRequired() As Boolean
        If m_firstDateChanged = Nothing Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Reruns every schedule against the current in-memory exclusion, venue and tuition lists, then
    ''' clears the changed range. m_modified is left untouched, so a later UpdateOk still saves. It
    ''' needs a schedule or group Display call first, because only those set the activity plan list.
    ''' </summary>
    Public Sub RediariseInMemorySchedule(tblProvisionTypeList As List(Of tblProvisionType), UseProvisionMaxSessions As Boolean)
        'Useful little routine for getting all schedules, and rediary
        Using ScheduleDB = New Schedule(CoreV4.Common.ConnectionKey)
            ' Flattens plans to provisions to schedules; plans with HideActivityPlan true
            ' contribute none.
            For Each Schedule In m_tblActivityPlanList.Where(Function(O) O.HideActivityPlan = False).SelectMany(Function(O) O.tblProvisions).SelectMany(Function(O) O.tblSchedules)
                ScheduleDB.RediariseSchedule(Schedule, m_tblDiaryVenueList, m_tblPupilTuitionList, m_tblCalendarExcludeDateList, tblProvisionTypeList, UseProvisionMaxSessions)
            Next
        End Using
        m_firstDateChanged = Nothing
        m_lastDateChanged = Nothing
    End Sub
#End Region

#Region "Private procedures"
    Private Enum DisplayModeEnum
        GlobalNonWorkingTime
        ProvisionType
        Schedule
        GroupSchedule
    End Enum
    Private m_DisplayMode As DisplayModeEnum
    Private Delegate Sub SetSelectedDates()
    ''' <summary>
    ''' Only ForeColor is set, so a global day can also show the current mode's dark red background.
    ''' </summary>
    Private Sub SetServiceWideDayAppearance(ByVal day As Date)
        UltraCalendarLook1.GetDayLook(day, True).Appearance.ForeColor = Color.Red
    End Sub
    ''' <summary>
    ''' Selected days get a dark red background and bold font; deselecting resets both to their
    ''' defaults rather than to a stored look. The month view's own selected ranges are cleared each
    ''' time, so only the painted looks show excluded days.
    ''' </summary>
    Private Sub SetDayAppearance(ByVal day As Date, selected As Boolean)
        Dim DayLook As DayLook = UltraCalendarLook1.GetDayLook(day, True)
        If selected Then
            UltraCalendarLook1.GetDayLook(day, True).Appearance.BackColor = Color.DarkRed
            UltraCalendarLook1.GetDayLook(day, True).Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        Else
            UltraCalendarLook1.GetDayLook(day, True).Appearance.ResetBackColor()
            UltraCalendarLook1.GetDayLook(day, True).Appearance.FontData.ResetBold()
        End If
        UltraMonthViewMulti1.CalendarInfo.SelectedDateRanges.Clear()
    End Sub
    ''' <summary>
    ''' A press outside any day leaves m_SelectedDate1 as Nothing, because every MouseUp path resets
    ''' it, and the matching MouseUp then does nothing.
    ''' </summary>
    Private Sub UltraMonthViewMulti1_MouseDown(sender As Object, e As MouseEventArgs) Handles UltraMonthViewMulti1.MouseDown
        If Not UltraMonthViewMulti1.GetDayFromPoint(e.X, e.Y) Is Nothing Then
            m_SelectedDate1 = UltraMonthViewMulti1.GetDayFromPoint(e.X, e.Y).Date
        End If
    End Sub
    ''' <summary>
    ''' Releasing on the pressed day toggles that one day; releasing on another day treats the
    ''' inclusive span between the two as a drag, in either direction.
    ''' </summary>
    Private Sub UltraMonthViewMulti1_MouseUp(sender As Object, e As MouseEventArgs) Handles UltraMonthViewMulti1.MouseUp
        If Not UltraMonthViewMulti1.GetDayFromPoint(e.X, e.Y) Is Nothing AndAlso m_SelectedDate1 <> Nothing Then
            Dim SelectedDate2 As Date = UltraMonthViewMulti1.GetDayFromPoint(e.X, e.Y).Date
            If m_SelectedDate1 = SelectedDate2 Then
                ' This is a single mouse click rather than a click drag
                Dim IsSelected As Boolean = False
                ' Only the current mode's entries are checked, so clicking a global day in
                ' provision-type mode adds a provision-type entry rather than removing the global
                ' one.
                For Each CalendarExcludeDate In GetCalendarExcludeDateListForDisplayMode()
                    If CalendarExcludeDate.ChangeTracker.State <> ObjectState.Deleted Then
                        If CalendarExcludeDate.FromDate = UltraMonthViewMulti1.GetDayFromPoint(e.X, e.Y).Date Then
                            'Area is selected - user clicked again - remove it!
                            If CalendarExcludeDate.ChangeTracker.State = ObjectState.Added Then
                                ' The loop runs over a filtered copy made by ToList, so removing
                                ' from the underlying list does not disturb it, and Exit Sub
                                ' follows at once.
                                m_tblCalendarExcludeDateList.Remove(CalendarExcludeDate)
                            Else
                                CalendarExcludeDate.MarkAsDeleted()
                            End If
                            Me.SetDayAppearance(SelectedDate2, False)
                            m_SelectedDate1 = Nothing
                            updateDateChanged(SelectedDate2)
                            Exit Sub
                        End If
                    End If
                Next
                'Not selected, add it!
                Me.SetDayAppearance(SelectedDate2, True)
                ' Tracking starts before the fields are set; later toggles check its ChangeTracker
                ' state for Added to decide between removing it and marking it deleted.
                Dim NewCalendarExcludeDate As New tblCalendarExcludeDate
                NewCalendarExcludeDate.StartTrackingAll()
                With NewCalendarExcludeDate
                    Select Case m_DisplayMode
                        Case DisplayModeEnum.GlobalNonWorkingTime
                            .IsGlobal = True
                        Case DisplayModeEnum.ProvisionType
                            .ProvisionType = m_tblProvisionType.ProvisionType
                        Case DisplayModeEnum.Schedule
                            .ContactID = m_ContactID
                        Case DisplayModeEnum.GroupSchedule
                            .GroupID = m_GroupID
                    End Select
                    .FromDate = SelectedDate2
                End With
                m_tblCalendarExcludeDateList.Add(NewCalendarExcludeDate)
                updateDateChanged(SelectedDate2)
            Else
                ' This is a click drag - therefore we are selecting a range of dates
                Dim firstdate As Date
                Dim lastdate As Date
                ' Orders the ends, so dragging from the 10th back to the 3rd gives firstdate the
                ' 3rd and lastdate the 10th.
                If SelectedDate2 > m_SelectedDate1 Then
                    firstdate = m_SelectedDate1
                    lastdate = SelectedDate2
                Else
                    firstdate = SelectedDate2
                    lastdate = m_SelectedDate1
                End If

                Dim doselect As Boolean = True
                Dim date1 As Date = firstdate
                ' Scans the span day by day. The first day with no live entry turns the whole drag
                ' into a select, which adds only the missing days; only when every day already has
                ' an entry does the drag deselect them all. For example, dragging the 3rd to the
                ' 5th with only the 4th set adds the 3rd and 5th.
                While date1 <= lastdate
                    'Is it selected or not
                    Dim anySet As Boolean = False
                    For Each CalendarExcludeDate In GetCalendarExcludeDateListForDisplayMode()
                        If CalendarExcludeDate.ChangeTracker.State <> ObjectState.Deleted Then
                            If CalendarExcludeDate.FromDate = date1 Then
                                anySet = True
                            End If
                        End If
                    Next
                    If Not anySet Then
                        Me.SelectRange(firstdate, lastdate, True)
                        m_SelectedDate1 = Nothing
                        Exit Sub
                    End If
                    date1 = date1.AddDays(1)
                End While
                ' All of these were selected, therefore deselect them
                Me.SelectRange(firstdate, lastdate, False)
                m_SelectedDate1 = Nothing
            End If
        End If
        m_SelectedDate1 = Nothing
    End Sub

    ''' <summary>
    ''' Widens the changed range to include newDate. Toggling the 12th and then the 5th gives a
    ''' range of the 5th to the 12th; a Nothing bound counts as unset, so the first toggle sets both
    ''' ends.
    ''' </summary>
    Private Sub updateDateChanged(ByVal newDate As Date)
        ' track what's changed during this mngt action - except for cancel action
        If m_firstDateChanged = Nothing OrElse m_firstDateChanged > newDate Then m_firstDateChanged = newDate
        If m_lastDateChanged = Nothing OrElse m_lastDateChanged < newDate Then m_lastDateChanged = newDate
        m_modified = True
        ' set modified flag and fire event for the form to alarm and disable the New Unavailable menu button
        RaiseEvent Modified(m_firstDateChanged, m_lastDateChanged)
    End Sub

    ''' <summary>
    ''' Both ends are recorded first, raising Modified twice. This way the changed range covers the
    ''' whole drag, even where some days were already in the wanted state.
    ''' </summary>
    Private Sub SelectRange(ByVal date1 As Date, date2 As Date, selectrange As Boolean)
        updateDateChanged(date1)
        updateDateChanged(date2)
        If selectrange Then
            UltraMonthViewMulti1.BeginUpdate()
            Dim date3 As Date = date1
            While date3 <= date2
                'Is it selected or not
                Dim anySet As Boolean = False
                ' One live entry per day is enough; Exit For stops at the first match.
                For Each CalendarExcludeDate In GetCalendarExcludeDateListForDisplayMode()
                    If CalendarExcludeDate.ChangeTracker.State <> ObjectState.Deleted Then
                        If CalendarExcludeDate.FromDate = date3 Then
                            anySet = True
                            Exit For
                        End If
                    End If
                Next
                If Not anySet Then
                    'Add it
                    Me.SetDayAppearance(date3, True)
                    Dim NewCalendarExcludeDate As New tblCalendarExcludeDate
                    NewCalendarExcludeDate.StartTrackingAll()
                    With NewCalendarExcludeDate
                        Select Case m_DisplayMode
                            Case DisplayModeEnum.GlobalNonWorkingTime
                                .IsGlobal = True
                            Case DisplayModeEnum.ProvisionType
                                .ProvisionType = m_tblProvisionType.ProvisionType
                            Case DisplayModeEnum.Schedule
                                .ContactID = m_ContactID
                            Case DisplayModeEnum.GroupSchedule
                                .GroupID = m_GroupID
                        End Select
                        .FromDate = date3
                    End With
                    m_tblCalendarExcludeDateList.Add(NewCalendarExcludeDate)
                End If
                date3 = date3.AddDays(1)
            End While
            UltraMonthViewMulti1.EndUpdate()
        Else
            ' Clears at most one live entry per day, using the same remove-or-mark-deleted rule as
            ' a single click.
            Dim date3 As Date = date1
            UltraMonthViewMulti1.BeginUpdate()
            While date3 <= date2
                For Each CalendarExcludeDate In GetCalendarExcludeDateListForDisplayMode()
                    If CalendarExcludeDate.ChangeTracker.State <> ObjectState.Deleted Then
                        If CalendarExcludeDate.FromDate = date3 Then
                            'clear on single date
                            SetDayAppearance(date3, False)
                            If CalendarExcludeDate.ChangeTracker.State = ObjectState.Added Then
                                m_tblCalendarExcludeDateList.Remove(CalendarExcludeDate)
                            Else
                                CalendarExcludeDate.MarkAsDeleted()
                            End If
                            ' Leaving the loop right after the removal keeps the filtered copy and
                            ' the underlying list from being used out of step for this day.
                            Exit For
                        End If
                    End If
                Next
                date3 = date3.AddDays(1)
            End While
            UltraMonthViewMulti1.EndUpdate()
        End If
    End Sub
#End Region

#Region "procedures"
    ''' <summary>
    ''' Every global entry regardless of its tracking state; DisplayData uses these only for the red
    ''' text and skips this call in global mode.
    ''' </summary>
    Private Function GetCalendarExcludeDateListGlobalOnly() As List(Of tblCalendarExcludeDate)
        Return m_tblCalendarExcludeDateList.Where(Function(O) O.IsGlobal = True).ToList
    End Function

    ''' <summary>
    ''' Returns a fresh filtered copy of the shared list holding the entries owned by the current
    ''' mode. Deleted entries are included, so callers must check ChangeTracker state. Because it is
    ''' a copy, callers can remove from m_tblCalendarExcludeDateList while looping. HasValue is
    ''' tested before each nullable comparison, so entries with no owner of that kind are left out.
    ''' </summary>
    Private Function GetCalendarExcludeDateListForDisplayMode() As List(Of tblCalendarExcludeDate)
        Select Case m_DisplayMode
            Case DisplayModeEnum.GlobalNonWorkingTime
                Return m_tblCalendarExcludeDateList.Where(Function(O) O.IsGlobal = True).ToList
            Case DisplayModeEnum.ProvisionType
                Return m_tblCalendarExcludeDateList.Where(Function(O) O.ProvisionType.HasValue AndAlso O.ProvisionType = m_tblProvisionType.ProvisionType).ToList
            Case DisplayModeEnum.Schedule
                Return m_tblCalendarExcludeDateList.Where(Function(O) O.ContactID.HasValue AndAlso O.ContactID = m_ContactID).ToList
            Case DisplayModeEnum.GroupSchedule
                Return m_tblCalendarExcludeDateList.Where(Function(O) O.GroupID.HasValue AndAlso O.GroupID = m_GroupID).ToList
            Case Else
                Return Nothing
        End Select
    End Function
#End Region

End Class
