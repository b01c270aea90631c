' Holds one SMS selected for sending: target address, plain-text body, and the substitution tags
' and values as separate strings, in a list model with serializable properties.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ContactActivity_SelectSMSToSendModel
    Inherits ListBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        ' ContactActivity gets a new random Guid per instance; ContactActivityItem starts as
        ' Guid.Empty and all strings start empty.
        Me.ContactActivity = Guid.NewGuid()
        Me.ContactActivityItem = Guid.Empty
        Me.PlainContent = ""
        Me.SubstitutionTags = ""
        Me.SubstitutionValues = ""
        Me.ToAddress = ""
    End Sub
#End Region

#Region "Properties"
    <DataMember>
    Public Property ContactActivity As Guid

    <DataMember>
    Public Property ContactActivityItem As Guid

    <DataMember>
    Public Property PlainContent() As String

    <DataMember>
    Public Property SubstitutionTags() As String

    <DataMember>
    Public Property SubstitutionValues() As String

    <DataMember>
    Public Property ToAddress() As String

#End Region
End Class
