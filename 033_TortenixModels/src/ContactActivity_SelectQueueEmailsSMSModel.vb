' Carries one queued contact activity with its subject, sender, copy addresses, plain and HTML
' content, timing and two child lists of items and attachments, as a ListBaseModel whose
' properties are marked DataMember for data-contract serialization.
Imports System.Runtime.Serialization
Public Class ContactActivity_SelectQueueEmailsSMSModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Properties"
    ''' <summary>
    ''' A fresh Guid is created on each construction, and DateStamp likewise defaults to the current
    ''' local time.
    ''' </summary>
    <DataMember()>
    Public Property ContactActivity As Guid = Guid.NewGuid()
    <DataMember()>
    Public Property Subject As String = ""
    <DataMember()>
    Public Property FromAddress As String = ""
    <DataMember()>
    Public Property UserID As Guid = Guid.Empty
    <DataMember()>
    Public Property DateStamp As DateTime = DateTime.Now
    ''' <summary>
    ''' ScheduledTime and Completed are nullable with no initializer, so both start as Nothing.
    ''' </summary>
    <DataMember()>
    Public Property ScheduledTime As DateTime?
    <DataMember()>
    Public Property Completed As DateTime?
    <DataMember()>
    Public Property PlainContent As String = ""
    <DataMember()>
    Public Property HTMLContent As String = ""
    <DataMember()>
    Public Property ContactActivityType As Byte = 0

    <DataMember()>
    Public Property CCMail As String = ""

    <DataMember()>
    Public Property BCCMail As String = ""

    <DataMember()>
    Public Property SubstitutionTags As String = ""

    ''' <summary>
    ''' Both child lists start empty on construction, so callers can add items straight away without
    ''' creating the list first.
    ''' </summary>
    <DataMember()>
    Public Property ContactActivity_SelectQueueEmailsSMS_ContactActivityItem_ModelList As List(Of ContactActivity_SelectQueueEmailsSMS_ContactActivityItem_Model) = New List(Of ContactActivity_SelectQueueEmailsSMS_ContactActivityItem_Model)()

    <DataMember()>
    Public Property ContactActivity_SelectQueueEmailsSMS_ContactActivityAttachment_ModelList As List(Of ContactActivity_SelectQueueEmailsSMS_ContactActivityAttachment_Model) = New List(Of ContactActivity_SelectQueueEmailsSMS_ContactActivityAttachment_Model)()
#End Region
End Class
