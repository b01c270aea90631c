' Carries one attendance record for the mobile client: a pupil provision, a diary venue, an
' offset, a duration, optional notes and an optional register key.
Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models
<DataContract()>
Public Class dtoPupilAttendanceMobile


    <DataMember()>
    Public Property ID As Guid

    <DataMember()>
    Public Property DiaryVenueID As Guid

    <DataMember()>
    Public Property Offset As Int16

    <DataMember()>
    Public Property Notes As String

    <DataMember()>
    Public Property Duration As Int16

    <DataMember()>
    Public Property RegisterKey As Guid?

    <DataMember()>
    Public Property PupilProvision As Guid
End Class
End Namespace
