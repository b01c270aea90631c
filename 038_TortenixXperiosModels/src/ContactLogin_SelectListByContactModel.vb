' Holds one login record for a contact: login ID, contact ID, time stamp, platform name and IPv4
' and IPv6 address strings.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ContactLogin_SelectListByContactModel
    Inherits ListBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        ' A new random login ID per instance, DateStamp at local construction time, and empty
        ' strings for platform and both addresses.
        Me.ContactLogin = Guid.NewGuid()
        Me.ContactID = Guid.Empty
        Me.DateStamp = DateTime.Now
        Me.PlatformName = ""
        Me.IP4Address = ""
        Me.IP6Address = ""
    End Sub
#End Region

#Region "Properties"
    <DataMember>
    Public Property ContactLogin() As Guid

    <DataMember>
    Public Property ContactID() As Guid

    <DataMember>
    Public Property DateStamp() As DateTime

    <DataMember>
    Public Property PlatformName() As String

    <DataMember>
    Public Property IP4Address() As String

    <DataMember>
    Public Property IP6Address() As String

#End Region

End Class
