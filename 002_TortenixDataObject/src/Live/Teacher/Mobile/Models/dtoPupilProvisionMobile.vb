' Links a pupil record to a provision, a subject and an optional assessment, with the lesson type
' and teaching group given as text.
Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models
Public Class dtoPupilProvisionMobile
    <DataMember()>
    Public Property ID As Guid
    <DataMember()>
    Public Property Provision As Guid
    <DataMember()>
    Public Property Assessment As Guid?
    <DataMember()>
    Public Property Subject As Guid

    <DataMember()>
    Public Property LessonType As String

    <DataMember()>
    Public Property TeachingGroup As String

End Class
End Namespace
