Imports Tortenix.Core

''' <summary>
''' Lookup row of VenueRoom as the data proxy's local table holds it; the field names match
''' syncVenueRoomModel.
''' </summary>
Public Class LKVenueRoomModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property VenueRoom As Guid

    Public Property VenueID As Guid

    Public Property RoomDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VenueRoom
        End Get
    End Property

End Class
