Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' VenueRoomModel Class
''' </summary>
''' <remarks>
''' Tasks: 2044
''' </remarks>
Public Class VenueRoomModel
    Inherits ListBaseModel

#Region "DataMembers"

    <DataMember>
    Public Property VenueRoom As Guid

    <DataMember>
    Public Property VenueId As Guid

    <DataMember>
    Public Property RoomDsc As String

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Initializes any defaults
    ''' </summary>
    Public Sub New()

        ' Each room gets its own key on creation.
        VenueRoom = Guid.NewGuid
        ' Stays empty until the room is linked to a venue.
        VenueId = Guid.Empty
        RoomDsc = ""

    End Sub

#End Region

End Class
