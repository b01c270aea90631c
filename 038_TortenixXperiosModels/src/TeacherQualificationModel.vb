' Serializable record of one teacher qualification; QualificationExpires starts as Nothing, while
' QualificationDate defaults to creation time and each instance gets its own Guid key.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherQualificationModel
    Inherits ListBaseModel
    <DataMember> Public Property TeacherQualification As System.Guid = System.Guid.NewGuid()
    <DataMember> Public Property TeacherID As System.Guid = System.Guid.Empty
    <DataMember> Public Property QualificationDate As Date = Date.Now
    <DataMember> Public Property QualificationExpires As Date? = Nothing
    <DataMember> Public Property QualificationDetail As String = ""

End Class
