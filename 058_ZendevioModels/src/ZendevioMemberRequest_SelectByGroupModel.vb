' Carries one membership-request row as data members, with the same fields as the owner-list
' request model except its given name, surname and thumbnail.
Imports System.Runtime.Serialization

Imports Tortenix.Core

Public Class ZendevioMemberRequest_SelectByGroupModel
    Inherits ListBaseModel

#Region " Properties "

    <DataMember()> Public Property ZendevioMemberRequest As Guid = Guid.NewGuid

    <DataMember()> Public Property ZendevioGroup As Guid = Guid.Empty

    <DataMember()> Public Property ZendevioID As Guid = Guid.Empty

    ''' <summary>
    ''' Date.Now stamps the local time at construction, and a later assignment replaces it.
    ''' </summary>
    <DataMember()> Public Property RequestDateTime As DateTime = Date.Now

    <DataMember()> Public Property RequestStatus As String = ""

    <DataMember()> Public Property ProcessedDate As Date? = Nothing

    <DataMember()> Public Property ProcessedByZendevioID As Guid? = Nothing

    <DataMember()> Public Property GroupName As String = ""
    
    ''' <summary>
    ''' Defaults to Nothing, unlike GroupName's empty string.
    ''' </summary>
    <DataMember()> Public Property ZendevioName As String = Nothing

#End Region

End Class
