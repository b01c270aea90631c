Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class MessageModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Each new instance gets a fresh Guid here, while ZendevioID and Room start empty.
    ''' </summary>
    <DataMember> Public Property Message As Guid = Guid.NewGuid
    <DataMember> Public Property MessageText As String = ""
    <DataMember> Public Property ZendevioID As Guid = Guid.Empty
    <DataMember> Public Property Room As Guid = Guid.Empty
    <DataMember> Public Property TimeSent As DateTimeOffset

End Class
