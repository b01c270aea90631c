Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKVenueRoomModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncVenueRoomModel
    Inherits BaseModel

    <DataMember()>
    Public Property VenueRoom As Guid

    <DataMember()>
    Public Property VenueId As Guid

    <DataMember()>
    Public Property RoomDsc As String


End Class
