' Defines two serialisable list models for contact activity: items, each tied to an activity and a
' contact, and events recorded against an item. An event points to its item through
' ContactActivityItem. An item points onward through ContactActivity and ContactID, plus optional
' Recipient and LinkID keys. Both constructors give each instance a fresh Guid key and leave the
' parent keys empty for the caller to fill.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class ContactActivityEventModel
    Inherits ListBaseModel

    <DataMember>
    Public Property ContactActivityEvent As Guid
    <DataMember>
    Public Property EventType As String
    <DataMember>
    Public Property EventDateTime As DateTime
    <DataMember>
    Public Property Email As String
    <DataMember>
    Public Property AdditionalInfo As String
    ''' <summary>
    ''' AdditionalInfo, like Annotation and SubstitutionValues below, carries three Boolean
    ''' companion flags that all start False.
    ''' </summary>
    <DataMember>
    Public Property AdditionalInfo_Modified As Boolean
    <DataMember>
    Public Property AdditionalInfo_Read As Boolean
    <DataMember>
    Public Property AdditionalInfo_Reading As Boolean
    <DataMember>
    Public Property IPAddress As String
    <DataMember>
    Public Property DeviceType As String
    <DataMember>
    Public Property ContactActivityItem As Guid

    ''' <summary>
    ''' EventDateTime defaults to the machine's local time at construction, not UTC.
    ''' ContactActivityItem stays Guid.Empty until the event is attached to an item.
    ''' </summary>
    Public Sub New()
        ContactActivityEvent = Guid.NewGuid()
        EventType = ""
        EventDateTime = DateTime.Now
        Email = ""
        AdditionalInfo = ""
        AdditionalInfo_Modified = False
        AdditionalInfo_Read = False
        AdditionalInfo_Reading = False
        IPAddress = ""
        DeviceType = ""
        ContactActivityItem = Guid.Empty
    End Sub

End Class


Public Class ContactActivityItemModel
    Inherits ListBaseModel

    <DataMember>
    Public Property ContactActivityItem As Guid
    <DataMember>
    Public Property ContactActivity As Guid
    <DataMember>
    Public Property ContactID As Guid
    <DataMember>
    Public Property Recipient As Guid?
    <DataMember>
    Public Property ToAddress As String
    <DataMember>
    Public Property Annotation As String
    <DataMember>
    Public Property Annotation_Modified As Boolean
    <DataMember>
    Public Property Annotation_Read As Boolean
    <DataMember>
    Public Property Annotation_Reading As Boolean
    <DataMember>
    Public Property SubstitutionValues As String
    <DataMember>
    Public Property SubstitutionValues_Modified As Boolean
    <DataMember>
    Public Property SubstitutionValues_Read As Boolean
    <DataMember>
    Public Property SubstitutionValues_Reading As Boolean
    <DataMember>
    Public Property LinkType As Integer
    <DataMember>
    Public Property LinkID As Guid?
    <DataMember>
    Public Property CCopy As Boolean
    <DataMember>
    Public Property BCCopy As Boolean
    <DataMember>
    Public Property ViewedDate As DateTime?
    <DataMember>
    Public Property Archive As Boolean

    ''' <summary>
    ''' Recipient, LinkID and ViewedDate are nullable and start as Nothing, so a missing ViewedDate
    ''' is told apart from any real date. ContactActivity and ContactID start as Guid.Empty.
    ''' </summary>
    Public Sub New()
        ContactActivityItem = Guid.NewGuid()
        ContactActivity = Guid.Empty
        ContactID = Guid.Empty
        Recipient = Nothing
        ToAddress = ""
        Annotation = ""
        Annotation_Modified = False
        Annotation_Read = False
        Annotation_Reading = False
        SubstitutionValues = ""
        SubstitutionValues_Modified = False
        SubstitutionValues_Read = False
        SubstitutionValues_Reading = False
        LinkType = 0
        LinkID = Nothing
        CCopy = False
        BCCopy = False
        ViewedDate = Nothing
        Archive = False
    End Sub

End Class
