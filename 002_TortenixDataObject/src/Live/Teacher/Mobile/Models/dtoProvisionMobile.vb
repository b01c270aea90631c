' Describes a provision with its start and end dates and the diary entries that belong to it, for
' the mobile client.
Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models
<DataContract()>
Public Class dtoProvisionMobile


    <DataMember()>
    Public Property ID As Guid

    <DataMember()>
    Public Property ProvisionDsc As String

    <DataMember()>
    Public Property StartDate As DateTime

    <DataMember()>
    Public Property EndDate As DateTime

    ''' <summary>
    ''' The initializer gives an instance made with New an empty list, but DataContractSerializer
    ''' builds objects without running initializers, so a received instance has whatever list the
    ''' payload carried.
    ''' </summary>
    <DataMember()>
    Public Property dtoDiaryUserMobileList As New List(Of dtoDiaryUserMobile)


End Class
End Namespace
