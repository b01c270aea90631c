' Declares a WCF service contract for governor data and the school records around it:
' compositions, position compositions, appointments, disclosure documents, meetings, applications,
' positions, inspections and grades. Each operation takes a ConnectionContext as its first
' parameter, and each Sub also takes an UpdateContext second, so a caller needs both before any
' save. Reads are keyed by a governor, school or grade Guid. Every Update sub takes a model type
' that some Get operation here returns, so data read through a Get can be edited and sent back
' through its paired Update.
Option Strict On
Imports System.ServiceModel
Imports Tortenix.DataObject

''' <summary>
''' ServiceContract exposes the interface through WCF. Each operation's name on the wire defaults to
''' its method name, so renaming a method here changes what existing clients call unless
''' OperationContract is given an explicit Name.
''' </summary>
<ServiceContract()>
Public Interface IGovernor1

    ''' <summary>
    ''' Every operation in this contract carries the same three attributes. Only OperationContract
    ''' comes from WCF itself; the other two are defined in the Tortenix namespaces.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGovernor(ConnectionKey As ConnectionContext, ByVal GovernorID As System.Guid) As Tortenix.DataObject.Models.tblGovernor

    ''' <summary>
    ''' Has the same parameter and return types as GetGovernor, so the contract alone does not say
    ''' what differs between them; only the operation name selects one or the other.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGovernorWithContact(ConnectionKey As ConnectionContext, ByVal GovernorID As System.Guid) As Tortenix.DataObject.Models.tblGovernor

    ''' <summary>
    ''' Keyed by SchoolID, not GovernorID. The list it returns is the type UpdateGovComps takes as
    ''' its first list.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGovComps(ConnectionKey As ConnectionContext, ByVal SchoolID As System.Guid) As List(Of Tortenix.DataObject.Models.tblGovComposition)

    ''' <summary>
    ''' Its result matches the second list of UpdateGovComps, so a save through that Sub needs this
    ''' list and the GetGovComps list together.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGovPosComps(ConnectionKey As ConnectionContext, ByVal SchoolID As System.Guid) As List(Of Tortenix.DataObject.Models.tblGovPosComposition)

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGovApps(ConnectionKey As ConnectionContext, ByVal GovernorID As System.Guid) As List(Of Tortenix.DataObject.Models.tblGovAppointment)

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGovDisclosureDocs(ConnectionKey As ConnectionContext, ByVal GovernorID As System.Guid) As List(Of Tortenix.DataObject.Models.tblGovDisclosureDoc)

    ''' <summary>
    ''' Takes a parameters DTO instead of a single key and returns dtoExtactResult, the same result
    ''' type IGroup.GetGroupExtract returns.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGovernorExtract(ConnectionKey As ConnectionContext, dtoExtractGovernorParameters As Tortenix.DataObject.dtoExtractGovernorParameters) As Tortenix.DataObject.dtoExtactResult

    ''' <summary>
    ''' A Sub without IsOneWay is still request-reply in WCF, so the client waits until the service
    ''' finishes and any service fault surfaces as an exception in the caller. The same holds for
    ''' every Sub in these contracts.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateGovernor(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblGovernor As Tortenix.DataObject.Models.tblGovernor)

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateGovComps(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listGovComps As List(Of Tortenix.DataObject.Models.tblGovComposition), listGovPosComp As List(Of Tortenix.DataObject.Models.tblGovPosComposition))

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateGovApps(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listGovApps As List(Of Tortenix.DataObject.Models.tblGovAppointment))

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateGovDisclosureDocs(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listGovDisclosureDocs As List(Of Tortenix.DataObject.Models.tblGovDisclosureDoc))

    ''' <summary>
    ''' SchoolID is Nullable(Of Guid), so Nothing is a legal value on the wire. CompareValue is
    ''' declared Object, so its runtime type must be one the WCF data contract serializer already
    ''' knows, such as a string, number, Guid or date; otherwise serialization fails before the call
    ''' is sent.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GovernorLookup(ConnectionKey As ConnectionContext, SchoolID As Nullable(Of Guid), CompareColumnName As String, CompareValue As Object) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of Tortenix.DataObject.dtoGovernorLookup)

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetSchoolApps(ConnectionKey As ConnectionContext, ByVal GovernorID As System.Guid) As List(Of Tortenix.DataObject.Models.tblGovAppointment)

    ''' <summary>
    ''' Shares the FromDate and ToDate pair with GetGovMeetingsBySchoolID. Both return tblGovMeeting
    ''' lists, the type UpdateGovMeetings saves.
    ''' </summary>
    <OperationContract(), _
       DataObject.Operation(), _
       Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGovMeetingsByGovernorID(ConnectionKey As ConnectionContext, ByVal GovernorID As System.Guid, ByVal FromDate As Date, ByVal ToDate As Date) As List(Of Tortenix.DataObject.Models.tblGovMeeting)

    <OperationContract(), _
       DataObject.Operation(), _
       Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGovMeetingsBySchoolID(ConnectionKey As ConnectionContext, ByVal SchoolID As System.Guid, ByVal FromDate As Date, ByVal ToDate As Date) As List(Of Tortenix.DataObject.Models.tblGovMeeting)

    <OperationContract(), _
       DataObject.Operation(), _
       Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateGovMeetings(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblGovMeetingList As List(Of Tortenix.DataObject.Models.tblGovMeeting))

    <OperationContract(), _
       DataObject.Operation(), _
       Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGovApplications(ConnectionKey As ConnectionContext, ByVal GovernorID As System.Guid) As List(Of Tortenix.DataObject.Models.tblGovApplication)

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateGovApplications(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listGovApplications As List(Of Tortenix.DataObject.Models.tblGovApplication))

    ''' <summary>
    ''' Returns dtoGovPosition objects rather than model entities, and no Update operation here
    ''' takes that type back.
    ''' </summary>
    <OperationContract(), _
   DataObject.Operation(), _
   Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetSchoolPositions(ConnectionKey As ConnectionContext, ByVal SchoolID As System.Guid) As List(Of Tortenix.DataObject.dtoGovPosition)

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetOfstedInspections(ConnectionKey As ConnectionContext, ByVal SchoolID As System.Guid) As List(Of Tortenix.DataObject.Models.tblOfstedInspection)

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateOfstedInspections(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listOfstedInspections As List(Of Tortenix.DataObject.Models.tblOfstedInspection))

    ''' <summary>
    ''' Takes no key beyond the connection and returns the same lookup wrapper type that
    ''' GovernorLookup uses.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function OfstedGradeLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of Tortenix.DataObject.dtoOfstedGradeLookup)

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetOfstedGrade(ConnectionKey As ConnectionContext, ByVal OfstedGrade As Guid) As Tortenix.DataObject.Models.tblOfstedGrade

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateOfstedGrade(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblOfstedGrade As Tortenix.DataObject.Models.tblOfstedGrade)


End Interface
