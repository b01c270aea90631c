' Shows and edits the schedules of one event in an Infragistics grid, hosted in a ribbon tab.
' Display must run first: it stores the event ID, option flags and callbacks, loads the schedules
' and binds them, wires the grid handlers, and sets up formatting and buttons. The two "Changed"
' methods later update one flag and refresh the filter and buttons. Modified reports changes back
' through the stored callback.
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Partial Public Class TortenixEventSchedule
    Inherits System.Windows.Forms.UserControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Dock = DockStyle.Fill


    End Sub
    Public Sub BuildRibbon(ByVal RibbonTab As RibbonTab)
        ' Keep the host tab in ContainerToolbar, then merge this control's tbEventSchedules tools
        ' into it.
        ContainerToolbar = RibbonTab

        CoreFunctions.MergeRibbon("Schedules_", RibbonTab, tbEventSchedules, 0)

    End Sub

    ''' <summary>
    ''' Display can run more than once; each call resets the update context and reloads the
    ''' schedules for EventID.
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String, ByVal EventID As Guid, ByVal EnableGroupBookings As Boolean, ByVal EnableAdultAndChildBooking As Boolean, ByVal AllocatePlacesToAccess As Boolean, ByVal dCallBack As System.Delegate, ByVal dShowPopupMenu As System.Delegate)

        'Reset the update context
        UpdateContext = New UpdateContext(Tortenix.CoreV4.Common.CurrenttblUser.UserID, FunctionKey)

        'Lookup any combos in the ribbon that are required
        ComboLookup.LookupCentre(cbxCentre)
        ComboLookup.LookupTeacher(cbxTeacher)
        ComboLookup.LookupEventCancelReason(cbxCancelReason)
        ComboLookup.LookupPayScale(cbxPayScale)
        ComboLookup.LookupTaskResult(cbxTaskResult)


        m_dCallBack = dCallBack
        m_EventID = EventID
        m_EnableGroupBookings = EnableGroupBookings
        m_EnableAdultAndChildBooking = EnableAdultAndChildBooking
        m_AllocatePlacesToAccess = AllocatePlacesToAccess

        m_dShowPopupMenu = dShowPopupMenu

        ' The Using block disposes the Events object as soon as the schedules are fetched.
        Using objClass As New Events(Tortenix.CoreV4.Common.ConnectionKey)
            m_listEventSchedules = objClass.GetEventSchedulesByEvent(m_EventID)
        End Using

        SchedulesCount = m_listEventSchedules.Count

        Me.TblEventScheduleBindingSource.DataSource = m_listEventSchedules
        Me.dgEventSchedules.DataSource = Me.TblEventScheduleBindingSource

        ' Removing before adding means repeated Display calls leave exactly one handler per grid;
        ' RemoveHandler does nothing when the handler is not attached.
        RemoveHandler dgEventDelegates.AfterCellUpdate, AddressOf dgEventDelegates_AfterCellUpdate
        RemoveHandler dgEventSchedules.AfterCellUpdate, AddressOf dgScheduless_AfterCellUpdate
        RemoveHandler dgGroupBookings.AfterCellUpdate, AddressOf dgGroupBookings_AfterCellUpdate
        AddHandler dgEventDelegates.AfterCellUpdate, AddressOf dgEventDelegates_AfterCellUpdate
        AddHandler dgEventSchedules.AfterCellUpdate, AddressOf dgScheduless_AfterCellUpdate
        AddHandler dgGroupBookings.AfterCellUpdate, AddressOf dgGroupBookings_AfterCellUpdate

        'Reformat the Cancel reason column
        Dim e As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim en As Infragistics.Win.UltraWinGrid.RowEnumerator = Me.dgEventSchedules.DisplayLayout.Rows.GetEnumerator
        While en.MoveNext
            e = en.Current
            ' Only rows of band 0 get the cancel-reason formatting; rows from other bands are
            ' skipped.
            If e.Band.Equals(Me.dgEventSchedules.DisplayLayout.Bands(0)) Then
                FormatCancelReasonColumn(e)
            End If
        End While

        'Calculate any add-ons
        CalculateAddOns()

        EnableDisableButtons()

        refreshTeacherPaymentTypeLayout()


    End Sub


    Public Sub GroupBookingChanged(ByVal GroupBooking As Boolean)
        ' The flag must be stored before the filter and buttons are refreshed, since those steps
        ' run after it.
        m_EnableGroupBookings = GroupBooking
        RefreshSchedulesFilter()
        EnableDisableButtons()
    End Sub
    Public Sub AdultAndChildBookingChanged(ByVal AdultAndChildBooking As Boolean)
        m_EnableAdultAndChildBooking = AdultAndChildBooking
        RefreshSchedulesFilter()
        EnableDisableButtons()
    End Sub
    Private Sub Modified()
        ' BeginInvoke queues the callback on the control's UI thread and returns without waiting
        ' for it.
        BeginInvoke(m_dCallBack)
    End Sub

End Class
