' Records one logged SMS: the sending user and name, the contact and telephone number, content and
' substitution tags, the provider's message ID and a message-credit count.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ContactActivity_SMSLogModel
    Inherits ListBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        ' Only ContactActivity gets a random new Guid; UserID and ContactID start as Guid.Empty
        ' and every string starts empty.
        Me.ContactActivity = Guid.NewGuid()
        Me.ContactActivityType = 0
        Me.UserID = Guid.Empty
        Me.Sender = ""
        Me.ContactID = Guid.Empty
        Me.Contact = ""
        ' Local time at construction, not UTC, unless overwritten with the logged value.
        Me.DateStamp = DateTime.Now
        Me.PlainContent = ""
        Me.SubstitutionTags = ""
        Me.ProviderMessageID = ""
        Me.NoOfMessageCredits = 0
        Me.TelNo = ""
    End Sub
#End Region

#Region "Properties"
    <DataMember>
    Public Property ContactActivity As Guid

    <DataMember>
    Public Property ContactActivityType() As Integer

    <DataMember>
    Public Property UserID() As Guid

    <DataMember>
    Public Property Sender() As String

    <DataMember>
    Public Property ContactID() As Guid

    <DataMember>
    Public Property Contact() As String

    <DataMember>
    Public Property DateStamp() As DateTime

    <DataMember>
    Public Property PlainContent() As String

    <DataMember>
    Public Property SubstitutionTags() As String

    <DataMember>
    Public Property ProviderMessageID() As String

    <DataMember>
    Public Property NoOfMessageCredits() As Integer

    <DataMember>
    Public Property TelNo() As String

#End Region
End Class
