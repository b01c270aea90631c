' Carries a contact activity event's fields, each tagged DataMember for serialization, without the
' archive flag or ID property that LKContactActivityEventModel adds.
Imports System.Runtime.Serialization

Public Class syncContactActivityEventModel
    Inherits Tortenix.Xperios.Core.BaseModel

    <DataMember>
    Public Property ContactActivityEvent As Guid
    <DataMember>
    Public Property EventType As String
    ''' <summary>
    ''' Not nullable, so an unset value stays DateTime.MinValue.
    ''' </summary>
    <DataMember>
    Public Property EventDateTime As DateTime
    <DataMember>
    Public Property Email As String
    <DataMember>
    Public Property AdditionalInfo As String
    <DataMember>
    Public Property IPAddress As String
    <DataMember>
    Public Property DeviceType As String
    <DataMember>
    Public Property ContactActivityItem As Guid

End Class
