Imports Tortenix.DataObject.Models

''' <summary>
''' The diary list of the schedule screen: the sessions of the selected schedule (of one of its
''' teachers, when a teacher line is selected), from the plans the schedule screen holds in
''' memory. Notes and task results are edited in the grid; the Diary Items tools add a make-up
''' lesson for the active session or take one out again. Changes are saved with the schedule.
''' </summary>
Public Class TortenixScheduleDiaryGrid

    ''' <summary>Raised when a session is edited, added or removed.</summary>
    Public Event Modified()

    Private m_ownerType As String
    Private m_ownerId As Guid
    Private m_ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private m_htTeachers As Hashtable
    Private m_htTaskResultRow As Hashtable
    Private m_tblActivityPlanList As List(Of tblActivityPlan)
    Private m_tblDiaryVenueList As List(Of tblDiaryVenue)
    Private m_tblPupilTuitionList As List(Of tblPupilTuition)
    Private m_tblProvisionTypeList As List(Of tblProvisionType)
    Private m_tblCalendarExcludeDateList As List(Of tblCalendarExcludeDate)
    Private m_tblParameterEducation As tblParameterEducation

    Private m_SelectedSchedule As tblSchedule
    Private m_SelectedTeacherContractLineDetail As tblTeacherContractLineDetail

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Takes the lists the schedule screen holds; the grid shows their sessions from now on.
    ''' </summary>
    Public Sub Initialise(ByVal ownerType As String, ByVal ownerId As Guid, ByVal ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager,
                          ByVal htTeachers As Hashtable, ByVal htTaskResultRow As Hashtable,
                          ByVal tblActivityPlanList As List(Of tblActivityPlan), ByVal tblDiaryVenueList As List(Of tblDiaryVenue),
                          ByVal tblPupilTuitionList As List(Of tblPupilTuition), ByVal tblProvisionTypeList As List(Of tblProvisionType),
                          ByVal tblCalendarExcludeDateList As List(Of tblCalendarExcludeDate), ByVal tblParameterEducation As tblParameterEducation)
        m_ownerType = ownerType
        m_ownerId = ownerId
        m_ContainerToolBarManager = ContainerToolBarManager
        m_htTeachers = htTeachers
        m_htTaskResultRow = htTaskResultRow
        m_tblActivityPlanList = tblActivityPlanList
        m_tblDiaryVenueList = tblDiaryVenueList
        m_tblPupilTuitionList = tblPupilTuitionList
        m_tblProvisionTypeList = tblProvisionTypeList
        m_tblCalendarExcludeDateList = tblCalendarExcludeDateList
        m_tblParameterEducation = tblParameterEducation
        ComboLookup.LookupTaskResult(ddTaskResult, False)
        m_SelectedSchedule = Nothing
        m_SelectedTeacherContractLineDetail = Nothing
        RefreshGrid()
    End Sub

    ''' <summary>The schedule whose sessions are shown (none when Nothing).</summary>
    Public Property SelectedSchedule As tblSchedule
        Get
            Return m_SelectedSchedule
        End Get
        Set(value As tblSchedule)
            m_SelectedSchedule = value
            RefreshGrid()
        End Set
    End Property

    ''' <summary>A teacher line of the schedule: only the sessions that teacher takes are shown.</summary>
    Public Property SelectedTeacherContractLineDetail As tblTeacherContractLineDetail
        Get
            Return m_SelectedTeacherContractLineDetail
        End Get
        Set(value As tblTeacherContractLineDetail)
            m_SelectedTeacherContractLineDetail = value
            RefreshGrid()
        End Set
    End Property

    ''' <summary>
    ''' The Diary Items tools for the active session: a make-up lesson is added with
    ''' frmCreateMakeUp, or a make-up lesson that is not yet saved is taken out. Other commands are
    ''' left to the caller.
    ''' </summary>
    Public Function ProcessCommand(ByVal command As String) As Boolean
        Select Case command
            Case "Schedule_CreateMakeUpLesson"
                Dim tblDiaryVenue = ActiveDiaryVenue()
                If tblDiaryVenue Is Nothing Then Return True
                Dim frm As New frmCreateMakeUp
                AddHandler frm.MakeUpCreated, AddressOf MakeUpCreated
                frm.Display(m_tblDiaryVenueList, m_tblActivityPlanList, m_tblPupilTuitionList, tblDiaryVenue, m_htTeachers)
                Return True

            Case "Schedule_RemoveMakeUpLesson"
                Dim tblDiaryVenue = ActiveDiaryVenue()
                If tblDiaryVenue Is Nothing OrElse tblDiaryVenue.SessionMakeUpNo = 0 Then Return True
                If tblDiaryVenue.ChangeTracker.State = ObjectState.Added Then
                    m_tblDiaryVenueList.Remove(tblDiaryVenue)
                Else
                    tblDiaryVenue.MarkAsDeleted()
                End If
                RefreshGrid()
                RaiseEvent Modified()
                Return True
        End Select
        Return False
    End Function

    Private Sub MakeUpCreated(ByVal tblDiaryVenueNew As tblDiaryVenue)
        RefreshGrid()
        RaiseEvent Modified()
    End Sub

    Private Function ActiveDiaryVenue() As tblDiaryVenue
        If dgDiary.ActiveRow Is Nothing Then Return Nothing
        Return TryCast(dgDiary.ActiveRow.ListObject, tblDiaryVenue)
    End Function

    Private Sub RefreshGrid()
        If m_tblDiaryVenueList Is Nothing OrElse m_SelectedSchedule Is Nothing Then
            bsDiaryVenue.DataSource = New List(Of tblDiaryVenue)
        Else
            Dim Schedule As Guid = m_SelectedSchedule.Schedule
            Dim Sessions = m_tblDiaryVenueList.Where(Function(O) O.Schedule = Schedule AndAlso O.ChangeTracker.State <> ObjectState.Deleted)
            If m_SelectedTeacherContractLineDetail IsNot Nothing Then
                Dim LineDetail As Guid = m_SelectedTeacherContractLineDetail.TeacherContractLineDetail
                Sessions = Sessions.Where(Function(O) O.tblDiaryUsers.Any(Function(U) U.TeacherContractLineDetail = LineDetail))
            End If
            bsDiaryVenue.DataSource = Sessions.OrderBy(Function(O) O.SessionNo).ThenBy(Function(O) O.SessionMakeUpNo).ToList
        End If
        dgDiary.DataSource = bsDiaryVenue
    End Sub

    Private Sub dgDiary_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgDiary.InitializeLayout
        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case col.Key
                Case "SessionNo"
                    col.Header.Caption = "Session"
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Case "SessionMakeUpNo"
                    col.Header.Caption = "Make Up"
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Case "StartDateTime"
                    col.Header.Caption = "Start"
                    col.Format = "ddd dd/MM/yyyy HH:mm"
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Case "Duration"
                    col.Header.Caption = "Duration (mins)"
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Case "ExtraSession"
                    col.Header.Caption = "Extra"
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Case "TaskResult"
                    col.Header.Caption = "Task Result"
                    col.ValueList = ddTaskResult
                Case "Notes"
                    col.Header.Caption = "Notes"
                Case Else
                    col.Hidden = True
            End Select
        Next
    End Sub

    Private Sub dgDiary_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgDiary.AfterCellUpdate
        RaiseEvent Modified()
    End Sub

End Class
