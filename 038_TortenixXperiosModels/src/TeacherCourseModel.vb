Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' A course on a teacher's record, listed and saved with the teacher as the qualifications are.
''' </summary>
Public Class TeacherCourseModel
    Inherits ListBaseModel
    <DataMember> Public Property TeacherCourse As System.Guid = System.Guid.NewGuid()
    <DataMember> Public Property TeacherID As System.Guid = System.Guid.Empty
    <DataMember> Public Property CourseDsc As String = ""

End Class
