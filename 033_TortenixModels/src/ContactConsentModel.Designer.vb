Imports Tortenix.Core
Imports System.Runtime.Serialization
Partial Public Class ContactConsentModel
    Inherits ListBaseModel
#Region "Properties"
    <DataMember>
    Public Property ContactConsent As Guid
    <DataMember>
    Public Property ContactID As Guid
    <DataMember>
    Public Property ConsentQuestion As Guid
    <DataMember>
    Public Property ConsentDate As Date?
    <DataMember>
    Public Property ConsentGiven As Boolean
#End Region

#Region "Constructor"
    Public Sub New()
        Me.ContactConsent = Guid.NewGuid
        Me.ContactID = Guid.Empty
        Me.ConsentQuestion = Guid.Empty
        Me.ConsentDate = Nothing
        Me.ConsentGiven = Nothing
    End Sub
#End Region

End Class
