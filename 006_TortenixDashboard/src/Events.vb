Imports Tortenix.Manager.DataObject
Imports Tortenix.CoreV4
Imports Tortenix.IDataAccess
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Connector
Imports System.ServiceModel

''' <summary>
''' Wraps the events service. It covers the reference lists (category, interest source, level,
''' cancel reason, section, type, period), events, their category links and their schedules. Each
''' Update sends only when something has changed, except UpdateEventSchedules.
''' </summary>
Public Class Events
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IEvent)

    Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("Events", "Education"))
    End Function


#Region "EventCategory"

    Public Function GetEventCategory(ByVal EventCategory As System.Guid) As tblEventCategory

        Return Client.GetEventCategory(ConnectionKey, EventCategory)

    End Function

    Public Sub UpdateEventCategory(ByVal UpdateContext As UpdateContext, ByVal tblEventCategory As tblEventCategory)

        If tblEventCategory.HasChanges Then

            Client.UpdateEventCategory(ConnectionKey, UpdateContext, tblEventCategory)

            ' Changes are accepted only after the server call returns, so a failed save keeps them
            ' for a retry.
            tblEventCategory.AcceptAllChanges()

        End If

    End Sub

    ''' <summary>
    ''' The cache key is "EventCategory". The cache is consulted only when not live; live use always
    ''' goes to the server.
    ''' </summary>
    Public Function EventCategoryLookup(ByVal IncludeArchive As Boolean) As List(Of dtoEventCategoryLookup)

        Dim LookupCache As DataObjectLookupBase(Of dtoEventCategoryLookup) = Nothing
        Dim LookupBase As New LookupBase(Of dtoEventCategoryLookup)(ConnectionKey)

        'If we are not live then get the lookup from the local cache instead of going to the server.
        If Not ConnectorSharedData.isTortenixLive Then
            LookupCache = LookupBase.GetLookupCache("EventCategory")
        End If

        'If the lookup has not yet been obtained then get it from the server and store it (locally for QA).
        If LookupCache Is Nothing Then
            LookupCache = Client.EventCategoryLK(ConnectionKey)
            ' In non-live use, a list fetched from the server is written to the cache before the
            ' Archive filter is added.
            If Not ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(LookupCache)
        End If

        'If we want to filter out archive filter the lookup.
        If IncludeArchive = False Then
            ' Filtering on Archive = False keeps only active rows. IncludeArchive True returns
            ' every row.
            LookupCache.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        End If

        'return the filtered lookup.
        Return LookupCache.GetFilteredLookupList

    End Function

#End Region

#Region "tblEventInterestSource"

    Public Function GetEventInterestSource(ByVal EventInterestSource As System.Guid) As tblEventInterestSource

        Return Client.GetEventInterestSource(ConnectionKey, EventInterestSource)

    End Function
    Public Sub UpdateEventInterestSource(ByVal UpdateContext As UpdateContext, ByVal tblEventInterestSource As tblEventInterestSource)

        If tblEventInterestSource.HasChanges Then

            Client.UpdateEventInterestSource(ConnectionKey, UpdateContext, tblEventInterestSource)

            tblEventInterestSource.AcceptAllChanges()

        End If

    End Sub

    Public Function EventInterestSourceLookup(ByVal IncludeArchive As Boolean) As List(Of dtoEventInterestSourceLookup)
        Dim Lookup As DataObjectLookupBase(Of dtoEventInterestSourceLookup) = Nothing
        Dim LookupBase As New LookupBase(Of dtoEventInterestSourceLookup)(ConnectionKey)

        'If we are not live then get the lookup from the local cache instead of going to the server.
        If Not ConnectorSharedData.isTortenixLive Then
            Lookup = LookupBase.GetLookupCache("EventInterestSource")
        End If

        'If the lookup has not yet been obtained then get it from the server and store it (locally for QA).
        If Lookup Is Nothing Then
            Lookup = Client.EventInterestSourceLK(ConnectionKey)
            If Not ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(Lookup)
        End If

        'If we want to filter out archive filter the lookup.
        If IncludeArchive = False Then
            Lookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        End If

        'return the filtered lookup.
        Return Lookup.GetFilteredLookupList
    End Function

#End Region

#Region "EventLevel"

    Public Function GetEventLevel(ByVal EventLevel As System.Guid) As tblEventLevel

        Return Client.GetEventLevel(ConnectionKey, EventLevel)

    End Function

    Public Sub UpdateEventLevel(ByVal UpdateContext As UpdateContext, ByVal tblEventLevel As tblEventLevel)

        If tblEventLevel.HasChanges Then

            Client.UpdateEventLevel(ConnectionKey, UpdateContext, tblEventLevel)

            tblEventLevel.AcceptAllChanges()

        End If

    End Sub

    Public Function EventLevelLookup(ByVal IncludeArchive As Boolean) As List(Of dtoEventLevelLookup)
        Dim Lookup As DataObjectLookupBase(Of dtoEventLevelLookup) = Nothing
        Dim LookupBase As New LookupBase(Of dtoEventLevelLookup)(ConnectionKey)

        'If we are not live then get the lookup from the local cache instead of going to the server.
        If Not ConnectorSharedData.isTortenixLive Then
            Lookup = LookupBase.GetLookupCache("EventLevel")
        End If

        'If the lookup has not yet been obtained then get it from the server and store it (locally for QA).
        If Lookup Is Nothing Then
            Lookup = Client.EventLevelLK(ConnectionKey)
            If Not ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(Lookup)
        End If

        'If we want to filter out archive filter the lookup.
        If IncludeArchive = False Then
            Lookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        End If

        'return the filtered lookup.
        Return Lookup.GetFilteredLookupList
    End Function

#End Region

#Region "EventCancelReason"

    Public Function GetEventCancelReason(ByVal EventCancelReason As System.Guid) As tblEventCancelReason

        Return Client.GetEventCancelReason(ConnectionKey, EventCancelReason)

    End Function

    Public Sub UpdateEventCancelReason(ByVal UpdateContext As UpdateContext, ByVal tblEventCancelReason As tblEventCancelReason)

        If tblEventCancelReason.HasChanges Then

            Client.UpdateEventCancelReason(ConnectionKey, UpdateContext, tblEventCancelReason)

            tblEventCancelReason.AcceptAllChanges()

        End If

    End Sub

    Public Function EventCancelReasonLookup(ByVal IncludeArchive As Boolean) As List(Of dtoEventCancelReasonLookup)
        Dim Lookup As DataObjectLookupBase(Of dtoEventCancelReasonLookup) = Nothing
        Dim LookupBase As New LookupBase(Of dtoEventCancelReasonLookup)(ConnectionKey)

        'If we are not live then get the lookup from the local cache instead of going to the server.
        If Not ConnectorSharedData.isTortenixLive Then
            Lookup = LookupBase.GetLookupCache("EventCancelReason")
        End If

        'If the lookup has not yet been obtained then get it from the server and store it (locally for QA).
        If Lookup Is Nothing Then
            Lookup = Client.EventCancelReasonLK(ConnectionKey)
            If Not ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(Lookup)
        End If

        'If we want to filter out archive filter the lookup.
        If IncludeArchive = False Then
            Lookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        End If

        'return the filtered lookup.
        Return Lookup.GetFilteredLookupList
    End Function

#End Region

#Region "EventSection"

    Public Function GetEventSection(ByVal EventSection As System.Guid) As tblEventSection

        Return Client.GetEventSection(ConnectionKey, EventSection)

    End Function

    Public Sub UpdateEventSection(ByVal UpdateContext As UpdateContext, ByVal tblEventSection As tblEventSection)

        If tblEventSection.HasChanges Then

            Client.UpdateEventSection(ConnectionKey, UpdateContext, tblEventSection)

            tblEventSection.AcceptAllChanges()

        End If

    End Sub

    Public Function EventSectionLookup(ByVal IncludeArchive As Boolean) As List(Of dtoEventSectionLookup)

        Dim Lookup As DataObjectLookupBase(Of dtoEventSectionLookup) = Nothing
        Dim LookupBase As New LookupBase(Of dtoEventSectionLookup)(ConnectionKey)

        'If we are not live then get the lookup from the local cache instead of going to the server.
        If Not ConnectorSharedData.isTortenixLive Then
            Lookup = LookupBase.GetLookupCache("EventSection")
        End If

        'If the lookup has not yet been obtained then get it from the server and store it (locally for QA).
        If Lookup Is Nothing Then
            Lookup = Client.EventSectionLK(ConnectionKey)
            If Not ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(Lookup)
        End If

        'If we want to filter out archive filter the lookup.
        If IncludeArchive = False Then
            Lookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        End If

        'return the filtered lookup.
        Return Lookup.GetFilteredLookupList
    End Function

#End Region

#Region "EventType"

    Public Function GetEventType(ByVal EventType As System.Guid) As tblEventType

        Return Client.GetEventType(ConnectionKey, EventType)

    End Function

    Public Sub UpdateEventType(ByVal UpdateContext As UpdateContext, ByVal tblEventType As tblEventType)

        If tblEventType.HasChanges Then

            Client.UpdateEventType(ConnectionKey, UpdateContext, tblEventType)

            tblEventType.AcceptAllChanges()

            'Invalidate cache
            Tortenix.CoreV4.CacheList.InvalidateCache("EventType")

        End If

    End Sub

    Public Function EventTypeLookup(ByVal IncludeArchive As Boolean) As List(Of dtoEventTypeLookup)

        Dim Lookup As DataObjectLookupBase(Of dtoEventTypeLookup) = Nothing
        Dim LookupBase As New LookupBase(Of dtoEventTypeLookup)(ConnectionKey)

        'If we are not live then get the lookup from the local cache instead of going to the server.
        If Not ConnectorSharedData.isTortenixLive Then
            Lookup = LookupBase.GetLookupCache("EventType")
        End If

        'If the lookup has not yet been obtained then get it from the server and store it (locally for QA).
        If Lookup Is Nothing Then
            Lookup = Client.EventTypeLK(ConnectionKey)
            If Not ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(Lookup)
        End If

        'If we want to filter out archive filter the lookup.
        If IncludeArchive = False Then
            Lookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        End If

        'return the filtered lookup.
        Return Lookup.GetFilteredLookupList
    End Function

#End Region

#Region "EventPeriod"

    Public Function GetEventPeriod(ByVal EventPeriod As System.Guid) As tblEventPeriod

        Return Client.GetEventPeriod(ConnectionKey, EventPeriod)

    End Function

    Public Sub UpdateEventPeriod(ByVal UpdateContext As UpdateContext, ByVal tblEventPeriod As tblEventPeriod)

        If tblEventPeriod.HasChanges Then

            Client.UpdateEventPeriod(ConnectionKey, UpdateContext, tblEventPeriod)

            tblEventPeriod.AcceptAllChanges()

            'Invalidate cache
            Tortenix.CoreV4.CacheList.InvalidateCache("EventPeriod")

        End If

    End Sub

    Public Function EventPeriodLookup(ByVal IncludeArchive As Boolean) As List(Of dtoEventPeriodLookup)
        Dim Lookup As DataObjectLookupBase(Of dtoEventPeriodLookup) = Nothing
        Dim LookupBase As New LookupBase(Of dtoEventPeriodLookup)(ConnectionKey)

        'If we are not live then get the lookup from the local cache instead of going to the server.
        If Not ConnectorSharedData.isTortenixLive Then
            Lookup = LookupBase.GetLookupCache("EventPeriod")
        End If

        'If the lookup has not yet been obtained then get it from the server and store it (locally for QA).
        If Lookup Is Nothing Then
            Lookup = Client.EventPeriodLK(ConnectionKey)
            If Not ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(Lookup)
        End If

        'If we want to filter out archive filter the lookup.
        If IncludeArchive = False Then
            Lookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        End If

        'return the filtered lookup.
        Return Lookup.GetFilteredLookupList
    End Function

#End Region

#Region "tblEvent"

    Public Function GetEvent(ByVal EventID As System.Guid) As tblEvent

        Return Client.GetEvent(ConnectionKey, EventID)

    End Function

    Public Sub UpdateEvent(ByVal UpdateContext As UpdateContext, ByVal tblEvent As tblEvent)

        If tblEvent.HasChanges Then

            Client.UpdateEvent(ConnectionKey, UpdateContext, tblEvent)

            tblEvent.AcceptAllChanges()

            'Invalidate cache
            Tortenix.CoreV4.CacheList.InvalidateCache("Event")

        End If

    End Sub

    Public Function EventLookup(ByVal IncludeArchive As Boolean) As List(Of dtoEventShortLookup)

        Dim Lookup As DataObjectLookupBase(Of dtoEventShortLookup) = Nothing
        Dim LookupBase As New LookupBase(Of dtoEventShortLookup)(ConnectionKey)

        'If we are not live then get the lookup from the local cache instead of going to the server.
        If Not ConnectorSharedData.isTortenixLive Then
            ' The event lookup reads the cache key "EventShort", not "Event", and returns the
            ' short lookup rows.
            Lookup = LookupBase.GetLookupCache("EventShort")
        End If

        'If the lookup has not yet been obtained then get it from the server and store it (locally for QA).
        If Lookup Is Nothing Then
            Lookup = Client.EventLK(ConnectionKey)
            If Not ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(Lookup)
        End If

        'If we want to filter out archive filter the lookup.
        If IncludeArchive = False Then
            Lookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        End If

        'return the filtered lookup.
        Return Lookup.GetFilteredLookupList
    End Function

#End Region

#Region "EventCategoryRelationships"

    Public Function GetEventCategoryRelationships(ByVal EventID As Guid) As List(Of tblEventCategoryRelationship)
        Return Client.GetEventCategoryRelationships(ConnectionKey, EventID)
    End Function

    ''' <summary>
    ''' One changed row is enough to send the whole list. For example, 3 relationships with 1 edited
    ''' sends all 3 and accepts changes on all 3. An empty list sends nothing.
    ''' </summary>
    Public Sub UpdateEventCategoryRelationshipList(ByVal UpdateContext As UpdateContext, RelationshipList As List(Of tblEventCategoryRelationship))
        Dim HasChanges As Boolean = False

        For Each Relationship In RelationshipList
            If Relationship.HasChanges Then HasChanges = True
        Next

        If HasChanges Then

            Client.UpdateEventCategoryRelationshipList(ConnectionKey, UpdateContext, RelationshipList)

            For Each Relationship In RelationshipList
                Relationship.AcceptAllChanges()
            Next

        End If

    End Sub


#End Region

#Region "EventSchedule"

    Public Function GetEventSchedulesByEvent(ByVal EventID As Guid) As List(Of tblEventSchedule)
        Return Client.GetEventSchedulesByEvent(ConnectionKey, EventID)
    End Function

    ''' <summary>
    ''' This is sent on every call, even for an empty list or when no schedule has changed. Every
    ''' schedule then has its changes accepted.
    ''' </summary>
    Public Sub UpdateEventSchedules(ByVal UpdateContext As UpdateContext, listEventSchedules As List(Of tblEventSchedule))

        Client.UpdateEventSchedules(ConnectionKey, UpdateContext, listEventSchedules)

        For Each eventSchedule In listEventSchedules
            eventSchedule.AcceptAllChanges()
        Next

    End Sub

    Public Function GetEventsForPupil(ByVal PupilID As Guid) As List(Of tblEventSchedule)
        Return Client.GetEventsForPupil(ConnectionKey, PupilID)
    End Function

    Public Function GetEventsForTeacher(ByVal TeacherID As Guid) As List(Of tblEventSchedule)
        Return Client.GetEventsForTeacher(ConnectionKey, TeacherID)
    End Function

#End Region

#Region "Validation"

    ''' <summary>
    ''' The event is passed ByRef but is only read here. A return of "" means valid.
    ''' </summary>
    Public Function ValidateEvent(ByRef tblEvent As tblEvent) As String

        If tblEvent.EventTitle.Trim = "" Then Return "Please enter the event title"
        ' Guid.Empty stands for no ledger code having been chosen.
        If tblEvent.LedgerCode = Guid.Empty Then Return "Please select a Ledger Code"
        Return ""

    End Function

    ''' <summary>
    ''' The first failing schedule or add-on stops the check and returns its message. An empty list,
    ''' or schedules with no add-ons, passes with "".
    ''' </summary>
    Public Function ValidateEventSchedules(ByRef tblEventSchedules As List(Of tblEventSchedule)) As String

        For Each schedule In tblEventSchedules
            ' A schedule whose status is Cancelled must carry a cancel reason. Schedules in any
            ' other status are not checked for one.
            If schedule.Status = EventSchedule.EventScheduleStatus.Cancelled And IsNothing(schedule.EventCancelReasonID) Then Return "Please select a cancel reason for all event schedules that are cancelled."
            For Each eventAddOn In schedule.tblEventAddOns
                ' Add-on descriptions are compared without Trim, so only an exactly empty
                ' description fails.
                If eventAddOn.EventAddOnDsc = "" Then Return "Please enter a description for all event add ons."
            Next
        Next

        Return ""

    End Function

#End Region

End Class
