Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

''' <summary>
''' A school's or a governor's governor appointments, edited in the grid. The school card shows the
''' appointments of one school (DisplaySchools), the governor card those of one governor
''' (DisplayGovernors); the other party is then the column to choose.
''' </summary>
Public Class TortenixGovAppointment

    Private m_ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private m_SchoolID As Guid?
    Private m_GovernorID As Guid?
    Private m_ListGovApp As List(Of tblGovAppointment)
    Private m_ShowFilter As String = "ShowAllGovApps"

    Public Event AppointmentChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' The appointments last loaded, with the rows added and removed since. The meeting control
    ''' reads them for its attendees.
    ''' </summary>
    Public ReadOnly Property ListGovApp As List(Of tblGovAppointment)
        Get
            Return m_ListGovApp
        End Get
    End Property

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        CoreFunctions.MergeRibbon("Appointment_", RibbonTab, tbManager, 0)
        m_ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        m_ContainerToolBarManager.Tools("Appointment_RemoveGovApp").SharedProps.Enabled = False
    End Sub

    Public Sub DisplaySchools(ByVal SchoolID As Guid)
        m_SchoolID = SchoolID
        m_GovernorID = Nothing
        Using objBiz As New Governor1(Common.ConnectionKey)
            m_ListGovApp = objBiz.GetSchoolApps(SchoolID)
        End Using
        ComboLookup.LookupGovernor(ddGovernor, "FullName")
        LoadLookups()
    End Sub

    Public Sub DisplayGovernors(ByVal GovernorID As Guid)
        m_GovernorID = GovernorID
        m_SchoolID = Nothing
        Using objBiz As New Governor1(Common.ConnectionKey)
            m_ListGovApp = objBiz.GetGovApps(GovernorID)
        End Using
        ComboLookup.LookupSchool(ddSchool)
        LoadLookups()
    End Sub

    Private Sub LoadLookups()
        ComboLookup.LookupGovType(ddGovType)
        ComboLookup.LookupGovFinishReason(ddGovFinishReason)
        RefreshGrid()
    End Sub

    ''' <summary>
    ''' The grid shows a filtered copy: rows marked Deleted stay in the list for saving but are
    ''' hidden, and the Show buttons pick all, current (no end date or one not yet passed) or
    ''' finished appointments.
    ''' </summary>
    Private Sub RefreshGrid()
        If m_ListGovApp Is Nothing Then Return
        Dim rows = m_ListGovApp.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted)
        Select Case m_ShowFilter
            Case "ShowCurrentGovApps"
                rows = rows.Where(Function(O) Not O.EndDate.HasValue OrElse O.EndDate.Value >= Today)
            Case "ShowFinishedGovApps"
                rows = rows.Where(Function(O) O.EndDate.HasValue AndAlso O.EndDate.Value < Today)
        End Select
        bsGovApps.DataSource = rows.ToList
        dgGovApps.DataSource = bsGovApps
        If m_ContainerToolBarManager IsNot Nothing Then
            m_ContainerToolBarManager.Tools("Appointment_RemoveGovApp").SharedProps.Enabled = (bsGovApps.Count <> 0)
        End If
    End Sub

    Private Sub dgGovApps_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgGovApps.InitializeLayout
        With e.Layout.Bands(0)
            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                Select Case col.Key
                    Case "GovType"
                        col.Header.Caption = "Type"
                        col.ValueList = ddGovType
                    Case "Governor"
                        col.Header.Caption = "Governor"
                        col.ValueList = ddGovernor
                        col.Hidden = m_GovernorID.HasValue
                    Case "SchoolID"
                        col.Header.Caption = "School"
                        col.ValueList = ddSchool
                        col.Hidden = m_SchoolID.HasValue
                    Case "StartDate"
                        col.Header.Caption = "Start"
                    Case "EndDate"
                        col.Header.Caption = "End"
                    Case "GovFinishReason"
                        col.Header.Caption = "Finish Reason"
                        col.ValueList = ddGovFinishReason
                    Case Else
                        col.Hidden = True
                End Select
            Next
        End With
    End Sub

    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "Appointment_NewGovApp"
                If m_ListGovApp Is Nothing Then Return True
                Dim app As New tblGovAppointment
                If m_SchoolID.HasValue Then app.SchoolID = m_SchoolID.Value
                If m_GovernorID.HasValue Then app.Governor = m_GovernorID.Value
                app.StartDate = Today
                m_ListGovApp.Add(app)
                RefreshGrid()
                Modified()

            Case "Appointment_RemoveGovApp"
                If dgGovApps.ActiveRow Is Nothing Then Return True
                Dim app As tblGovAppointment = dgGovApps.ActiveRow.ListObject
                ' A row never saved is dropped from the list; a saved one is marked for deletion.
                If app.ChangeTracker.State = ObjectState.Added Then
                    m_ListGovApp.Remove(app)
                Else
                    app.MarkAsDeleted()
                End If
                RefreshGrid()
                Modified()

            Case "Appointment_ShowAllGovApps", "Appointment_ShowCurrentGovApps", "Appointment_ShowFinishedGovApps"
                m_ShowFilter = e.Tool.Key.Substring("Appointment_".Length)
                RefreshGrid()

            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Every appointment needs a type and a start date, and an end date may not fall before its
    ''' start.
    ''' </summary>
    Public Function IsValid() As Boolean
        dgGovApps.UpdateData()
        If m_ListGovApp Is Nothing Then Return True
        For Each app In m_ListGovApp.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted)
            If app.GovType = Guid.Empty OrElse Not app.StartDate.HasValue Then
                CoreFunctions.ShowErrorMessage("Please enter a type and a start date for each appointment", "Governor Appointments")
                Return False
            End If
            If app.EndDate.HasValue AndAlso app.EndDate.Value < app.StartDate.Value Then
                CoreFunctions.ShowErrorMessage("An appointment can not end before it starts", "Governor Appointments")
                Return False
            End If
        Next
        Return True
    End Function

    Public Function UpdateOK() As Boolean
        If Not IsValid() Then Return False
        ' Nothing is sent when no list has been loaded yet.
        If m_ListGovApp IsNot Nothing Then
            Dim CTX As New DataObject.UpdateContext(Common.CurrenttblUser.UserID, "GovAppointment")
            Using MO As New Governor1(Common.ConnectionKey)
                MO.UpdateGovApps(CTX, m_ListGovApp)
            End Using
            m_ListGovApp.RemoveAll(Function(O) O.ChangeTracker.State = ObjectState.Deleted)
            RefreshGrid()
        End If
        Return True
    End Function

    Private Sub Modified()
        RaiseEvent AppointmentChanged(Me, New EventArgs)
    End Sub

    Private Sub dgGovApps_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgGovApps.AfterCellUpdate
        Modified()
    End Sub

    Private Sub dgGovApps_AfterRowActivate(sender As Object, e As EventArgs) Handles dgGovApps.AfterRowActivate
        If m_ContainerToolBarManager Is Nothing Then Return
        m_ContainerToolBarManager.Tools("Appointment_RemoveGovApp").SharedProps.Enabled = (dgGovApps.ActiveRow IsNot Nothing)
    End Sub

End Class
