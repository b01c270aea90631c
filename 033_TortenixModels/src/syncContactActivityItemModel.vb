' Carries one contact activity item, each field tagged DataMember for serialization, tying a
' ContactActivity Guid and a ContactID Guid to addressing, copy flags, link and view data.
Imports System.Runtime.Serialization

Public Class syncContactActivityItemModel
    Inherits Tortenix.Xperios.Core.BaseModel

    <DataMember>
    Public Property ContactActivityItem As Guid
    <DataMember>
    Public Property ContactActivity As Guid
    <DataMember>
    Public Property ContactID As Guid
    ''' <summary>
    ''' Nullable, so an item may carry no recipient Guid.
    ''' </summary>
    <DataMember>
    Public Property Recipient As Guid?
    <DataMember>
    Public Property ToAddress As String
    <DataMember>
    Public Property Annotation As String
    <DataMember>
    Public Property SubstitutionValues As String
    <DataMember>
    Public Property LinkType As Integer
    <DataMember>
    Public Property LinkID As Guid?
    <DataMember>
    Public Property CCopy As Boolean
    <DataMember>
    Public Property BCCopy As Boolean
    ''' <summary>
    ''' Stays Nothing until a viewed date is set.
    ''' </summary>
    <DataMember>
    Public Property ViewedDate As Date?
    <DataMember>
    Public Property Archive As Boolean

End Class
