' Declares a WCF service contract for reading and saving tblCalendarExcludeDate records. Every
' operation takes a ConnectionContext first. Reads return one record by Guid, or lists filtered by
' contact, date range, provision type, group, or global only. All writes go through one list-based
' save.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface ICalendar
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCalendarExcludeDate(ByVal ConnectionKey As ConnectionContext, ByVal CalendarExcludeDate As Guid) As tblCalendarExcludeDate
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCalendarExcludeDateByContactID(ByVal ConnectionKey As ConnectionContext, Byval ContactID as Guid) as List(Of tblCalendarExcludeDate)
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCalendarExcludeDateByDateRange(ByVal ConnectionKey As ConnectionContext, Byval FromDate as Date, byval ToDate as Date) as List(Of tblCalendarExcludeDate)
    ''' <summary>
    ''' IncludeGlobal is a Boolean passed with the provision type Guid.
    ''' GetCalendarExcludeDateGlobalOnly below is a separate operation whose only argument is the
    ''' connection.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCalendarExcludeDateByProvisionType(ByVal ConnectionKey As ConnectionContext, Byval ProvisionType as Guid, Byval IncludeGlobal as Boolean) as List(Of tblCalendarExcludeDate)
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCalendarExcludeDateByGroupID(ByVal ConnectionKey As ConnectionContext, Byval GroupID as Guid) as List(Of tblCalendarExcludeDate)
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCalendarExcludeDateGlobalOnly(ByVal ConnectionKey As ConnectionContext) As List(Of tblCalendarExcludeDate)
    ''' <summary>
    ''' Only a list form of save exists for this record type, while the other contracts here also
    ''' offer a single-record save. To save one record, pass a one-item List.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateCalendarExcludeDates(ByVal ConnectionKey As ConnectionContext, Byval UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCalendarExcludeDate As List(Of tblCalendarExcludeDate))
End Interface
