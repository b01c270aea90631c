' Carries a group identifier, the group's name and a request count.
Imports System.Runtime.Serialization

Imports Tortenix.Core

Public Class ZendevioMemberRequest_SelectCountByOwnerModel
    Inherits ListBaseModel

#Region " Properties "

    <DataMember()> Public Property ZendevioGroup As Guid = Guid.NewGuid

    <DataMember()> Public Property GroupName As String = ""

    ''' <summary>
    ''' Nullable, so an unset count stays Nothing rather than reading as zero.
    ''' </summary>
    <DataMember()> Public Property RequestCount As Integer? = Nothing

#End Region

End Class
