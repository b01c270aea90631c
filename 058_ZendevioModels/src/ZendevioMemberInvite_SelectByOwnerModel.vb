' Carries one invite row as data members: identifiers, invite time, status text, an optional
' processed date and the group name, each with a construction default.
Imports System.Runtime.Serialization

Imports Tortenix.Core

Public Class ZendevioMemberInvite_SelectByOwnerModel
    Inherits ListBaseModel

#Region " Properties "

    ''' <summary>
    ''' Guid.NewGuid gives every new instance its own identifier.
    ''' </summary>
    <DataMember()> Public Property ZendevioMemberInvite As Guid = Guid.NewGuid

    <DataMember()> Public Property ZendevioGroup As Guid = Guid.Empty

    <DataMember()> Public Property ZendevioID As Guid = Guid.Empty

    <DataMember()> Public Property InviteDateTime As DateTime = Date.Now

    <DataMember()> Public Property InviteStatus As String = ""

    <DataMember()> Public Property ProcessedDate As Date? = Nothing

    <DataMember()> Public Property GroupName As String = ""

#End Region

End Class
