' Shows diary sessions in day, week and month schedule views, lets the user filter them through a
' check tree, and lets the user drag or resize them, writing changed times back to the diary venue
' records. Display stores the caller's lists and lookup tables and configures bindings and view
' filters. RefeshDiaryAppointmentList then builds the DiaryAppointment wrappers, the teacher and
' room lists and the filter tree. Tree checks rebuild the selected-ID lists and rebind the
' calendar's appointment source. MouseDown handlers record times before a move; drop and mouse-up
' handlers compare against them, validate, run conflict detection and raise Modified.
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinSchedule
Imports Tortenix.CoreV4
Imports System.Collections.Specialized

Public Class TortenixScheduleDiary

    ''' <summary>
    ''' The plan, diary venue and pupil tuition lists are held by reference from Display; the
    ''' appointment list is rebuilt from them by RefeshDiaryAppointmentList.
    ''' </summary>
    Private m_tblActivityPlanList As List(Of tblActivityPlan)
    Private m_tblDiaryVenueList As List(Of tblDiaryVenue)
    Private m_tblPupilTuitionList As List(Of tblPupilTuition)
    Private m_DiaryAppointmentList As List(Of DiaryAppointment)
    ''' <summary>
    ''' The range given to Display, also applied as the calendar's MinDate and MaxDate.
    ''' </summary>
    Private m_diaryDataFromDate As DateTime
    Private m_diaryDataToDate As DateTime
    Private m_DefaultDaysToDisplay As Integer
    ''' <summary>
    ''' In Teacher mode, appointments are shown only when the diary user's ContactId equals this
    ''' value; it is also passed on to the activity form.
    ''' </summary>
    Private m_UserTypeID As Guid
    ''' <summary>
    ''' Room IDs sorted by room description, kept only when they are keys of m_htVenueRooms; each
    ''' becomes a calendar owner and a tree node in Venue mode.
    ''' </summary>
    Private m_VenueRoomIDList As List(Of Guid)
    ''' <summary>
    ''' Both tables map a Guid to the display text used for owners, tree nodes and the property bag.
    ''' </summary>
    Private m_htVenueRooms As Hashtable
    Private m_htTeachers As Hashtable
    Private m_DisplayMode As DisplayModeEnum
    ''' <summary>
    ''' Teachers from the lookup who appear in at least one appointment, in lookup order; these
    ''' become children of the Teachers root node.
    ''' </summary>
    Private m_DiaryTeacherIDList As List(Of Guid)
    Private m_DiaryVenueRoomList As List(Of Guid)
    ''' <summary>
    ''' Re-entry guard for BeforeCheck: that handler sets CheckedState itself, and without this flag
    ''' it would process its own changes again.
    ''' </summary>
    Private m_HandlingCheckEvent As Boolean = False
    ''' <summary>
    ''' The selection lists are rebuilt from the tree on every check and read by
    ''' RefreshAppontmentFilter to filter the bound list.
    ''' </summary>
    Private m_SelectedTeacherList As List(Of Guid)
    Private m_SelectedVenueList As List(Of Guid)
    Private m_SelectedVenueRoomList As List(Of Guid)
    Private m_DiaryPropertyBag As DiaryPropertyBag
    ''' <summary>
    ''' A new Guid for each control instance, used as the key of the "Unspecified" tree node so that
    ''' node can sit in the same selection list as real room IDs.
    ''' </summary>
    Private UnspecifiedVenueRoomID As Guid = Guid.NewGuid()
    ''' <summary>
    ''' The key of the "Rooms" root; BeforeCheck looks for it to decide whether room nodes exist to
    ''' read.
    ''' </summary>
    Private VenueRoomRouteNodeID As Guid = Guid.NewGuid()
    ''' <summary>
    ''' Passed to each view's creation filter at Display time.
    ''' </summary>
    Private m_htTaskResultRow As Hashtable
    Private m_WeekDrawFilter As WeekDrawFilter
    Private m_MonthDrawFilter As MonthDrawFilter
    Private m_DragDropAppointmentIndex As Long
    ''' <summary>
    ''' Keyed by appointment DataKey, these hold each appointment's start and end as they were at
    ''' MouseDown; they are used to detect a real move and to restore times when a move is rejected.
    ''' </summary>
    Private m_hDiaryStartDatesBeforeMove As ListDictionary
    Private m_hDiaryEndDatesBeforeMove As ListDictionary
    ''' <summary>
    ''' Set by the first resize event of a gesture and consumed and cleared on MouseUp.
    ''' </summary>
    Private m_AppointmentBeingResized As Appointment

    ''' <summary>
    ''' Teacher mode produces one appointment per diary user and filters by venue; Venue mode
    ''' produces one per diary venue, uses rooms as owners and filters by teacher and room.
    ''' </summary>
    Public Enum DisplayModeEnum
        Teacher
        Venue
    End Enum

    ''' <summary>
    ''' Raised after a drop, a resize or an edit from the activity form, once conflict detection has
    ''' run.
    ''' </summary>
    Public Event Modified()

    ''' <summary>
    ''' PrintSchedule reads the current view to pick a print style.
    ''' </summary>
    Public Enum enumCurrentView
        DayView
        WeekView
        MonthView
    End Enum

    Private m_currentView As enumCurrentView
    ''' <summary>
    ''' The setter only stores the value; Display resets it to MonthView.
    ''' </summary>
    Public Property CurrentView As enumCurrentView
        Get
            Return m_currentView
        End Get
        Set(value As enumCurrentView)
            m_currentView = value
            Select Case value
                Case enumCurrentView.DayView

                Case enumCurrentView.MonthView

            End Select
        End Set
    End Property

    ''' <summary>
    ''' The move-tracking dictionaries are created here so MouseDown can write to them before
    ''' Display has run.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        m_hDiaryEndDatesBeforeMove = New ListDictionary()
        m_hDiaryStartDatesBeforeMove = New ListDictionary()
    End Sub

    ''' <summary>
    ''' Must run before the control is used: every handler reads the fields set here. The final step
    ''' builds the appointments and the filter tree, so the binding members and filters are set
    ''' before any data is bound.
    ''' </summary>
    Public Sub Display(DisplayMode As DisplayModeEnum, _
                       UserTypeID As Guid, _
                       fromDate As DateTime, _
                       toDate As DateTime, _
                       tblActivityPlanList As List(Of tblActivityPlan), _
                       tblDiaryvenueList As List(Of tblDiaryVenue), _
                       tblPupilTuitionList As List(Of tblPupilTuition), _
                       htVenueRooms As Hashtable, _
                       htTeachers As Hashtable, _
                       htTaskResultRow As Hashtable)

        m_tblActivityPlanList = tblActivityPlanList
        m_tblDiaryVenueList = tblDiaryvenueList
        m_tblPupilTuitionList = tblPupilTuitionList
        m_UserTypeID = UserTypeID
        m_diaryDataFromDate = fromDate
        m_diaryDataToDate = toDate
        m_htVenueRooms = htVenueRooms
        m_htTeachers = htTeachers
        m_DiaryAppointmentList = New List(Of DiaryAppointment)
        m_currentView = enumCurrentView.MonthView

        m_DisplayMode = DisplayMode
        m_DiaryPropertyBag = New DiaryPropertyBag()
        m_htTaskResultRow = htTaskResultRow

        ' Clearing the selected ranges and clamping MinDate and MaxDate keeps navigation inside
        ' the loaded data range.
        CalendarInfo.SelectedDateRanges.Clear()
        CalendarInfo.MinDate = fromDate
        CalendarInfo.MaxDate = toDate

        'Data binding settings
        CalendarInfo.DataBindingsForAppointments.EndDateTimeMember = "EndDateTime"
        ' These member names must match DiaryAppointment property names, or the binding finds no
        ' values.
        CalendarInfo.DataBindingsForAppointments.OriginalStartDateTimeMember = "OrgStartDateTime"
        CalendarInfo.DataBindingsForAppointments.StartDateTimeMember = "StartDateTime"
        CalendarInfo.DataBindingsForAppointments.SubjectMember = "Subject"
        ' Owners are keyed by the room Guid string in BuildFilterTree, so each appointment's
        ' VenueRoom value places it under the matching owner; appointments without a room go to
        ' the unassigned owner.
        CalendarInfo.DataBindingsForAppointments.OwnerKeyMember = "VenueRoom"
        ' DataKey becomes apt.DataKey, which the move handlers and ValidateAppointmentMove use as
        ' the record ID.
        CalendarInfo.DataBindingsForAppointments.DataKeyMember = "DataKey"

        ' The day view shows each owner as its own column inside each date.
        DiaryDayView.GroupingStyle = DayViewGroupingStyle.OwnerWithinDate

        ' The month view merges owners into one grid, with at most five in view.
        DiaryMonthView.OwnerDisplayStyle = OwnerDisplayStyle.Merged
        DiaryMonthView.MaximumOwnersInView = 5
        DiaryMonthView.ShowOwnerHeader = Infragistics.Win.DefaultableBoolean.True

        DiaryWeekView.OwnerDisplayStyle = OwnerDisplayStyle.Separate
        DiaryWeekView.ShowOwnerHeader = Infragistics.Win.DefaultableBoolean.True

        ' Each view gets a creation filter built from the task result table and its own draw
        ' filter; the week and month draw filters are kept in fields.
        Dim dayFilter As New DayDrawFilter()
        Dim dayCreationFilter As New DayCreationFilter(htTaskResultRow)

        DiaryDayView.CreationFilter = dayCreationFilter
        DiaryDayView.DrawFilter = dayFilter

        Dim weekCreationFilter As New WeekCreationFilter(htTaskResultRow)

        m_WeekDrawFilter = New WeekDrawFilter()

        DiaryWeekView.CreationFilter = weekCreationFilter
        DiaryWeekView.DrawFilter = m_WeekDrawFilter

        Dim monthCreationFilter As New MonthCreationFilter(htTaskResultRow)

        m_MonthDrawFilter = New MonthDrawFilter()

        DiaryMonthView.CreationFilter = monthCreationFilter
        DiaryMonthView.DrawFilter = m_MonthDrawFilter

        RefeshDiaryAppointmentList()

    End Sub

    ''' <summary>
    ''' Returns True when the command name matches a view tab and that tab has been selected, and
    ''' False otherwise, so the caller can route unknown commands elsewhere. For example,
    ''' "Schedule_WeekView" selects the WeekView tab and returns True.
    ''' </summary>
    Public Function ProcessCommand(command As String) As Boolean
        Select Case command
            Case "Schedule_MonthView"
                tcDiary.Tabs("MonthView").Selected = True
                Return True
            Case "Schedule_WeekView"
                tcDiary.Tabs("WeekView").Selected = True
                Return True
            Case "Schedule_DayView"
                tcDiary.Tabs("DayView").Selected = True
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Rebinds the calendar to a new filtered copy of the appointment list on each call. In Teacher
    ''' mode an appointment is kept only if it has a venue, that venue is checked and its diary
    ''' user's ContactId equals m_UserTypeID. In Venue mode it needs at least one checked teacher,
    ''' plus either a checked room or no room with "Unspecified Room" checked.
    ''' </summary>
    Private Sub RefreshAppontmentFilter()

        If m_DisplayMode = DisplayModeEnum.Teacher Then
            CalendarInfo.DataBindingsForAppointments.DataSource = (From O As DiaryAppointment In m_DiaryAppointmentList
                                                                   Where O.VenueID.HasValue AndAlso _
                                                                         m_SelectedVenueList.Contains(O.VenueID.Value) AndAlso _
                                                                         O.tblDiaryUser.ContactId = m_UserTypeID
                                                                        ).ToList()
        Else
            CalendarInfo.DataBindingsForAppointments.DataSource = (From O As DiaryAppointment In m_DiaryAppointmentList
                                                                   Where O.TeacherIDList.Intersect(m_SelectedTeacherList).Any AndAlso _
                                                                         ((O.VenueRoom.HasValue AndAlso m_SelectedVenueRoomList.Contains(O.VenueRoom.Value)) _
                                                                          OrElse (Not O.VenueRoom.HasValue AndAlso m_SelectedVenueRoomList.Contains(UnspecifiedVenueRoomID)))
                                                                        ).ToList()

            ' Owner visibility follows the room checks. Owner keys other than "{unassigned_owner}"
            ' are parsed as Guids, which holds because BuildFilterTree adds owners only under room
            ' Guid strings.
            For Each owner As Owner In CalendarInfo.Owners
                If owner.Key = "{unassigned_owner}" Then
                    If m_SelectedVenueRoomList.Contains(UnspecifiedVenueRoomID) Then
                        owner.Visible = True
                    Else
                        owner.Visible = False
                    End If
                Else
                    If m_SelectedVenueRoomList.Contains(Guid.Parse(owner.Key)) Then
                        owner.Visible = True
                    Else
                        owner.Visible = False
                    End If
                End If
            Next owner
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the filter tree and, in Venue mode, the calendar owners. EndUpdate sits in Finally,
    ''' so the tree resumes painting even when the early Exit Sub runs or an exception is rethrown.
    ''' </summary>
    Private Sub BuildFilterTree()
        Try
            treeCalendarFilter.BeginUpdate()
            treeCalendarFilter.Nodes.Clear()

            'Filters based on teachers, on diary appointments only exist for selected teacher
            'Filters based on venue room
            If (m_DisplayMode = DisplayModeEnum.Teacher) Then

                ' Teacher mode: the Venues root is keyed Guid.Empty and must be Nodes(0), because
                ' BeforeCheck reads the checked venues from there. "Unspecified Venue" is added as
                ' a separate top-level node.
                Dim rootVenueNode As UltraTreeNode = treeCalendarFilter.Nodes.Add(Guid.Empty.ToString(), "Venues")

                If (m_DiaryAppointmentList.Any(Function(O) Not O.VenueID.HasValue)) Then
                    treeCalendarFilter.Nodes.Add(UnspecifiedVenueRoomID.ToString(), "Unspecified Venue")
                End If

                Dim addedVenues As New List(Of Guid)
                CalendarInfo.Owners.Clear()


                ' Venues are sorted by description and then deduplicated, since many appointments
                ' share a venue. For example, five sessions at two venues yield two child nodes.
                For Each venueinfo In (From O In m_DiaryAppointmentList
                                       Where O.VenueID.HasValue
                                       Order By O.VenueDsc
                                       Select VenueId = O.VenueID.Value, O.VenueDsc
                                       Order By VenueDsc).ToList()

                    Dim venueId As Guid = venueinfo.VenueId
                    Dim venueDsc As String = venueinfo.VenueDsc
                    If Not addedVenues.Contains(venueId) Then
                        addedVenues.Add(venueId)

                        Dim vnr As UltraTreeNode = rootVenueNode.Nodes.Add(venueId.ToString(), venueDsc)
                    End If
                Next

                rootVenueNode.ExpandAll()
                ' Checking the root after the children exist lets the check logic cascade to them.
                rootVenueNode.CheckedState = CheckState.Checked

                Exit Sub
            End If

            ' Venue mode: Teachers must be Nodes(0) and Rooms Nodes(1), because BeforeCheck reads
            ' them by position.
            Dim rootTeacherNode As UltraTreeNode = treeCalendarFilter.Nodes.Add(Guid.Empty.ToString(), "Teachers")
            For Each teacherID In m_DiaryTeacherIDList
                rootTeacherNode.Nodes.Add(teacherID.ToString(), m_htTeachers(teacherID))
            Next

            Dim venueRouteNode As UltraTreeNode = treeCalendarFilter.Nodes.Add(VenueRoomRouteNodeID.ToString(), "Rooms")
            ' "Unspecified Room" always comes first under Rooms; its key lets BeforeCheck place
            ' UnspecifiedVenueRoomID in the selected room list.
            venueRouteNode.Nodes.Add(UnspecifiedVenueRoomID.ToString(), "Unspecified Room")

            CalendarInfo.Owners.Clear()

            ' Each room is added as an owner and as a tree node under the same key string, so
            ' owner visibility and room checks refer to the same Guid.
            For Each venueroomID In m_VenueRoomIDList
                CalendarInfo.Owners.Add(venueroomID.ToString(), m_htVenueRooms(venueroomID))
                venueRouteNode.Nodes.Add(venueroomID.ToString(), m_htVenueRooms(venueroomID))
            Next

            venueRouteNode.ExpandAll()
            venueRouteNode.CheckedState = CheckState.Checked

            rootTeacherNode.ExpandAll()
            rootTeacherNode.CheckedState = CheckState.Checked

        Catch ex As Exception
            Throw
        Finally
            treeCalendarFilter.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Every node is expanded when it is created.
    ''' </summary>
    Private Sub treeCalendarFilter_InitializeDataNode(sender As Object, e As Infragistics.Win.UltraWinTree.InitializeDataNodeEventArgs) Handles treeCalendarFilter.InitializeDataNode
        e.Node.Expanded = True
    End Sub

    ''' <summary>
    ''' The control's own toggle is cancelled and a tri-state scheme is applied here instead. A root
    ''' goes from Unchecked to Checked, or from anything else to Unchecked, and pushes that state to
    ''' every descendant. A child toggles, copies its state to the parent, then the parent turns
    ''' Indeterminate if any sibling differs. For example, with three checked teachers, unchecking
    ''' one sets the parent to Unchecked and then Indeterminate.
    ''' </summary>
    Private Sub treeCalendarFilter_BeforeCheck(sender As Object, e As Infragistics.Win.UltraWinTree.BeforeCheckEventArgs) Handles treeCalendarFilter.BeforeCheck
        If Not m_HandlingCheckEvent Then

            m_HandlingCheckEvent = True
            e.Cancel = True

            'Teacher/Venue

            If e.TreeNode.Parent Is Nothing Then

                If e.TreeNode.CheckedState = CheckState.Unchecked Then
                    e.TreeNode.CheckedState = CheckState.Checked
                Else
                    e.TreeNode.CheckedState = CheckState.Unchecked
                End If

                ApplyNodeStateToChildren(e.TreeNode)

            Else

                'If this is a child node
                If e.TreeNode.CheckedState = CheckState.Checked Then

                    e.TreeNode.CheckedState = CheckState.Unchecked
                Else
                    e.TreeNode.CheckedState = CheckState.Checked
                End If

                e.TreeNode.Parent.CheckedState = e.TreeNode.CheckedState

                For Each siblingnode In e.TreeNode.Parent.Nodes
                    If siblingnode.CheckedState <> e.TreeNode.Parent.CheckedState Then
                        e.TreeNode.Parent.CheckedState = CheckState.Indeterminate
                    End If
                Next
            End If

            ' After the tree state settles, the selection lists are rebuilt from checked nodes
            ' only; indeterminate ones are skipped. The room list is read only when the Rooms root
            ' exists.
            If m_DisplayMode = DisplayModeEnum.Teacher Then

                m_SelectedVenueList = New List(Of Guid)
                m_SelectedVenueRoomList = New List(Of Guid)

                For Each node In treeCalendarFilter.Nodes(0).Nodes
                    If node.CheckedState = CheckState.Checked Then
                        m_SelectedVenueList.Add(New Guid(node.Key))
                    End If
                Next
            Else
                m_SelectedTeacherList = New List(Of Guid)
                For Each node In treeCalendarFilter.Nodes(0).Nodes
                    If node.CheckedState = CheckState.Checked Then
                        m_SelectedTeacherList.Add(New Guid(node.Key))
                    End If
                Next

                m_SelectedVenueRoomList = New List(Of Guid)
                If treeCalendarFilter.Nodes.IndexOf(VenueRoomRouteNodeID.ToString()) <> -1 Then
                    For Each node In treeCalendarFilter.Nodes(1).Nodes
                        If node.CheckedState = CheckState.Checked Then
                            m_SelectedVenueRoomList.Add(New Guid(node.Key))
                        End If
                    Next
                End If

            End If

            'teacher/ AND venue
            RefreshAppontmentFilter()
            m_HandlingCheckEvent = False

        End If
    End Sub

    ''' <summary>
    ''' Recurses through all descendants and assigns CheckedState only where it differs.
    ''' </summary>
    Private Sub ApplyNodeStateToChildren(Node As UltraTreeNode)
        For Each childnode In Node.Nodes
            If childnode.CheckedState <> Node.CheckedState Then
                childnode.CheckedState = Node.CheckedState
            End If
            ApplyNodeStateToChildren(childnode)
        Next
    End Sub

    ''' <summary>
    ''' Only the first resize event is kept until Diary_MouseUp clears the field.
    ''' </summary>
    Private Sub DiaryDayView_AfterAppointmentResized(sender As Object, e As Infragistics.Win.UltraWinSchedule.AppointmentEventArgs) Handles DiaryDayView.AfterAppointmentResized
        If m_AppointmentBeingResized Is Nothing Then
            m_AppointmentBeingResized = e.Appointment
        End If
    End Sub

    Private Sub DiaryWeekView_AppointmentResized(sender As Object, e As Infragistics.Win.UltraWinSchedule.AppointmentResizedEventArgs) Handles DiaryWeekView.AppointmentResized
        If m_AppointmentBeingResized Is Nothing Then
            m_AppointmentBeingResized = e.Appointment
        End If
    End Sub


    ''' <summary>
    ''' Handles drops from all three views. An appointment is validated only when its start or end
    ''' differs from what MouseDown recorded, so a drop without a time change skips validation.
    ''' Validation reads the start dictionary, so it must run before the Clear.
    ''' </summary>
    Private Sub AppointmentsDragDrop(sender As Object, e As Infragistics.Win.UltraWinSchedule.AppointmentsDragDropEventArgs) Handles DiaryDayView.AppointmentsDragDrop, DiaryMonthView.AppointmentsDragDrop, DiaryWeekView.AppointmentsDragDrop

        For Each apt As Appointment In e.Appointments
            If m_hDiaryStartDatesBeforeMove(apt.DataKey) <> apt.StartDateTime OrElse m_hDiaryEndDatesBeforeMove(apt.DataKey) <> apt.EndDateTime Then
                ValidateAppointmentMove(apt)
            End If
        Next
        m_hDiaryStartDatesBeforeMove.Clear()

        Dim diaryAppointment As DiaryAppointment

        'If there are changes in owner, move the diary to the new venue room
        If e.InitialOwner IsNot Nothing AndAlso e.NewOwner IsNot Nothing AndAlso e.NewOwner.Key IsNot Nothing _
            AndAlso e.InitialOwner.Key <> e.NewOwner.Key Then
            For Each apt As Appointment In e.Appointments
                diaryAppointment = apt.BindingListObject
                If e.NewOwner.Key = "{unassigned_owner}" Then
                    diaryAppointment.tblDiaryVenue.VenueRoom = Nothing
                Else
                    diaryAppointment.tblDiaryVenue.VenueRoom = Guid.Parse(e.NewOwner.Key)
                End If

                CalendarInfo.DataBindingsForAppointments.RefreshData()
            Next
        End If

        ' Conflict detection runs over the whole diary venue list, not only over the moved
        ' records.
        Using diaryVenue As New DiaryVenue(Common.ConnectionKey)
            diaryVenue.DetectConflicts(m_tblDiaryVenueList)
        End Using

        Dim tblDiaryVenue As tblDiaryVenue
        ' Pupil attendance flags are recomputed for each dropped session against the plans and
        ' tuition list.
        For Each apt As Appointment In e.Appointments
            tblDiaryVenue = CType(apt.BindingListObject, DiaryAppointment).tblDiaryVenue

            'setup pupil attendance flag

            Dim ScheduleShared = New ScheduleShared()
            ScheduleShared.CheckPupilAttendanceForDiaryVenue(tblDiaryVenue, m_tblActivityPlanList, m_tblPupilTuitionList)
        Next

        CalendarInfo.DataBindingsForAppointments.RefreshData()

        RaiseEvent Modified()

    End Sub

    ''' <summary>
    ''' Records the clicked appointment's times before any drag starts; a click on empty space
    ''' records nothing. A later click on the same appointment overwrites its entry.
    ''' </summary>
    Private Sub DiaryMonthView_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DiaryMonthView.MouseDown
        Dim hitApp = DiaryMonthView.GetAppointmentFromPoint(e.Location)
        If hitApp IsNot Nothing Then
            m_hDiaryStartDatesBeforeMove(hitApp.DataKey) = hitApp.StartDateTime
            m_hDiaryEndDatesBeforeMove(hitApp.DataKey) = hitApp.EndDateTime
        End If
    End Sub

    Private Sub DiaryWeekView_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DiaryWeekView.MouseDown
        Dim hitApp = DiaryWeekView.GetAppointmentFromPoint(e.Location)
        If hitApp IsNot Nothing Then
            m_hDiaryStartDatesBeforeMove(hitApp.DataKey) = hitApp.StartDateTime
            m_hDiaryEndDatesBeforeMove(hitApp.DataKey) = hitApp.EndDateTime
        End If
    End Sub
    Private Sub DiaryDayView_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DiaryDayView.MouseDown
        Dim hitApp = DiaryDayView.GetAppointmentFromPoint(e.Location)
        If hitApp IsNot Nothing Then
            m_hDiaryStartDatesBeforeMove(hitApp.DataKey) = hitApp.StartDateTime
            m_hDiaryEndDatesBeforeMove(hitApp.DataKey) = hitApp.EndDateTime
        End If
    End Sub

    'When Appointment is resized or moved - we trigger a modified event

    Private Sub Diary_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DiaryMonthView.MouseUp, DiaryDayView.MouseUp, DiaryWeekView.MouseUp
        If m_AppointmentBeingResized IsNot Nothing Then
            ValidateAppointmentMove(m_AppointmentBeingResized)
            Using diaryVenue As New DiaryVenue(Common.ConnectionKey)
                diaryVenue.DetectConflicts(m_tblDiaryVenueList)
            End Using
            m_AppointmentBeingResized = Nothing
            CalendarInfo.DataBindingsForAppointments.RefreshData()
            RaiseEvent Modified()
        End If


    End Sub

    ''' <summary>
    ''' Joins activity plans to provisions and schedules, then to diary venues sharing the same
    ''' Schedule. Teacher mode adds one appointment per diary user, Venue mode one per diary venue;
    ''' for example, a session with two teachers yields two appointments or one. The teacher and
    ''' room lists must be built before the tree, which reads them.
    ''' </summary>
    Private Sub RefeshDiaryAppointmentList()

        m_DiaryAppointmentList.Clear()

        For Each activityPlan In m_tblActivityPlanList
            For Each tblSchedule In activityPlan.tblProvisions.SelectMany(Function(O) O.tblSchedules)
                For Each diaryVenue In m_tblDiaryVenueList.Where(Function(O) O.Schedule = tblSchedule.Schedule)
                    If m_DisplayMode = DisplayModeEnum.Teacher Then
                        For Each diaryUser2 As tblDiaryUser In diaryVenue.tblDiaryUsers
                            Dim diaryAppointment = New DiaryAppointment(diaryUser2, activityPlan, m_htVenueRooms)
                            m_DiaryAppointmentList.Add(diaryAppointment)
                        Next
                    Else
                        Dim diaryAppointment = New DiaryAppointment(diaryVenue, activityPlan, m_htVenueRooms)
                        m_DiaryAppointmentList.Add(diaryAppointment)
                    End If
                Next
            Next
        Next
        RefreshTeacherList()
        RefreshVenuRoomList()
        BuildFilterTree()

    End Sub

    ''' <summary>
    ''' Loads the teacher lookup and keeps, in lookup order, each teacher who appears in some
    ''' appointment's TeacherIDList.
    ''' </summary>
    Private Sub RefreshTeacherList()
        Dim addedTeacherIDList As New List(Of Guid)
        Dim tblTeachers As List(Of Tortenix.DataObject.dtoTeacherLookup)
        Using teacherLib As New Teacher(Common.ConnectionKey)
            tblTeachers = teacherLib.TeacherLookup(True)
        End Using

        m_DiaryTeacherIDList = New List(Of Guid)

        For Each tblTeacherLookup In tblTeachers
            If m_DiaryAppointmentList.Any(Function(O) O.TeacherIDList.Contains(tblTeacherLookup.ID.Value)) Then
                m_DiaryTeacherIDList.Add(tblTeacherLookup.ID.Value)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sorts the room lookup by RoomDsc ascending and keeps rooms that are keys of m_htVenueRooms.
    ''' Boxing a nullable Guid that has a value gives a boxed Guid, so ContainsKey matches Guid
    ''' keys.
    ''' </summary>
    Private Sub RefreshVenuRoomList()
        m_VenueRoomIDList = New List(Of Guid)
        Dim tblVenueRoomList As New List(Of Tortenix.DataObject.dtoVenueRoomLookup)
        Using venueRoomLib As New VenueRoom(Common.ConnectionKey)
            tblVenueRoomList = venueRoomLib.VenueRoomLookup(True, Guid.Empty)
        End Using
        For Each tblVenueRoomLookup In (From O As Tortenix.DataObject.dtoVenueRoomLookup In tblVenueRoomList Order By O.RoomDsc Ascending).ToList()
            If m_htVenueRooms.ContainsKey(tblVenueRoomLookup.ID) Then
                m_VenueRoomIDList.Add(tblVenueRoomLookup.ID.Value)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Cancelling suppresses the calendar's built-in dialog. Existing appointments open the
    ''' activity form modally, and its DiaryVenueModified event runs AppointmentChanged; requests
    ''' for new appointments open nothing.
    ''' </summary>
    Private Sub CalendarInfo_BeforeDisplayAppointmentDialog(sender As Object, e As DisplayAppointmentDialogEventArgs) Handles CalendarInfo.BeforeDisplayAppointmentDialog
        e.Cancel = True
        If e.IsExistingAppointment Then

            Dim tblDiaryVenue As tblDiaryVenue = Nothing
            If e.Appointment.BindingListObject IsNot Nothing Then
                Dim diaryAppointment As DiaryAppointment = CType(e.Appointment.BindingListObject, DiaryAppointment)
                tblDiaryVenue = diaryAppointment.tblDiaryVenue

                Dim tblParameterEducation = ParameterEducation.tblParameterEducation(Common.ConnectionKey)

                Using form As New frmDiaryActivity
                    AddHandler form.DiaryVenueModified, AddressOf AppointmentChanged
                    form.Display(m_UserTypeID, tblDiaryVenue, m_tblActivityPlanList, m_tblDiaryVenueList, m_tblPupilTuitionList, tblParameterEducation, m_htTeachers)
                    form.ShowDialog()
                End Using

            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the first selected appointment is loaded into the property grid; with no selection the
    ''' grid is emptied.
    ''' </summary>
    Private Sub CalendarInfo_AfterSelectedAppointmentsChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalendarInfo.AfterSelectedAppointmentsChange

        If CalendarInfo.SelectedAppointments.Count > 0 Then
            Dim diaryAppointment As DiaryAppointment =
                CType(CalendarInfo.SelectedAppointments(0).BindingListObject, DiaryAppointment)
            m_DiaryPropertyBag.LoadProperties(m_DisplayMode,
                                              diaryAppointment.tblDiaryVenue,
                                              diaryAppointment.tblDiaryUser,
                                              m_htTeachers,
                                              m_tblActivityPlanList)
            PropertyGrid.SelectedObject = m_DiaryPropertyBag
        Else
            PropertyGrid.SelectedObject = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Conflict detection runs over the whole list instead of only the passed record; then Modified
    ''' is raised and the calendar re-reads its data.
    ''' </summary>
    Private Sub AppointmentChanged(tblDiaryVenue As tblDiaryVenue)

        Using diaryVenue As New DiaryVenue(Common.ConnectionKey)
            diaryVenue.DetectConflicts(m_tblDiaryVenueList)
        End Using

        RaiseEvent Modified()

        CalendarInfo.DataBindingsForAppointments.RefreshData()
    End Sub


    ''' <summary>
    ''' Maps the moved appointment back to its diary venue. In Teacher mode the DataKey is a
    ''' DiaryUserId searched across all diary users; in Venue mode it is a DiaryVenueId. Single
    ''' throws if there is no match or more than one, for the diary record and for the schedule
    ''' alike.
    ''' </summary>
    Private Sub ValidateAppointmentMove(app As Appointment)

        'Diary dialog
        Dim diaryAppointment = CType(app.BindingListObject, DiaryAppointment)

        Dim tblDiaryUserOverride As tblDiaryUser = Nothing

        Dim tblDiaryVenue As tblDiaryVenue

        'Get tblDiaryVenue from binding list object
        If m_DisplayMode = DisplayModeEnum.Teacher Then
            tblDiaryUserOverride = m_tblDiaryVenueList.
                SelectMany(Function(O) O.tblDiaryUsers).
                Single(Function(O) O.DiaryUserId = CType(app.DataKey, Guid))
            tblDiaryVenue = tblDiaryUserOverride.tblDiaryVenue
        Else
            tblDiaryVenue = m_tblDiaryVenueList.
                Single(Function(O) O.DiaryVenueId = CType(app.DataKey, Guid))
        End If

        'Get tblSchedule from tblDiaryVenue
        Dim tblSchedule As tblSchedule = m_tblActivityPlanList.
            SelectMany(Function(O) O.tblProvisions).
            SelectMany(Function(O) O.tblSchedules).
            Single(Function(O) O.Schedule = tblDiaryVenue.Schedule)

        'Get tblProvision
        Dim tblProvision As tblProvision = tblSchedule.tblProvision

        'Check users in tblDiaryVenue.tblDiaryUsers are all present
        Dim allTeacherPresent As Boolean = False
        ' With more than one diary user, the flag, despite its name, becomes True when any user
        ' other than the moved one has a start or end different from the pre-move record. True
        ' means the move is undone below.
        If tblDiaryVenue.tblDiaryUsers.Count > 1 Then
            allTeacherPresent = True

            Dim teacherPresent As Boolean = False
            For Each tblDiaryUser As tblDiaryUser In tblDiaryVenue.tblDiaryUsers
                If tblDiaryUser IsNot tblDiaryUserOverride AndAlso
                    (tblDiaryUser.StartDateTime <> m_hDiaryStartDatesBeforeMove.Item(app.DataKey) OrElse
                    tblDiaryUser.EndDateTime <> m_hDiaryEndDatesBeforeMove.Item(app.DataKey)) Then
                    teacherPresent = True
                End If
            Next

            If teacherPresent = False Then
                allTeacherPresent = False
            End If
        End If

        If allTeacherPresent = True Then

            ' Rejected move: the appointment gets its recorded times back, and OK opens the
            ' activity form so the change can be made there.
            diaryAppointment.StartDateTime = m_hDiaryStartDatesBeforeMove.Item(app.DataKey)
            diaryAppointment.EndDateTime = m_hDiaryEndDatesBeforeMove.Item(app.DataKey)

            If MsgBox("Not all teachers delivering this session are present for the entire session. Please make the required change in the appointment form.", vbOKCancel) = vbOK Then

                Dim tblParameterEducation = ParameterEducation.tblParameterEducation(Common.ConnectionKey)

                Using form As New frmDiaryActivity
                    AddHandler form.DiaryVenueModified, AddressOf AppointmentChanged
                    form.Display(m_UserTypeID, tblDiaryVenue, m_tblActivityPlanList, m_tblDiaryVenueList, m_tblPupilTuitionList, tblParameterEducation, m_htTeachers)
                    form.ShowDialog()
                End Using
            End If

        Else
            'merge tblDiaryUser.EndDateTime and tblDiaryUser.StartDateTime into the Duration attribute in tblDiaryVenue

            Dim intervalMinutes = DateDiff(DateInterval.Minute, diaryAppointment.StartDateTime, diaryAppointment.EndDateTime)

            tblDiaryVenue.Duration = CShort(intervalMinutes)
            tblDiaryVenue.StartDateTime = diaryAppointment.StartDateTime

            For Each tblDiaryUser In tblDiaryVenue.tblDiaryUsers
                tblDiaryUser.StartDateTime = diaryAppointment.StartDateTime
                tblDiaryUser.Duration = CShort(intervalMinutes)
            Next

            'Does any pupil start time fall outside diary Venue's range

            allTeacherPresent = False
            ' Here the flag is reused to mean a pupil's Offset plus Duration ends after the
            ' session. For example, offset 30 plus duration 60 is 90, past a 60-minute session, so
            ' the pupil form is opened.
            For Each tblPupilAttendance In tblDiaryVenue.tblPupilAttendances
                If (tblPupilAttendance.Duration + tblPupilAttendance.Offset) > tblDiaryVenue.Duration Then
                    allTeacherPresent = True
                End If
            Next


            If allTeacherPresent = True Then

                MsgBox("The changes made to the session will affect the start times or durations of pupils attending. Please check the pupil attendance times in the appointment form.")

                Dim tblParameterEducation = ParameterEducation.tblParameterEducation(Common.ConnectionKey)

                Using form As New frmDiaryActivity
                    AddHandler form.DiaryVenueModified, AddressOf AppointmentChanged
                    form.Display(m_UserTypeID, tblDiaryVenue, m_tblActivityPlanList, m_tblDiaryVenueList, m_tblPupilTuitionList, tblParameterEducation, m_htTeachers)
                    form.ShowDialog()
                End Using
            End If



        End If


    End Sub

    ''' <summary>
    ''' Returns the distinct venue IDs, in order first seen, of sessions starting in the visible
    ''' range. The range is half-open: a month spans 7 × VisibleWeeks days from the first visible
    ''' day, a week 7 days, a day 1 day. If no tab is selected, both dates stay at DateTime's
    ''' default and the list is empty.
    ''' </summary>
    Public Function getDateRangeSchoolIDs() As List(Of Guid)

        Dim SchoolIDList = New List(Of Guid)

        Dim fromDate As DateTime = Nothing
        Dim toDate As DateTime = Nothing
        If tcDiary.Tabs("MonthView").Selected Then
            fromDate = DiaryMonthView.FirstVisibleDay.Date
            toDate = DiaryMonthView.FirstVisibleDay.Date.AddDays(7 * DiaryMonthView.VisibleWeeks)
        ElseIf tcDiary.Tabs("WeekView").Selected Then
            fromDate = DiaryWeekView.FirstVisibleDay.Date
            toDate = DiaryWeekView.FirstVisibleDay.Date.AddDays(7)
        ElseIf tcDiary.Tabs("DayView").Selected Then
            fromDate = DiaryDayView.VisibleDays(0).Date
            toDate = DiaryDayView.VisibleDays(0).Date.AddDays(1)
        End If

        If fromDate <> Nothing AndAlso toDate <> Nothing Then
            For Each diaryAppointment As DiaryAppointment In m_DiaryAppointmentList
                If diaryAppointment.tblDiaryVenue.StartDateTime >= fromDate AndAlso diaryAppointment.tblDiaryVenue.StartDateTime < toDate Then
                    If diaryAppointment.VenueID.HasValue AndAlso Not SchoolIDList.Contains(diaryAppointment.VenueID.Value) Then
                        SchoolIDList.Add(diaryAppointment.VenueID.Value)
                    End If
                End If
            Next
        End If

        Return SchoolIDList
    End Function

    ''' <summary>
    ''' Uses the same range rules and returns each distinct teacher ID of sessions starting in the
    ''' visible range, in order first seen.
    ''' </summary>
    Public Function getDateRangeTeacherIDs() As List(Of Guid)

        Dim TeacherIDList = New List(Of Guid)

        Dim fromDate As DateTime = Nothing
        Dim toDate As DateTime = Nothing
        If tcDiary.Tabs("MonthView").Selected Then
            fromDate = DiaryMonthView.FirstVisibleDay.Date
            toDate = DiaryMonthView.FirstVisibleDay.Date.AddDays(7 * DiaryMonthView.VisibleWeeks)
        ElseIf tcDiary.Tabs("WeekView").Selected Then
            fromDate = DiaryWeekView.FirstVisibleDay.Date
            toDate = DiaryWeekView.FirstVisibleDay.Date.AddDays(7)
        ElseIf tcDiary.Tabs("DayView").Selected Then
            fromDate = DiaryDayView.VisibleDays(0).Date
            toDate = DiaryDayView.VisibleDays(0).Date.AddDays(1)
        End If

        If fromDate <> Nothing AndAlso toDate <> Nothing Then
            For Each diaryAppointment As DiaryAppointment In m_DiaryAppointmentList
                If diaryAppointment.tblDiaryVenue.StartDateTime >= fromDate AndAlso diaryAppointment.tblDiaryVenue.StartDateTime < toDate Then
                    For Each teacherId As Guid In diaryAppointment.TeacherIDList
                        If Not TeacherIDList.Contains(teacherId) Then
                            TeacherIDList.Add(teacherId)
                        End If
                    Next
                End If
            Next
        End If

        Return TeacherIDList
    End Function

    ''' <summary>
    ''' Matches each selected appointment's DataKey against the wrappers' diary user IDs, which fits
    ''' Teacher mode, where DataKey is a DiaryUserId.
    ''' </summary>
    Public Function getSelectedAppointmentsSchoolIDs() As List(Of Guid)

        Dim SchoolIDList = New List(Of Guid)

        For Each apt As Appointment In CalendarInfo.SelectedAppointments
            For Each diaryAppointment As DiaryAppointment In m_DiaryAppointmentList
                If diaryAppointment.tblDiaryUser.DiaryUserId = CType(apt.DataKey, Guid) Then
                    If diaryAppointment.VenueID.HasValue AndAlso Not SchoolIDList.Contains(diaryAppointment.VenueID.Value) Then
                        SchoolIDList.Add(diaryAppointment.VenueID.Value)
                    End If
                End If
            Next
        Next

        Return SchoolIDList

    End Function

    ''' <summary>
    ''' Does nothing unless a date range is selected; the first selected range sets the printed
    ''' dates. The style follows the current view, with Month as the fallback, and the on-screen
    ''' views serve as templates.
    ''' </summary>
    Public Sub PrintSchedule()
        If CalendarInfo.SelectedDateRanges.Count() = 0 Then
            Exit Sub
        End If

        UltraSchedulePrintDocument1.CalendarInfo = CalendarInfo
        UltraSchedulePrintDocument1.CalendarLook = CalendarLook
        UltraSchedulePrintDocument1.TemplateDayView = DiaryDayView
        UltraSchedulePrintDocument1.TemplateWeekView = DiaryWeekView
        UltraSchedulePrintDocument1.TemplateMonthViewSingle = DiaryMonthView

        Select Case m_currentView
            Case enumCurrentView.DayView
                UltraSchedulePrintDocument1.PrintStyle = SchedulePrintStyle.Day
            Case enumCurrentView.WeekView
                UltraSchedulePrintDocument1.PrintStyle = SchedulePrintStyle.Week
            Case Else
                UltraSchedulePrintDocument1.PrintStyle = SchedulePrintStyle.Month
        End Select

        UltraSchedulePrintDocument1.PrintRange = SchedulePrintRange.VisibleDays

        UltraSchedulePrintDocument1.StartDate = CalendarInfo.SelectedDateRanges(0).FirstDay.Date
        UltraSchedulePrintDocument1.EndDate = CalendarInfo.SelectedDateRanges(0).LastDay.Date

        UltraPrintPreviewDialog1.Document = UltraSchedulePrintDocument1

        UltraPrintPreviewDialog1.ShowDialog()

    End Sub

    ''' <summary>
    ''' Like PrintSchedule, but always uses the Detail style.
    ''' </summary>
    Public Sub PrintScheduleDetail()

        If CalendarInfo.SelectedDateRanges.Count() = 0 Then
            Exit Sub
        End If

        UltraSchedulePrintDocument1.CalendarInfo = CalendarInfo
        UltraSchedulePrintDocument1.CalendarLook = CalendarLook
        UltraSchedulePrintDocument1.TemplateDayView = DiaryDayView
        UltraSchedulePrintDocument1.TemplateWeekView = DiaryWeekView
        UltraSchedulePrintDocument1.TemplateMonthViewSingle = DiaryMonthView
        UltraSchedulePrintDocument1.PrintStyle = SchedulePrintStyle.Detail
        UltraSchedulePrintDocument1.PrintRange = SchedulePrintRange.VisibleDays

        UltraSchedulePrintDocument1.StartDate = CalendarInfo.SelectedDateRanges(0).FirstDay.Date
        UltraSchedulePrintDocument1.EndDate = CalendarInfo.SelectedDateRanges(0).LastDay.Date

        UltraPrintPreviewDialog1.Document = UltraSchedulePrintDocument1
        UltraPrintPreviewDialog1.ShowDialog()

    End Sub

    ''' <summary>
    ''' The preview's own printing is cancelled so the user picks a printer first; the document
    ''' prints only when the print dialog returns OK.
    ''' </summary>
    Private Sub UltraPrintPreviewDialog1_Printing(sender As Object, e As Infragistics.Win.Printing.PrintingEventArgs) Handles UltraPrintPreviewDialog1.Printing
        e.Cancel = True
        PrintDialog.Document = UltraSchedulePrintDocument1
        Dim result = PrintDialog.ShowDialog()
        If (result <> DialogResult.OK) Then
            Exit Sub
        End If
        UltraSchedulePrintDocument1.Print()
    End Sub

End Class
