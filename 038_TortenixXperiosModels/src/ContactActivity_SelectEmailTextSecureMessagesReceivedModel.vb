' Describes one received email, text or secure message for a contact, with subject, activity type,
' viewing date and the sender's name and contact ID; the constructor starts every string empty
' rather than Nothing.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ContactActivity_SelectEmailTextSecureMessagesReceivedModel
    Inherits ListBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        ' Only ContactActivity gets a new random Guid; the item and sender IDs stay Guid.Empty
        ' until assigned.
        Me.ContactActivity = Guid.NewGuid()
        Me.ContactActivityItem = Guid.Empty
        Me.DateStamp = DateTime.Now
        Me.Subject = ""
        ' Nothing leaves the nullable ViewedDate with no value.
        Me.ViewedDate = Nothing
        Me.ContactActivityType = 0
        Me.FirstName = ""
        Me.LastName = ""
        Me.FromContactID = Guid.Empty
    End Sub
#End Region

#Region "Properties"
    <DataMember>
    Public Property ContactActivity As Guid

    <DataMember>
    Public Property ContactActivityItem As Guid

    <DataMember>
    Public Property DateStamp() As DateTime

    <DataMember>
    Public Property Subject() As String

    <DataMember>
    Public Property ViewedDate() As DateTime?

    <DataMember>
    Public Property ContactActivityType() As Integer

    <DataMember>
    Public Property FirstName() As String

    <DataMember>
    Public Property LastName() As String

    <DataMember>
    Public Property FromContactID As Guid

#End Region
End Class
