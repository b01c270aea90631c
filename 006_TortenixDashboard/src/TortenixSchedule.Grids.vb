Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars

Partial Public Class TortenixSchedule
    Inherits System.Windows.Forms.UserControl

#Region "Events and Enums"

    ''' <summary>
    ''' Reports save progress to the host: a message and a percentage, 0 when the work is done.
    ''' </summary>
    Public Delegate Sub ProgressPercentageEventHandler(ByVal msg As String, ByVal Percentage As Integer)

    ''' <summary>
    ''' The waiting list is read on the first switch to the waiting list view after each Display.
    ''' </summary>
    Private Enum WaitingListStateEnum
        NotLoaded
        Loaded
    End Enum

#End Region

#Region "Properties"

    ''' <summary>
    ''' The provision type whose activity plans the grid and the total duration show.
    ''' </summary>
    Public Property CurrentProvisionType As Guid
        Get
            Return m_CurrentProvisionType
        End Get
        Set(value As Guid)
            m_CurrentProvisionType = value
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Read-only schedule: no cell of the three grids can be changed and the ribbon groups that
    ''' add or remove activities, requirements, diary items, pupils and waiting list entries stay
    ''' hidden.
    ''' </summary>
    Public Sub LockSchedule()
        m_LockSchedule = True
        For Each grid As UltraGrid In New UltraGrid() {dgActivityPlan, dgProvision, dgSchedule, dgWaitingList}
            grid.DisplayLayout.Override.AllowUpdate = DefaultableBoolean.False
            grid.DisplayLayout.Override.AllowDelete = DefaultableBoolean.False
            grid.DisplayLayout.Override.AllowAddNew = AllowAddNew.No
        Next
    End Sub

    ''' <summary>
    ''' Handles the schedule's own tools (keys with the "Schedule_" prefix). Returns False for any
    ''' other tool so the host can pass it on.
    ''' </summary>
    Public Function RibbonToolClick(ByVal e As ToolClickEventArgs, ByVal PopupMenu As Boolean) As Boolean

        Dim ToolKey As String = e.Tool.Key
        If Not ToolKey.StartsWith("Schedule_") Then Return False

        ' Provision type filter buttons made by InitSchedule.
        If ToolKey.StartsWith("Schedule_ProvisionTypeFilter_") Then
            Dim item As dtoProvisionTypeLookup = CType(e.Tool.SharedProps.Tag, dtoProvisionTypeLookup)
            CurrentProvisionType = item.ID.Value
            m_CurrentProvisionTypeDsc = item.ProvisionTypeDsc
            RefreshActivityPlanFilter()
            DisplayCurrentViewLabel()
            Return True
        End If

        ' The diary's own view commands.
        If TortenixDiary1.ProcessCommand(ToolKey) Then Return True
        ' The diary list's make-up lesson commands.
        If TortenixScheduleDiary1.ProcessCommand(ToolKey) Then Return True

        Select Case ToolKey
            Case "Schedule_Activities"
                tcMainDisplay.SelectedTab = tcMainDisplay.Tabs("Activities")
                doFormLayout(ToolKey)

            Case "Schedule_Diary"
                EnsureAllActivityPlansLoaded(False)
                tcMainDisplay.SelectedTab = tcMainDisplay.Tabs("Diary")
                TortenixDiary1.Display(If(m_ownerType = "T", TortenixScheduleDiary.DisplayModeEnum.Teacher, TortenixScheduleDiary.DisplayModeEnum.Venue),
                                       m_ownerId, m_FromDate, m_Todate, m_tblActivityPlanList, m_tblDiaryVenueList, m_tblPupilTuitionList,
                                       m_htVenueRooms, m_htTeachers, m_htTaskResultRow)
                doFormLayout(ToolKey)

            Case "Schedule_Pupils"
                tcMainDisplay.SelectedTab = tcMainDisplay.Tabs("Activities")
                doFormLayout(ToolKey)

            Case "Schedule_NonWorkingTime"
                EnsureAllActivityPlansLoaded(False)
                If m_ownerType = "G" Then
                    TortenixNonWorkingTime1.Display(UpdateContext.FunctionKey, m_ownerId, m_FromDate, m_Todate, m_tblActivityPlanList, m_tblDiaryVenueList, m_tblCalendarExcludeDateList)
                Else
                    TortenixNonWorkingTime1.Display(UpdateContext.FunctionKey, m_ownerId, m_FromDate, m_Todate, m_tblActivityPlanList, m_tblDiaryVenueList, m_tblPupilTuitionList, m_tblCalendarExcludeDateList)
                End If
                doFormLayout(ToolKey)

            Case "Schedule_WaitingList"
                tcMainDisplay.SelectedTab = tcMainDisplay.Tabs("Activities")
                If m_WaitingListState = WaitingListStateEnum.NotLoaded Then
                    Using waitingListDao As New PupilWaitingList(Common.ConnectionKey)
                        m_tblPupilWaitingListList = waitingListDao.GetPupilWaitingForVenueContactID(m_ownerType, m_ownerId, False)
                    End Using
                    bsPupilWaitingList.DataSource = m_tblPupilWaitingListList
                    m_WaitingListState = WaitingListStateEnum.Loaded
                End If
                doFormLayout(ToolKey)

            Case "Schedule_Provisions"
                ' Toggles the provisions panel beside the activity plans.
                SetProvisionsVisibility(SplitActivityPlan_Detail.Panel2Collapsed)

            Case "Schedule_DiaryPrint"
                TortenixDiary1.PrintSchedule()

            Case Else
                Return False
        End Select

        DisplayCurrentViewLabel()
        Return True

    End Function

