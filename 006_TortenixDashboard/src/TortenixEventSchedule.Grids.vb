Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataObject.Models

''' <summary>
''' The schedule grid's layout and the grids of the active schedule: its delegates and group
''' bookings, the add-ons sold, the cancel reason of a cancelled schedule, the pay columns of its
''' teachers, and the ribbon tools that depend on them.
''' </summary>
Partial Public Class TortenixEventSchedule

    ''' <summary>tblEventSchedule.Status as the schedule grid's value list shows it.</summary>
    Private Const StatusScheduled As Byte = 0
    Private Const StatusCancelled As Byte = 1

    ''' <summary>
    ''' The schedule of the active row of the schedule grid (a row of its first band), or Nothing.
    ''' </summary>
    Private ReadOnly Property ActiveSchedule As tblEventSchedule
        Get
            If dgEventSchedules.ActiveRow Is Nothing Then Return Nothing
            Return TryCast(dgEventSchedules.ActiveRow.ListObject, tblEventSchedule)
        End Get
    End Property

    Private Sub dgEventDelegates_AfterCellUpdate(ByVal sender As Object, ByVal e As CellEventArgs)
        ' Attendance changes the counts shown under the grid.
        If e.Cell.Column.Key = "Attended" Then RefreshDelegateCounts()
        Modified()
    End Sub

    Private Sub dgScheduless_AfterCellUpdate(ByVal sender As Object, ByVal e As CellEventArgs)
        Select Case e.Cell.Column.Key
            Case "Status"
                FormatCancelReasonColumn(e.Cell.Row)
                EnableDisableButtons()
            Case "TeacherPaymentType"
                refreshTeacherPaymentTypeLayout()
            Case "EventMinimumNumber", "EventMaximumNumber"
                RefreshDelegateCounts()
        End Select
        Modified()
    End Sub

    Private Sub dgGroupBookings_AfterCellUpdate(ByVal sender As Object, ByVal e As CellEventArgs)
        If e.Cell.Column.Key = "NoOfPupils" OrElse e.Cell.Column.Key = "NoAttended" Then RefreshDelegateCounts()
        Modified()
    End Sub

    ''' <summary>
    ''' The active schedule's delegates and group bookings fill the grids beside the schedules.
    ''' </summary>
    Private Sub dgEventSchedules_AfterRowActivate(ByVal sender As Object, ByVal e As EventArgs) Handles dgEventSchedules.AfterRowActivate
        Dim tblEventSchedule = ActiveSchedule
        If tblEventSchedule Is Nothing Then
            tblEventDelegateBindingSource.DataSource = New List(Of tblEventDelegate)
            tblEventGroupBookingBindingSource.DataSource = New List(Of tblEventGroupBooking)
        Else
            tblEventDelegateBindingSource.DataSource = tblEventSchedule.tblEventDelegates.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).ToList
            tblEventGroupBookingBindingSource.DataSource = tblEventSchedule.tblEventGroupBookings.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).ToList
        End If
        dgEventDelegates.DataSource = tblEventDelegateBindingSource
        dgGroupBookings.DataSource = tblEventGroupBookingBindingSource
        RefreshDelegateCounts()
        EnableDisableButtons()
    End Sub

    ''' <summary>
    ''' A cancelled schedule takes its cancel reason from the reason list; a scheduled one has none
    ''' to choose.
    ''' </summary>
    Private Sub FormatCancelReasonColumn(ByVal Row As UltraGridRow)
        If Not Row.Band.Columns.Exists("EventCancelReasonID") Then Exit Sub
        Dim Cell = Row.Cells("EventCancelReasonID")
        Dim Status As Byte = If(Row.Cells("Status").Value Is Nothing, StatusScheduled, CByte(Row.Cells("Status").Value))
        If Status = StatusCancelled Then
            Cell.ValueList = cbxCancelReason
            Cell.Activation = Activation.AllowEdit
        Else
            Cell.Activation = Activation.Disabled
        End If
    End Sub

    ''' <summary>
    ''' Each add-on of each schedule counts the delegates who bought it; what is left is what it
    ''' has available less that, when it is offered at all.
    ''' </summary>
    Private Sub CalculateAddOns()
        If m_listEventSchedules Is Nothing Then Exit Sub
        For Each tblEventSchedule In m_listEventSchedules
            For Each tblEventAddOn In tblEventSchedule.tblEventAddOns
                Dim EventAddOnID As Guid = tblEventAddOn.EventAddOnID
                tblEventAddOn.NoPurchased = tblEventSchedule.tblEventDelegates.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).
                    SelectMany(Function(O) O.tblEventDelegateAddOns).Count(Function(O) O.EventAddOnID = EventAddOnID AndAlso O.ChangeTracker.State <> ObjectState.Deleted)
            Next
        Next
    End Sub

    ''' <summary>
    ''' The schedule tools need a schedule, the delegate and group booking tools a schedule that is
    ''' not cancelled (group bookings only where the event takes them), and their edit and remove
    ''' tools a row of their grid.
    ''' </summary>
    Private Sub EnableDisableButtons()
        If ContainerToolbar Is Nothing Then Exit Sub
        Dim Tools = ContainerToolbar.Ribbon.ToolbarsManager.Tools
        Dim tblEventSchedule = ActiveSchedule
        Dim HasSchedule As Boolean = tblEventSchedule IsNot Nothing
        Dim IsOpen As Boolean = HasSchedule AndAlso tblEventSchedule.Status <> StatusCancelled

        SetToolEnabled(Tools, "Schedules_RemoveSchedule", HasSchedule)
        SetToolEnabled(Tools, "Schedules_NewTeacher", HasSchedule)
        SetToolEnabled(Tools, "Schedules_RemoveTeacher", HasSchedule)
        SetToolEnabled(Tools, "Schedules_NewAddOn", HasSchedule)
        SetToolEnabled(Tools, "Schedules_RemoveAddOn", HasSchedule)
        SetToolEnabled(Tools, "Schedules_TeachersEmail", HasSchedule)
        SetToolEnabled(Tools, "Schedules_TeachersText", HasSchedule)
        SetToolEnabled(Tools, "Schedules_NewDelegate", IsOpen)
        SetToolEnabled(Tools, "Schedules_EditDelegate", IsOpen AndAlso dgEventDelegates.ActiveRow IsNot Nothing)
        SetToolEnabled(Tools, "Schedules_RemoveDelegate", IsOpen AndAlso dgEventDelegates.ActiveRow IsNot Nothing)
        SetToolEnabled(Tools, "Schedules_NewAddOnDelegate", IsOpen AndAlso dgEventDelegates.ActiveRow IsNot Nothing)
        SetToolEnabled(Tools, "Schedules_RemoveAddOnDelegate", IsOpen AndAlso dgEventDelegates.ActiveRow IsNot Nothing)
        SetToolEnabled(Tools, "Schedules_DelegatesEmail", HasSchedule AndAlso dgEventDelegates.Rows.Count > 0)
        SetToolEnabled(Tools, "Schedules_DelegatesText", HasSchedule AndAlso dgEventDelegates.Rows.Count > 0)
        SetToolEnabled(Tools, "Schedules_NewGroupBooking", IsOpen AndAlso m_EnableGroupBookings)
        SetToolEnabled(Tools, "Schedules_EditGroupBooking", IsOpen AndAlso m_EnableGroupBookings AndAlso dgGroupBookings.ActiveRow IsNot Nothing)
        SetToolEnabled(Tools, "Schedules_RemoveGroupBooking", IsOpen AndAlso m_EnableGroupBookings AndAlso dgGroupBookings.ActiveRow IsNot Nothing)
    End Sub

    Private Shared Sub SetToolEnabled(ByVal Tools As Infragistics.Win.UltraWinToolbars.ToolsCollection, ByVal Key As String, ByVal Enabled As Boolean)
        If Tools.Exists(Key) Then Tools(Key).SharedProps.Enabled = Enabled
    End Sub

    ''' <summary>
    ''' The teachers' pay columns choose from the pay scale and task result lists.
    ''' </summary>
    Private Sub refreshTeacherPaymentTypeLayout()
        If dgEventSchedules.DisplayLayout.Bands.Contains("tblEventScheduleTeachers") Then
            With dgEventSchedules.DisplayLayout.Bands("tblEventScheduleTeachers").Columns
                If .Exists("PayScale") Then .Item("PayScale").ValueList = cbxPayScale
                If .Exists("TaskResult") Then .Item("TaskResult").ValueList = cbxTaskResult
            End With
        End If
    End Sub

    ''' <summary>
    ''' Group bookings show only where the event takes them; the extra cost of a child with an
    ''' adult only where adults and children book together, and the access places only where
    ''' places are kept for access.
    ''' </summary>
    Private Sub RefreshSchedulesFilter()
        SplitContainer2.Panel2Collapsed = Not m_EnableGroupBookings
        With dgEventSchedules.DisplayLayout.Bands(0).Columns
            If .Exists("AdditionalChildCost") Then .Item("AdditionalChildCost").Hidden = Not m_EnableAdultAndChildBooking
            If .Exists("AccessSpaces") Then .Item("AccessSpaces").Hidden = Not m_AllocatePlacesToAccess
            If .Exists("AccessCost") Then .Item("AccessCost").Hidden = Not m_AllocatePlacesToAccess
            If .Exists("EventCancelReasonID") Then .Item("EventCancelReasonID").ValueList = cbxCancelReason
        End With
    End Sub

    ''' <summary>
    ''' The active schedule's places: the delegates and pupils booked in groups against its
    ''' minimum and maximum, and how many attended.
    ''' </summary>
    Private Sub RefreshDelegateCounts()
        Dim tblEventSchedule = ActiveSchedule
        If tblEventSchedule Is Nothing Then
            lblDelegateCnt.Text = ""
            lblMin.Text = ""
            lblMax.Text = ""
            lblAttended.Text = ""
            Exit Sub
        End If
        Dim Delegates = tblEventSchedule.tblEventDelegates.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).ToList
        Dim GroupBookings = tblEventSchedule.tblEventGroupBookings.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).ToList
        Dim Booked As Integer = Delegates.Count + If(m_EnableGroupBookings, GroupBookings.Sum(Function(O) CInt(O.NoOfPupils)), 0)
        Dim Attended As Integer = Delegates.Where(Function(O) O.Attended).Count + If(m_EnableGroupBookings, GroupBookings.Sum(Function(O) CInt(O.NoAttended)), 0)
        lblDelegateCnt.Text = String.Format("Booked: {0}", Booked)
        lblMin.Text = String.Format("Minimum: {0}", tblEventSchedule.EventMinimumNumber)
        lblMax.Text = String.Format("Maximum: {0}", tblEventSchedule.EventMaximumNumber)
        lblAttended.Text = String.Format("Attended: {0}", Attended)
    End Sub

End Class
