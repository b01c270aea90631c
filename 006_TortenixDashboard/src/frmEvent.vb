' Drives the event record card: the constructor fills the lookup combos, builds the ribbon and
' loads the event parameter table, and Populate then loads one event or starts a blank one.
' Populate passes the tblEvent to the base class through RecordCardDTO and sets Exists to show
' whether it was read from storage. The change handlers set Modified, and the two booking
' checkboxes also pass their state on to the schedule control.
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy
Imports Tortenix.CoreV4

Partial Public Class frmEvent
    Inherits frmRecordCardBase

#Region "Constructors"

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Event"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Call ComboLookup.LookupEventType(Me.cbxEventType)
        Call ComboLookup.LookupEventSection(Me.cbxEventSection)
        Call ComboLookup.LookupEventLevel(Me.cbxEventLevel)
        Call ComboLookup.LookupEventPeriod(Me.cbxEventPeriod)
        Call ComboLookup.LookupEventCategory(Me.cbxEventCategory)
        Call ComboLookup.LookupLedgerCode(Me.cbxLedgerCode)

        ' The main tab takes the tools of tbEvent, merged under the Event_ key prefix; the
        ' schedule control then builds its own tab.
        Dim rt As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Event", "Event Categories", True)
        Call Tortenix.CoreV4.CoreFunctions.MergeToolbar("Event_", rt, tbEvent)

        rt = AddRibbonTab("Schedule", "Schedules", False)
        Call TortenixEventSchedule1.BuildRibbon(rt)

        rt = AddRibbonTab("ShortDescription", "Short Description", False)
        ' Each rich text box gets a pair of tabs, its own editing tab and a Data tab, with a
        ' distinct key prefix, and every one sends popup menus to ShowPopupMenu.
        Dim ds As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("DataShortDescription", "Data", False)
        Call txtEventShortDsc.BuildRibbon("ShortDescription_", rt, ds, New dShowPopupMenu(AddressOf ShowPopupMenu))

        rt = AddRibbonTab("Description", "Description", False)
        ds = AddRibbonTab("DataDescription", "Data", False)
        Call txtEventDsc.BuildRibbon("Description_", rt, ds, New dShowPopupMenu(AddressOf ShowPopupMenu))

        rt = AddRibbonTab("Audience", "Audience", False)
        ds = AddRibbonTab("DataAudience", "Data", False)
        Call txtEventAudience.BuildRibbon("Audience_", rt, ds, New dShowPopupMenu(AddressOf ShowPopupMenu))

        rt = AddRibbonTab("Aims", "Aims", False)
        ds = AddRibbonTab("DataAims", "Data", False)
        Call txtEventAims.BuildRibbon("Aims_", rt, ds, New dShowPopupMenu(AddressOf ShowPopupMenu))

        rt = AddRibbonTab("Requirements", "Requirements", False)
        ds = AddRibbonTab("DataRequirements", "Data", False)
        Call txtRequirements.BuildRibbon("Requirements_", rt, ds, New dShowPopupMenu(AddressOf ShowPopupMenu))

        rt = AddRibbonTab("DelegateInstructions", "Delegate Instructions", False)
        ds = AddRibbonTab("DataDelegateInstructions", "Data", False)
        Call txtInstructions.BuildRibbon("DelegateInstructions_", rt, ds, New dShowPopupMenu(AddressOf ShowPopupMenu))

        ' The event parameter table is read once here with the shared connection key and kept in
        ' m_tblParameterEvent.
        m_tblParameterEvent = ParameterEvent.tblParameterEvent(Tortenix.CoreV4.Common.ConnectionKey)

    End Sub

#End Region

#Region "Methods"

    Public Overrides Function Populate(ByVal DisplayType As Tortenix.CoreV4.formDisplayType, ByVal ID As System.Guid) As System.Guid

        Me.txtEventTitle.Focus()

        Me.CurDisplayType = DisplayType

        ' An empty ID means a new record: a blank tblEvent with Exists False.
        If ID = Guid.Empty Then
            Me.m_tblEvent = New tblEvent()
            Me.Exists = False
        Else
            Try
                Call SyncLookupView(ID)
                ' Open Recordcard
                Using models As Events = New Events(Tortenix.CoreV4.Common.ConnectionKey)
                    m_tblEvent = models.GetEvent(ID)
                End Using
                Me.Exists = True
            Catch ex As Exception
                ' On a load failure the message is shown and Exit Function returns Guid.Empty, the
                ' default Guid, with nothing displayed.
                Call Tortenix.CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Event")
                Exit Function
            End Try
        End If

        ' If GetEvent yields Nothing for the ID, the card falls back to a blank record.
        If m_tblEvent Is Nothing Then
            m_tblEvent = New tblEvent
            Me.Exists = False
        End If

        ' The returned ID is taken from the record, so when no row matched the caller gets the
        ' blank record's EventID.
        ID = m_tblEvent.EventID
        Me.RecordCardDTO = m_tblEvent

        Call Me.DisplayData()

        Return ID

    End Function

#End Region

#Region "Event Listeners"

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Modified = True
    End Sub

    Private Sub GroupBookingsChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The schedule control gets the new checkbox state before the form is flagged as modified.
        Call TortenixEventSchedule1.GroupBookingChanged(Me.chkGroupBookings.Checked)
        Me.Modified = True
    End Sub

    Private Sub AdultAndChildBookingChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Call TortenixEventSchedule1.AdultAndChildBookingChanged(Me.chkAdultAndChildBooking.Checked)
        Me.Modified = True
    End Sub
#End Region

End Class