#End Region

#Region "Loading"

    ''' <summary>
    ''' Reads the owner's activity plans for the selected academic year into the list the grids,
    ''' diary and pupils controls share.
    ''' </summary>
    Private Sub GetSchedule()

        Dim plans As List(Of tblActivityPlan)
        Using scheduleDao As New Schedule(Common.ConnectionKey)
            Select Case m_ownerType
                Case "T"
                    plans = scheduleDao.GetActivityPlanListByTeacher(m_ownerId, m_FromDate, m_Todate, False)
                Case "G"
                    plans = scheduleDao.GetActivityPlanListByGroup(m_ownerId, m_FromDate, m_Todate, False)
                Case Else
                    plans = scheduleDao.GetActivityPlanListByVenue(m_ownerId, m_FromDate, m_Todate, False)
            End Select
        End Using

        m_tblActivityPlanList.Clear()
        m_tblActivityPlanList.AddRange(plans)
        m_ActivityPlanProvisionsInMemory.Clear()
        ActivityPlansRead = m_tblActivityPlanList.Count

        Using provisionTypeDao As New ProvisionType(Common.ConnectionKey)
            m_tblProvisionTypeList.Clear()
            For Each provisionTypeId As Guid In (From o In m_tblActivityPlanList Select o.ProvisionType).Distinct
                m_tblProvisionTypeList.Add(provisionTypeDao.GetProvisionType(provisionTypeId))
            Next
        End Using

        bsActivityPlan.DataSource = m_tblActivityPlanList
        RefreshActivityPlanFilter()

    End Sub

    ''' <summary>
    ''' The provisions (with their schedules and diary entries) of an activity plan are read the
    ''' first time the plan is shown; later calls find them in memory.
    ''' </summary>
    Private Sub EnsureProvisionsLoadedForActivityPlan(ByVal ActivityPlan As Guid)

        If m_ActivityPlanProvisionsInMemory.Contains(ActivityPlan) Then Return

        Dim tblActivityPlan As tblActivityPlan = m_tblActivityPlanList.FirstOrDefault(Function(o) o.ActivityPlan = ActivityPlan)
        If tblActivityPlan Is Nothing Then Return

        Using scheduleDao As New Schedule(Common.ConnectionKey)
            Dim provisions As List(Of tblProvision) = scheduleDao.GetScheduleProvisionsByActivityPlan(ActivityPlan, m_FromDate, m_Todate, False)
            tblActivityPlan.tblProvisions.Clear()
            For Each tblProvision As tblProvision In provisions
                tblActivityPlan.tblProvisions.Add(tblProvision)
                For Each tblSchedule As tblSchedule In tblProvision.tblSchedules
                    For Each tblDiaryVenue As tblDiaryVenue In tblSchedule.tblDiaryVenues
                        If Not m_tblDiaryVenueList.Contains(tblDiaryVenue) Then m_tblDiaryVenueList.Add(tblDiaryVenue)
                    Next
                Next
            Next
        End Using

        m_ActivityPlanProvisionsInMemory.Add(ActivityPlan)

    End Sub

    ''' <summary>
    ''' Loads the provisions of every activity plan (those of all provision types, or only those
    ''' the grid shows when VisibleOnly is True).
    ''' </summary>
    Private Sub EnsureAllActivityPlansLoaded(ByVal VisibleOnly As Boolean)
        For Each tblActivityPlan As tblActivityPlan In m_tblActivityPlanList.ToList
            If VisibleOnly AndAlso (tblActivityPlan.ProvisionType <> CurrentProvisionType OrElse tblActivityPlan.HideActivityPlan) Then Continue For
            EnsureProvisionsLoadedForActivityPlan(tblActivityPlan.ActivityPlan)
        Next
    End Sub

    ''' <summary>
    ''' An academic year runs for twelve months from the education parameter's start month.
    ''' </summary>
    Private Sub getAcademicYearRange(ByVal AcademicYear As Integer, ByRef dateFrom As Date, ByRef dateTo As Date)
        Dim startMonth As Integer = m_tblParameterEducation.StartAcademicYearMonth
        If startMonth < 1 OrElse startMonth > 12 Then startMonth = 9
        dateFrom = New Date(AcademicYear, startMonth, 1)
        dateTo = dateFrom.AddYears(1).AddDays(-1)
    End Sub

    ''' <summary>
    ''' Fills the academic year combo with the years around today's, the current one selected.
    ''' </summary>
    Private Sub LookupAcademicYears()
        Dim startMonth As Integer = m_tblParameterEducation.StartAcademicYearMonth
        If startMonth < 1 OrElse startMonth > 12 Then startMonth = 9
        Dim currentYear As Integer = If(Today.Month >= startMonth, Today.Year, Today.Year - 1)
        Dim years As New DataTable
        years.Columns.Add("Year", GetType(Integer))
        years.Columns.Add("Description", GetType(String))
        For year As Integer = currentYear - 5 To currentYear + 1
            years.Rows.Add(year, String.Format("{0}/{1:00}", year, (year + 1) Mod 100))
        Next
        cbxAcademicYear.DataSource = years
        cbxAcademicYear.ValueMember = "Year"
        cbxAcademicYear.DisplayMember = "Description"
        cbxAcademicYear.Value = currentYear
    End Sub

#End Region

#Region "Display"

    ''' <summary>
    ''' Shows only the activity plans of the current provision type that are not hidden.
    ''' </summary>
    Private Sub RefreshActivityPlanFilter()
        For Each row As UltraGridRow In dgActivityPlan.Rows
            If row.IsDataRow Then SetActivityPlanRowVisibility(row)
        Next
        CalculateScheduleStats()
    End Sub

    Private Sub SetActivityPlanRowVisibility(ByVal row As UltraGridRow)
        Dim tblActivityPlan As tblActivityPlan = TryCast(row.ListObject, tblActivityPlan)
        If tblActivityPlan Is Nothing Then Return
        row.Hidden = tblActivityPlan.HideActivityPlan OrElse tblActivityPlan.ProvisionType <> CurrentProvisionType
    End Sub

    Private Sub DisplayCurrentViewLabel()
        Dim view As String = "Activities"
        If tcMainDisplay.SelectedTab IsNot Nothing Then view = tcMainDisplay.SelectedTab.Text
        lblCurrentView.Text = String.Format("{0} - {1} ({2})", m_ownerName, view, m_CurrentProvisionTypeDsc)
    End Sub

    ''' <summary>
    ''' The schedule grid is sized to its rows, up to half of the provision panel.
    ''' </summary>
    Private Sub RefreshScheduleHeight()
        Dim rowHeight As Integer = dgSchedule.DisplayLayout.Override.DefaultRowHeight
        If rowHeight <= 0 Then rowHeight = 20
        Dim wanted As Integer = (dgSchedule.Rows.Count + 2) * rowHeight
        Dim maxHeight As Integer = Math.Max(SplitProvision_Detail.Height \ 2, rowHeight * 3)
        SplitProvision_Detail.SplitterDistance = Math.Max(SplitProvision_Detail.Panel1MinSize, SplitProvision_Detail.Height - Math.Min(wanted, maxHeight))
    End Sub

    ''' <summary>
    ''' Reapplies each provision row's teacher involvement and each activity plan row's visibility.
    ''' </summary>
    Private Sub FormatGridRows()
        For Each row As UltraGridRow In dgProvision.Rows
            If row.IsDataRow Then refreshProvisionTeacherInvolvement(row)
        Next
        For Each row As UltraGridRow In dgActivityPlan.Rows
            If row.IsDataRow Then SetActivityPlanRowVisibility(row)
        Next
    End Sub

    ''' <summary>
    ''' For a teacher's schedule, marks the provisions that the teacher teaches in.
    ''' </summary>
    Private Sub refreshProvisionTeacherInvolvement(ByVal row As UltraGridRow)
        Dim tblProvision As tblProvision = TryCast(row.ListObject, tblProvision)
        If tblProvision Is Nothing OrElse m_ownerType <> "T" Then Return
        Dim involved As Boolean = tblProvision.tblSchedules.Any(Function(s) s.tblTeacherContractLineDetails.Any(Function(t) t.TeacherId = m_ownerId))
        row.Cells("TeacherInvolvementIndicator").Value = If(involved, "Teaching", "")
    End Sub

#End Region

#Region "Modified"

    Private Sub modified()
        m_modified = True
        If m_dModifiedCallBack IsNot Nothing Then m_dModifiedCallBack.DynamicInvoke()
    End Sub

    Private Sub ActivityPlanListModified()
        bsActivityPlan.ResetBindings(False)
        RefreshActivityPlanFilter()
        modified()
    End Sub

#End Region

#Region "Grid Handlers"

    Private Sub dgActivityPlan_InitializeRow(ByVal sender As Object, ByVal e As InitializeRowEventArgs)
        If e.Row.IsDataRow Then SetActivityPlanRowVisibility(e.Row)
    End Sub

    Private Sub dgActivityPlan_BeforeCellUpdate(ByVal sender As Object, ByVal e As BeforeCellUpdateEventArgs)
        If m_LockSchedule Then e.Cancel = True
    End Sub

    Private Sub dgActivityPlan_AfterCellUpdate(ByVal sender As Object, ByVal e As CellEventArgs)
        If e.Cell.Column.Key = "HideActivityPlan" Then SetActivityPlanRowVisibility(e.Cell.Row)
        CalculateScheduleStats()
        modified()
    End Sub

    Private Sub dgActivityPlan_AfterRowActivate(ByVal sender As Object, ByVal e As EventArgs)
        Dim row As UltraGridRow = dgActivityPlan.ActiveRow
        If row Is Nothing OrElse Not row.IsDataRow Then Return
        EnsureProvisionsLoadedForActivityPlan(CType(row.Cells("ActivityPlan").Value, Guid))
        bsProvision.ResetBindings(False)
        FormatGridRows()
        If dgProvision.Rows.GetFilteredInNonGroupByRows.Length > 0 Then
            dgProvision.Rows.GetFilteredInNonGroupByRows(0).Activate()
        End If
    End Sub

    Private Sub dgProvision_InitializeRow(ByVal sender As Object, ByVal e As InitializeRowEventArgs)
        If e.Row.IsDataRow Then refreshProvisionTeacherInvolvement(e.Row)
    End Sub

    Private Sub dgProvision_BeforeCellUpdate(ByVal sender As Object, ByVal e As BeforeCellUpdateEventArgs)
        If m_LockSchedule Then e.Cancel = True
    End Sub

    Private Sub dgProvision_AfterCellUpdate(ByVal sender As Object, ByVal e As CellEventArgs)
        Dim tblProvision As tblProvision = TryCast(e.Cell.Row.ListObject, tblProvision)
        If tblProvision IsNot Nothing Then
            UpdateBilling(tblProvision)
            refreshProvisionTeacherInvolvement(e.Cell.Row)
        End If
        modified()
    End Sub

    Private Sub dgProvision_AfterRowActivate(ByVal sender As Object, ByVal e As EventArgs)
        Dim row As UltraGridRow = dgProvision.ActiveRow
        If row Is Nothing OrElse Not row.IsDataRow Then Return
        Dim tblProvision As tblProvision = CType(row.ListObject, tblProvision)
        bsSchedule.DataSource = tblProvision.tblSchedules
        TortenixSchedulePupils1.SelectedProvision = tblProvision
        RefreshScheduleHeight()
    End Sub

    ''' <summary>
    ''' The diary list shows the sessions of the active schedule.
    ''' </summary>
    Private Sub dgSchedule_AfterRowActivate(ByVal sender As Object, ByVal e As EventArgs) Handles dgSchedule.AfterRowActivate
        TortenixScheduleDiary1.SelectedSchedule = If(dgSchedule.ActiveRow Is Nothing, Nothing, TryCast(dgSchedule.ActiveRow.ListObject, tblSchedule))
    End Sub

    Private Sub dgSchedule_AddCellUpdateHandlers()
        If Not m_dgScheduleHandlersEnabled Then
            AddHandler dgSchedule.AfterCellUpdate, AddressOf dgSchedule_AfterCellUpdate
            AddHandler dgSchedule.BeforeCellUpdate, AddressOf dgSchedule_BeforeCellUpdate
            m_dgScheduleHandlersEnabled = True
        End If
    End Sub

    Private Sub dgSchedule_BeforeCellUpdate(ByVal sender As Object, ByVal e As BeforeCellUpdateEventArgs)
        If m_LockSchedule Then e.Cancel = True
    End Sub

    Private Sub dgSchedule_AfterCellUpdate(ByVal sender As Object, ByVal e As CellEventArgs)
        Dim tblSchedule As tblSchedule = TryCast(e.Cell.Row.ListObject, tblSchedule)
        If tblSchedule IsNot Nothing AndAlso tblSchedule.tblProvision IsNot Nothing Then
            UpdateBilling(tblSchedule.tblProvision)
        End If
        modified()
    End Sub

#End Region

End Class

''' <summary>
''' Paints the activity plan grid's lesson day and time cells in the highlight colour, so the
''' columns the plans are ordered by stand out.
''' </summary>
Public Class GridDrawFilter
    Implements IUIElementDrawFilter

    Public Function GetPhasesToFilter(ByRef drawParams As UIElementDrawParams) As DrawPhase Implements IUIElementDrawFilter.GetPhasesToFilter
        Dim cell As UltraGridCell = CType(drawParams.Element.GetContext(GetType(UltraGridCell)), UltraGridCell)
        If cell IsNot Nothing AndAlso (cell.Column.Key = "CurrentLessonDay" OrElse cell.Column.Key = "CurrentLessonTime") Then
            Return DrawPhase.BeforeDrawBackColor
        End If
        Return DrawPhase.None
    End Function

    Public Function DrawElement(ByVal drawPhase As DrawPhase, ByRef drawParams As UIElementDrawParams) As Boolean Implements IUIElementDrawFilter.DrawElement
        Dim appearance As AppearanceData = drawParams.AppearanceData
        appearance.BackColor = SystemColors.Info
        drawParams.AppearanceData = appearance
        ' False leaves the drawing to the grid, now in the highlight colour.
        Return False
    End Function

End Class

''' <summary>
''' Orders lesson days Monday (1) to Sunday (7) and lesson times by time of day alone; cells with
''' no day (0) or no time come last.
''' </summary>
Public Class DayTimeCustomComparer
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim v1 As Object = CType(x, UltraGridCell).Value
        Dim v2 As Object = CType(y, UltraGridCell).Value
        Dim k1 As Double = SortKey(v1)
        Dim k2 As Double = SortKey(v2)
        Return k1.CompareTo(k2)
    End Function

    Private Function SortKey(ByVal value As Object) As Double
        If value Is Nothing OrElse IsDBNull(value) Then Return Double.MaxValue
        If TypeOf value Is Date Then Return CDate(value).TimeOfDay.TotalMinutes
        Dim day As Integer = CInt(value)
        If day = 0 Then Return Double.MaxValue
        Return day
    End Function

End Class
