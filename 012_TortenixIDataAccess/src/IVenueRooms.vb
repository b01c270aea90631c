' Declares the WCF contract for venue rooms: fetching one venue's rooms, writing back a list of
' rooms with an update context, and fetching a room lookup. Every operation takes a
' ConnectionContext as its first argument.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Core
Imports Tortenix.Connector
Imports Tortenix.Manager.DataObject


''' <summary>
''' Only members marked OperationContract are exposed to WCF clients.
''' </summary>
<ServiceContract>
Public Interface IVenueRooms

#Region "Venue Rooms"


#Region "GET"
    'GET
    <OperationAttribute()>
    <OperationContract()>
    <SvcErrorHandlerBehaviour()>
    Function GetVenueRooms(ConnectionKey As ConnectionContext, VenueID As System.Guid) As List(Of tblVenueRoom)
#End Region

#Region "UPDATE"
    ''' <summary>
    ''' Takes the whole room list in one call and returns nothing.
    ''' </summary>
    <OperationAttribute()>
    <OperationContract()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateVenueRooms(ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, tblVenueRooms As List(Of tblVenueRoom))

#End Region

#Region "LOOKUP"
    ''' <summary>
    ''' Unlike GetVenueRooms, this takes no venue ID.
    ''' </summary>
    <OperationAttribute()>
    <OperationContract()>
    <SvcErrorHandlerBehaviour()>
    Function VenueRoomLK(ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoVenueRoomLookup)
#End Region
#End Region


End Interface
