' Carries one diary entry to the teacher mobile client through data contract serialization. Only
' the DataMember properties are sent, each under its own property name, and dtoProvisionMobile
' holds these entries in its list.
Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models
<DataContract()>
Public Class dtoDiaryUserMobile

    <DataMember()>
    Public Property ID As Guid

    <DataMember()>
    Public Property ContactID As Guid

    <DataMember()>
    Public Property DiaryVenueID As Guid

    <DataMember()>
    Public Property Duration As Int16

    <DataMember()>
    Public Property SessionMakeUpNo As Int16

    <DataMember()>
    Public Property SessionNo As Int16

    <DataMember()>
    Public Property StartDateTime As DateTime

    <DataMember()>
    Public Property TaskResultID As Guid?


    <DataMember()>
    Public Property TeacherContractLineDetail As Guid

    <DataMember()>
    Public Property VenueRoomID As Guid?

End Class
End Namespace
