' Declares the WCF operations for events and the reference data around them. Seven kinds of record
' (category, interest source, level, cancel reason, section, type and period) share one trio:
' fetch one by Guid, save one with an UpdateContext, and return a lookup built on
' DataObjectLookupBase. Events follow the same trio and add category relationships and schedules,
' both read by event Guid and saved as lists. Schedules can also be read by pupil or teacher.
' Every call starts with a ConnectionContext.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface IEvent

    ''' <summary>
    ''' WCF turns parameter names into message element names, so renaming ConnectionID here would
    ''' change what clients of this one operation must send.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetEventCategory(ConnectionID As ConnectionContext, EventCategory As Guid) As tblEventCategory

    ''' <summary>
    ''' Each Update member in this contract takes the whole entity plus an UpdateContext and returns
    ''' nothing; as request-reply operations they still make the caller wait and surface any fault.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateEventCategory(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblEventCategory As tblEventCategory)

    ''' <summary>
    ''' Like every LK member here, returns a DataObjectLookupBase typed to a dto lookup class rather
    ''' than a list of table rows, so lookups and full records travel as different shapes.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function EventCategoryLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoEventCategoryLookup)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetEventInterestSource(ConnectionKey As ConnectionContext, EventInterestSource As Guid) As tblEventInterestSource

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateEventInterestSource(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblEventInterestSource As tblEventInterestSource)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function EventInterestSourceLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoEventInterestSourceLookup)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetEventLevel(ConnectionKey As ConnectionContext, EventLevel As Guid) As tblEventLevel

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateEventLevel(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblEventLevel As tblEventLevel)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function EventLevelLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoEventLevelLookup)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetEventCancelReason(ConnectionKey As ConnectionContext, EventCancelReason As Guid) As tblEventCancelReason

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateEventCancelReason(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblEventCancelReason As tblEventCancelReason)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function EventCancelReasonLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoEventCancelReasonLookup)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetEventSection(ConnectionKey As ConnectionContext, EventSection As Guid) As tblEventSection

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateEventSection(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblEventSection As tblEventSection)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function EventSectionLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoEventSectionLookup)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetEventType(ConnectionKey As ConnectionContext, EventType As Guid) As tblEventType

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateEventType(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblEventType As tblEventType)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function EventTypeLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoEventTypeLookup)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetEventPeriod(ConnectionKey As ConnectionContext, EventPeriod As Guid) As tblEventPeriod

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateEventPeriod(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblEventPeriod As tblEventPeriod)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function EventPeriodLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoEventPeriodLookup)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetEvent(ConnectionKey As ConnectionContext, EventID As Guid) As tblEvent

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateEvent(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblEvent As tblEvent)

    ''' <summary>
    ''' The event lookup is typed to dtoEventShortLookup, so its entries are a different class from
    ''' the tblEvent returned by GetEvent.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function EventLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoEventShortLookup)

    ''' <summary>
    ''' Returns the relationship rows for one event Guid as a list; the matching save below also
    ''' takes a list, so edits to an event's categories go back as a list rather than row by row.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetEventCategoryRelationships(ConnectionKey As ConnectionContext, EventID As Guid) As List(Of tblEventCategoryRelationship)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateEventCategoryRelationshipList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, RelationshipList As List(Of tblEventCategoryRelationship))

    ''' <summary>
    ''' Schedules use the same pairing as category relationships: read as a list by event Guid,
    ''' saved as a list by UpdateEventSchedules.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetEventSchedulesByEvent(ConnectionKey As ConnectionContext, EventID As Guid) As List(Of tblEventSchedule)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateEventSchedules(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listEventSchedules As List(Of tblEventSchedule))

    ''' <summary>
    ''' This and GetEventsForTeacher return tblEventSchedule rows, not tblEvent, keyed by a pupil or
    ''' teacher Guid instead of an event Guid.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetEventsForPupil(ConnectionKey As ConnectionContext, PupilID As Guid) As List(Of tblEventSchedule)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetEventsForTeacher(ConnectionKey As ConnectionContext, TeacherID As Guid) As List(Of tblEventSchedule)

End Interface
