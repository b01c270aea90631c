' Wraps the calendar exclude-date service, reading tblCalendarExcludeDate records by id, date
' range, global scope, provision type, contact or group, and saving edited ones. Four of the six
' readers call StartTrackingAll on each returned record before handing it out.
' UpdateCalendarExcludeDate sends only records whose HasChanges is True and then calls
' AcceptAllChanges on the list.
Imports Tortenix.CoreV4
Imports Tortenix.Connector
Imports Tortenix.IDataAccess

Public Class Calendar
    Inherits DashboardWCFClientBase(Of ICalendar)

    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        ' Uses the keys "Calendar" and "Education"; the second key differs from the
        ' "EducationFinance" used by the finance wrappers.
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("Calendar", "Education"))
    End Function

    ''' <summary>
    ''' A Nothing result from the service would throw on StartTrackingAll, so this relies on the
    ''' service returning a record.
    ''' </summary>
    Public Function GetCalendarExcludeDate(CalendarExcludeDate As Guid) As DataObject.Models.tblCalendarExcludeDate
        Dim res = Client.GetCalendarExcludeDate(ConnectionKey, CalendarExcludeDate)
        res.StartTrackingAll()
        Return res
    End Function
    ''' <summary>
    ''' Appends to the caller's list instead of returning a new one. Items already in the list stay,
    ''' and calling twice with the same list adds the records twice.
    ''' </summary>
    Public Sub GetCalendarExcludeDateByDateRange(FromDate As Date, ToDate As Date, tblCalendarExcludeDateList As List(Of DataObject.Models.tblCalendarExcludeDate))
        Dim res = New List(Of DataObject.Models.tblCalendarExcludeDate)(Client.GetCalendarExcludeDateByDateRange(ConnectionKey, FromDate, ToDate))
        For Each CalendarExcludeDate In res
            tblCalendarExcludeDateList.Add(CalendarExcludeDate)
            CalendarExcludeDate.StartTrackingAll()
        Next
    End Sub
    Public Sub GetCalendarExcludeDateGlobalOnly(tblCalendarExcludeDateList As List(Of DataObject.Models.tblCalendarExcludeDate))
        Dim res = New List(Of DataObject.Models.tblCalendarExcludeDate)(Client.GetCalendarExcludeDateGlobalOnly(ConnectionKey))
        For Each CalendarExcludeDate In res
            tblCalendarExcludeDateList.Add(CalendarExcludeDate)
            CalendarExcludeDate.StartTrackingAll()
        Next
    End Sub
    ''' <summary>
    ''' Uses the same append pattern; IncludeGlobal is forwarded to the service unchanged.
    ''' </summary>
    Public Sub GetCalendarExcludeDateByProvisionType(ProvisionType As Guid, IncludeGlobal As Boolean, tblCalendarExcludeDateList As List(Of DataObject.Models.tblCalendarExcludeDate))
        Dim res = New List(Of DataObject.Models.tblCalendarExcludeDate)(Client.GetCalendarExcludeDateByProvisionType(ConnectionKey, ProvisionType, IncludeGlobal))
        For Each CalendarExcludeDate In res
            tblCalendarExcludeDateList.Add(CalendarExcludeDate)
            CalendarExcludeDate.StartTrackingAll()
        Next
    End Sub
    ''' <summary>
    ''' Only records with HasChanges are sent, in one service call, and an empty change set makes no
    ''' call. AcceptAllChanges then runs on the whole list; it is skipped if the call throws, so the
    ''' edits stay pending for a retry.
    ''' </summary>
    Public Sub UpdateCalendarExcludeDate(UpdateContext As DataObject.UpdateContext, tblCalendarExcludeDates As List(Of DataObject.Models.tblCalendarExcludeDate))
        Dim updateTargets = tblCalendarExcludeDates.Where(Function(O) O.HasChanges).ToList
        If updateTargets.Count > 0 Then
            Client.UpdateCalendarExcludeDates(ConnectionKey, UpdateContext, updateTargets)
            tblCalendarExcludeDates.AcceptAllChanges
        End If
    End Sub
    ''' <summary>
    ''' Returns a fresh list and, unlike the date-range, global and provision-type readers, does not
    ''' call StartTrackingAll on the records.
    ''' </summary>
    Public Function GetCalendarExcludeDateByContactID(ContactID As Guid) As List(Of DataObject.Models.tblCalendarExcludeDate)
        Dim tblCalendarExcludeDateList As New List(Of DataObject.Models.tblCalendarExcludeDate)
        tblCalendarExcludeDateList = New List(Of DataObject.Models.tblCalendarExcludeDate)(Client.GetCalendarExcludeDateByContactID(ConnectionKey, ContactID))
        Return tblCalendarExcludeDateList
    End Function
    Public Function GetCalendarExcludeDateByGroupID(GroupID As Guid) As List(Of DataObject.Models.tblCalendarExcludeDate)
        Dim tblCalendarExcludeDateList As New List(Of DataObject.Models.tblCalendarExcludeDate)
        tblCalendarExcludeDateList = New List(Of DataObject.Models.tblCalendarExcludeDate)(Client.GetCalendarExcludeDateByGroupID(ConnectionKey, GroupID))
        Return tblCalendarExcludeDateList
    End Function
End Class
