' Describes one sent email, text or secure message, with subject, plain-text body, activity type,
' viewing date and a contact ID and names; the constructor starts every string empty rather than
' Nothing.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ContactActivity_SelectEmailTextSecureMessagesSentModel
    Inherits ListBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        ' Each instance gets a fresh random ContactActivity, while ContactActivityItem and
        ' ContactID stay Guid.Empty until assigned.
        Me.ContactActivity = Guid.NewGuid()
        Me.ContactActivityItem = Guid.Empty
        ' DateStamp starts at local construction time, and ViewedDate, being nullable, starts with
        ' no value.
        Me.DateStamp = DateTime.Now
        Me.Subject = ""
        Me.ViewedDate = Nothing
        Me.ContactActivityType = 0
        Me.ContactID = Guid.Empty
        Me.FirstName = ""
        Me.LastName = ""
        Me.PlainContent = ""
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
    Public Property ContactID() As Guid

    <DataMember>
    Public Property FirstName() As String

    <DataMember>
    Public Property LastName() As String

    <DataMember>
    Public Property PlainContent() As String

#End Region
End Class
