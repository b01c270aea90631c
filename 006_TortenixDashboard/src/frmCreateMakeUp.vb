' Schedules a make-up session for an existing diary venue session through a modal dialog. Display
' keeps the caller's lists and the original session, binds that session's teachers to the grid,
' seeds defaults and the original-session labels, then shows the form. ApplyChanges checks that no
' cover teacher repeats and pairs each cover teacher with the original one. It then has Schedule
' create the lesson at the chosen time and duration, raises MakeUpCreated with the returned row
' and closes. A task result picked from the combo list is copied to every teacher of the session.
Imports Tortenix.DataObject.Models
Public Class frmCreateMakeUp
    Inherits frmEditBase

#Region " Custom Events"

    ''' <summary>
    ''' Raised after each successful ApplyChanges, carrying the row that Schedule.CreateMakeUpLesson
    ''' returned; the Schedule object has already been disposed by then.
    ''' </summary>
    Event MakeUpCreated(tblDiaryVenueNew As tblDiaryVenue)

#End Region

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "CreateMakeUp"
    End Sub


#Region " Vars"
    Private m_dMakeupCreated As [Delegate]
    ''' <summary>
    ''' Maps a teacher's contact id to the name that Display writes into m_dtTeachers.
    ''' </summary>
    Private m_htTeachers As Hashtable
    ''' <summary>
    ''' Holds teacher ids and names; ApplyChanges reads TeacherId from every row whose state is not
    ''' Deleted.
    ''' </summary>
    Private m_dtTeachers As DataTable
    Private m_tblDiaryVenueList As List(Of tblDiaryVenue)
    Private m_tblActivityPlanList As List(Of tblActivityPlan)
    Private m_tblPupilTuitionList As List(Of tblPupilTuition)
    Private m_drDiaryVenue As tblDiaryVenue

#End Region

#Region " Constructors"
    Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Setup combo lookups
        ComboLookup.LookupTeacher(cbxTeacher, True)
        ComboLookup.LookupTaskResult(cbxTaskResult, False)
        ComboLookup.LookupTaskResult(cbxTaskResultGrid, False)

        m_dtTeachers = New DataTable()

        ' Column order is TeacherId then TeacherName, and both Rows.Add calls pass their values by
        ' position in that order.
        m_dtTeachers.Columns.Add("TeacherId", GetType(Guid))
        m_dtTeachers.Columns.Add("TeacherName", GetType(String))


    End Sub
#End Region

    Public Sub Display(tblDiaryVenueList As List(Of tblDiaryVenue), tblActivityPlanList As List(Of tblActivityPlan), tblPupilTuitionList As List(Of tblPupilTuition), drDiaryVenue As tblDiaryVenue, htTeachers As Hashtable)

        m_tblDiaryVenueList = tblDiaryVenueList
        m_tblPupilTuitionList = tblPupilTuitionList
        m_tblActivityPlanList = tblActivityPlanList
        m_drDiaryVenue = drDiaryVenue
        m_htTeachers = htTeachers

        ' The grid edits the session's own tblDiaryUsers objects, so task result and cover teacher
        ' edits land directly on them.
        BsTeachers.DataSource = drDiaryVenue.tblDiaryUsers

        ' An existing result on the original session is shown in the combo; otherwise each teacher
        ' takes the combo's current value as a default.
        If m_drDiaryVenue.TaskResult.HasValue Then
            cbxTaskResult.Value = m_drDiaryVenue.TaskResult
        Else
            For Each du In drDiaryVenue.tblDiaryUsers
                du.TaskResult = cbxTaskResult.Value
            Next
        End If


        For Each du In drDiaryVenue.tblDiaryUsers
            m_dtTeachers.Rows.Add(du.ContactId, m_htTeachers.Item(du.ContactId))
        Next

        ' Every cover teacher cell starts as that row's own teacher, so by default each teacher
        ' covers their own place.
        For Each row In dgDiaryUserOrg.Rows
            row.Cells("CoverTeacher").Value = row.Cells("ContactId").Value
        Next
        ' Clears the flag after the seeding above so the dialog opens unchanged.
        Me.Modified = False

        'How much teacher involvement is there?
        If m_drDiaryVenue.tblDiaryUsers.Count = 1 Then
            'if only 1 teacher then the task result is set from the combo
            dgDiaryUserOrg.DisplayLayout.Bands(0).Columns("TaskResult").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        ElseIf m_drDiaryVenue.tblDiaryUsers.Count = 0 Then
            'no teachers just hide this bit
            SplitContainer1.Panel2Collapsed = True
        End If


        'Filter the datasource for the grid
        BsTeachers.Filter =
            String.Format("DiaryVenueId = {0} and SessionNo={1} and SessionMakeUpNo={2}", m_drDiaryVenue.DiaryVenueId, m_drDiaryVenue.SessionNo, m_drDiaryVenue.SessionMakeUpNo)

        ' The TaskResult column is unhidden only when the filtered grid has more than one row.
        If Me.dgDiaryUserOrg.Rows.Count > 1 Then
            dgDiaryUserOrg.DisplayLayout.Bands(0).Columns("TaskResult").Hidden = False
        End If
        'Setup labels for the original session
        lblOriginalDate.Text = Format(drDiaryVenue.StartDateTime, "dd/MMM/yyyy")
        lblOriginalTime.Text = Format(drDiaryVenue.StartDateTime, "HH:mm")
        lblOriginalDuration.Text = CStr(CInt(m_drDiaryVenue.Duration))

        ' Both pickers start at the original start; ApplyChanges takes the date from one and only
        ' hour and minute from the other.
        dtpMakeupDate.Value = drDiaryVenue.StartDateTime
        dtpMakeupTime.Value = drDiaryVenue.StartDateTime

        txtSessionDuration.Value = m_drDiaryVenue.Duration

        ' Handlers are attached only after the defaults are set, so those assignments neither set
        ' Modified nor rewrite teacher task results.
        addHandlers()

        ' ShowDialog blocks, so Display returns only once the form has closed.
        Me.ShowDialog()

    End Sub

    Private Sub addHandlers()

        AddHandler dtpMakeupDate.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpMakeupTime.ValueChanged, AddressOf FormDataChanged
        AddHandler txtSessionDuration.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxTeacher.ValueChanged, AddressOf FormDataChanged

        AddHandler cbxTaskResult.ValueChanged, AddressOf cbxTaskResult_ValueChanged

    End Sub

    Private Sub FormDataChanged(sender As Object, e As EventArgs)
        Me.Modified = True
    End Sub


    Public Overrides Sub ApplyChanges()

        If UpdateOk() Then

            ' Commits any pending grid cell edit first, so the cover teacher values read below are
            ' current.
            dgDiaryUserOrg.UpdateData()

            m_drDiaryVenue.TaskResult = cbxTaskResult.Value

            'assign user details and set teacherIdList based on the dtTeachers content

            Dim teacherIdList As List(Of Guid) = New List(Of Guid)()
            For Each dr As DataRow In m_dtTeachers.Rows
                If dr.RowState <> DataRowState.Deleted Then
                    teacherIdList.Add(dr("TeacherId"))
                End If
            Next

            'Create the list of cover teachers
            Dim coverTeachers As List(Of Schedule.CoverTeachers) = New List(Of Schedule.CoverTeachers)()

            'Get the cover links
            For Each row In dgDiaryUserOrg.Rows
                ' A row with an empty cover cell adds no pair; every other row maps its cover
                ' teacher to its original ContactId.
                If row.Cells("CoverTeacher").Value IsNot Nothing Then
                    coverTeachers.Add(New Schedule.CoverTeachers With
                                            {.CoverTeacherId = row.Cells("CoverTeacher").Value, .OriginalTeacherId = row.Cells("ContactId").Value})
                End If
            Next

            Dim drDiaryVenueNew = New tblDiaryVenue()
            'Call the schedule object to update the database
            Using s As New Schedule(CoreV4.Common.ConnectionKey)

                ' The date part of dtpMakeupDate plus the hour and minute of dtpMakeupTime; for
                ' example a 5 March date with a 14:30 time gives 5 March 14:30, and seconds are
                ' dropped.
                drDiaryVenueNew =
                    s.CreateMakeUpLesson(m_tblDiaryVenueList, m_drDiaryVenue, dtpMakeupDate.DateTime.Date.AddHours(dtpMakeupTime.DateTime.Hour).AddMinutes(dtpMakeupTime.DateTime.Minute), CInt(txtSessionDuration.Value), coverTeachers, m_tblActivityPlanList, m_tblPupilTuitionList)

            End Using

            'Tell listeners that the makeup lesson was created
            RaiseEvent MakeUpCreated(drDiaryVenueNew)

            Me.Modified = False
            Me.Close()

        End If

    End Sub


    ''' <summary>
    ''' Walks the grid rows in order and fails at the first cover teacher value already seen; with
    ''' rows A→X and B→X, the second row shows the message naming X and returns False.
    ''' </summary>
    Private Function UpdateOk() As Boolean

        'Iterate through new Staff Added and making sure that no teacher is added twice - specified as a cover teacher
        Dim coverTeacherList As New List(Of Guid)

        For Each row In dgDiaryUserOrg.Rows
            If coverTeacherList.Contains(row.Cells("CoverTeacher").Value) Then
                MsgBox(
                    String.Format(
                        "{0} is specified more than once as a makeup teacher for this lesson",
                        row.Cells("CoverTeacher").Text))
                Return False
            Else
                coverTeacherList.Add(row.Cells("CoverTeacher").Value)
            End If
        Next

        Return True

    End Function

    Private Sub cbxTaskResult_ValueChanged(sender As Object, e As EventArgs)

        ' Copies only when the combo value matches a list item, so typed text that is not in the
        ' list never reaches the teacher rows.
        If cbxTaskResult.IsItemInList Then

            For Each du In m_drDiaryVenue.tblDiaryUsers
                du.TaskResult = cbxTaskResult.Value
            Next

        End If

    End Sub

    Private Sub dgDiaryUserOrg_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgDiaryUserOrg.AfterCellUpdate
        Me.Modified = True
    End Sub

    Private Sub dgMakeupTeachers_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs)
        Me.Modified = True
    End Sub

    Private Sub btnAddTeacher_Click(sender As Object, e As EventArgs)
        ' Appends the chosen teacher's id and display text to m_dtTeachers.
        m_dtTeachers.Rows.Add(cbxTeacher.Value, cbxTeacher.Text)
        Me.Modified = True
    End Sub

End Class
