''' <summary>
''' Holds one recorded contact activity event, meaning a type string, a non-nullable timestamp,
''' email, IP address, device type and extra info, plus a ContactActivityItem Guid and an archive
''' flag, while ILKRowBaseModel.ID returns ContactActivityEvent.
''' </summary>
Public Class LKContactActivityEventModel
    Inherits Tortenix.Xperios.Core.BaseModel
    Implements Tortenix.Models.ILKRowBaseModel

    Public Property ContactActivityEvent As Guid
    Public Property EventType As String
    Public Property EventDateTime As DateTime
    Public Property Email As String
    Public Property AdditionalInfo As String
    Public Property IPAddress As String
    Public Property DeviceType As String
    Public Property ContactActivityItem As Guid
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ContactActivityEvent
        End Get
    End Property
End Class
