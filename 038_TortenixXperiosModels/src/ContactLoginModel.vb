' Records one login by a contact: a fresh key, the local time at construction, and platform and
' IPv4 and IPv6 text that starts empty.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ContactLoginModel
    Inherits ListBaseModel

    <DataMember()> Public Property ContactLogin As Guid
    <DataMember()> Public Property ContactID As Guid
    <DataMember()> Public Property DateStamp As DateTime
    <DataMember()> Public Property PlatformName As String
    <DataMember()> Public Property IP4Address As String
    <DataMember()> Public Property IP6Address As String

    Public Sub New()
        ContactLogin = Guid.NewGuid
        ContactID = Guid.Empty
        DateStamp = DateTime.Now
        PlatformName = ""
        IP4Address = ""
        IP6Address = ""
    End Sub

End Class
