' Holds one teacher-activity row deriving from ListBaseModel, each property a data member with a
' default.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class TeacherActivity_SelectTeacherActivitiesByTeacherModel
    Inherits ListBaseModel

    <DataMember()> Public Property TeacherActivity As Guid = Guid.NewGuid
    <DataMember()> Public Property Activity As Guid = Guid.Empty
    <DataMember()> Public Property ActivityDsc As String = ""
    ''' <summary>
    ''' AssessmentCode and Assessment both start as Nothing.
    ''' </summary>
    <DataMember()> Public Property AssessmentCode As String = Nothing
    <DataMember()> Public Property Assessment As Guid? = Nothing
End Class
