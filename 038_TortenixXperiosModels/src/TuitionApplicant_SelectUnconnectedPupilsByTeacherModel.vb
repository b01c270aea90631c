' Carries one pupil entry with applicant id, name, class and year.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TuitionApplicant_SelectUnconnectedPupilsByTeacherModel
    Inherits ListBaseModel
    ''' <summary>
    ''' Each new instance gets a fresh random Guid until a loaded value overwrites it.
    ''' </summary>
    <DataMember()> Public Property TuitionApplicant As Guid = Guid.NewGuid
    <DataMember()> Public Property PupilFirstName As String = ""
    <DataMember()> Public Property PupilLastName As String = ""
    <DataMember()> Public Property PupilSchoolClass As String = ""
    <DataMember()> Public Property PupilSchoolYear As String = ""
End Class
