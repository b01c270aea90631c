' Carries one membership-request row as data members, adding the requester's given name, surname
' and thumbnail bytes to the by-group request fields.
Imports System.Runtime.Serialization

Imports Tortenix.Core

Public Class ZendevioMemberRequest_SelectByOwnerModel
    Inherits ListBaseModel

#Region " Properties "

    <DataMember()> Public Property ZendevioMemberRequest As Guid = Guid.NewGuid

    <DataMember()> Public Property ZendevioGroup As Guid = Guid.Empty

    <DataMember()> Public Property ZendevioID As Guid = Guid.Empty

    <DataMember()> Public Property RequestDateTime As DateTime = Date.Now

    <DataMember()> Public Property RequestStatus As String = ""

    <DataMember()> Public Property ProcessedDate As Date? = Nothing

    ''' <summary>
    ''' Nullable, so it can hold Nothing, while ZendevioID always holds a Guid, Guid.Empty by
    ''' default.
    ''' </summary>
    <DataMember()> Public Property ProcessedByZendevioID As Guid? = Nothing

    <DataMember()> Public Property GroupName As String = ""
    
    <DataMember()> Public Property ZendevioName As String = Nothing

    ''' <summary>
    ''' GivenName, Surname and Thumbnail have no initializer, so they start as Nothing.
    ''' </summary>
    <DataMember()> Public Property GivenName As String

    <DataMember()> Public Property Surname As String

    <DataMember()> Public Property Thumbnail As Byte()

#End Region

End Class
