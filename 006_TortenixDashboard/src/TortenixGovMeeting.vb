Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

''' <summary>
''' Governor meetings, from a year back to a year ahead: a school's (edited in the grid, with its
''' ribbon) or the meetings a governor is down to attend (read only).
''' </summary>
Public Class TortenixGovMeeting

    Private m_ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private m_SchoolID As Guid?
    Private m_ListGovMeeting As List(Of tblGovMeeting)

    Public Event GovMeetingChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' The school's appointments; each governor whose appointment is current is put down to
    ''' attend a new meeting.
    ''' </summary>
    Public Property CurrentSchoolAppointmentList As List(Of tblGovAppointment)

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        CoreFunctions.MergeRibbon("Meeting_", RibbonTab, tbManager, 0)
        m_ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        m_ContainerToolBarManager.Tools("Meeting_RemoveGovMeeting").SharedProps.Enabled = False
    End Sub

    Public Sub DisplaySchool(ByVal SchoolID As Guid)
        m_SchoolID = SchoolID
        Using objBiz As New Governor1(Common.ConnectionKey)
            m_ListGovMeeting = objBiz.GetGovMeetingsBySchoolID(SchoolID, Today.AddYears(-1), Today.AddYears(1))
        End Using
        dgGovMeetings.Enabled = True
        RefreshGrid()
    End Sub

    Public Sub DisplayGovernor(ByVal GovernorID As Guid)
        m_SchoolID = Nothing
        Using objBiz As New Governor1(Common.ConnectionKey)
            m_ListGovMeeting = objBiz.GetGovMeetingsByGovernorID(GovernorID, Today.AddYears(-1), Today.AddYears(1))
        End Using
        ComboLookup.LookupSchool(ddSchool)
        RefreshGrid()
    End Sub

    Private Sub RefreshGrid()
        If m_ListGovMeeting Is Nothing Then Return
        bsGovMeetings.DataSource = m_ListGovMeeting.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).OrderBy(Function(O) O.StartDateTime).ToList
        dgGovMeetings.DataSource = bsGovMeetings
        If m_ContainerToolBarManager IsNot Nothing Then
            m_ContainerToolBarManager.Tools("Meeting_RemoveGovMeeting").SharedProps.Enabled = (bsGovMeetings.Count <> 0)
        End If
    End Sub

    Private Sub dgGovMeetings_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgGovMeetings.InitializeLayout
        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case col.Key
                Case "Title"
                    col.Header.Caption = "Title"
                Case "StartDateTime"
                    col.Header.Caption = "Start"
                Case "Duration"
                    col.Header.Caption = "Duration (mins)"
                Case "Location"
                    col.Header.Caption = "Location"
                Case "SchoolID"
                    ' A governor's meetings may be at any of their schools.
                    col.Header.Caption = "School"
                    col.ValueList = ddSchool
                    col.Hidden = m_SchoolID.HasValue
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Case Else
                    col.Hidden = True
            End Select
            ' A governor's list is read only; meetings are arranged on the school.
            If Not m_SchoolID.HasValue Then col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Next
    End Sub

    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "Meeting_NewGovMeeting"
                If m_ListGovMeeting Is Nothing OrElse Not m_SchoolID.HasValue Then Return True
                Dim meeting As New tblGovMeeting
                meeting.SchoolID = m_SchoolID.Value
                If CurrentSchoolAppointmentList IsNot Nothing Then
                    For Each governorID In CurrentSchoolAppointmentList.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted AndAlso (Not O.EndDate.HasValue OrElse O.EndDate.Value >= meeting.StartDateTime.Date)).Select(Function(O) O.Governor).Distinct
                        Dim attendee As New tblGovMeetingAttendee
                        attendee.GovMeeting = meeting.GovMeeting
                        attendee.Governor = governorID
                        meeting.tblGovMeetingAttendees.Add(attendee)
                    Next
                End If
                m_ListGovMeeting.Add(meeting)
                RefreshGrid()
                Modified()

            Case "Meeting_RemoveGovMeeting"
                If dgGovMeetings.ActiveRow Is Nothing Then Return True
                Dim meeting As tblGovMeeting = dgGovMeetings.ActiveRow.ListObject
                If meeting.ChangeTracker.State = ObjectState.Added Then
                    m_ListGovMeeting.Remove(meeting)
                Else
                    meeting.MarkAsDeleted()
                End If
                RefreshGrid()
                Modified()

            Case Else
                Return False
        End Select
        Return True
    End Function

    Public Function UpdateOk() As Boolean
        dgGovMeetings.UpdateData()
        If m_ListGovMeeting Is Nothing Then Return True
        If m_ListGovMeeting.Any(Function(O) O.ChangeTracker.State <> ObjectState.Deleted AndAlso String.IsNullOrWhiteSpace(O.Title)) Then
            CoreFunctions.ShowErrorMessage("Please enter a title for each meeting", "Governor Meetings")
            Return False
        End If
        Dim CTX As New DataObject.UpdateContext(Common.CurrenttblUser.UserID, "GovMeeting")
        Using MO As New Governor1(Common.ConnectionKey)
            MO.UpdateGovMeetings(CTX, m_ListGovMeeting)
        End Using
        m_ListGovMeeting.RemoveAll(Function(O) O.ChangeTracker.State = ObjectState.Deleted)
        RefreshGrid()
        Return True
    End Function

    Private Sub Modified()
        RaiseEvent GovMeetingChanged(Me, New EventArgs)
    End Sub

    Private Sub dgGovMeetings_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgGovMeetings.AfterCellUpdate
        Modified()
    End Sub

    Private Sub dgGovMeetings_AfterRowActivate(sender As Object, e As EventArgs) Handles dgGovMeetings.AfterRowActivate
        If m_ContainerToolBarManager Is Nothing Then Return
        m_ContainerToolBarManager.Tools("Meeting_RemoveGovMeeting").SharedProps.Enabled = (dgGovMeetings.ActiveRow IsNot Nothing)
    End Sub

End Class
