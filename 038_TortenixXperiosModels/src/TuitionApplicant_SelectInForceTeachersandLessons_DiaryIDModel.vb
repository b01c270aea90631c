' Carries one diary entry with its own TuitionApplicant key, which defaults to Guid.NewGuid, and
' inherits BaseModel rather than ListBaseModel. It is the element type of the nested list in
' TuitionApplicant_SelectInForceTeachersandLessonsModel.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDModel
    Inherits BaseModel
    ' Basic properties for your model object

    <DataMember> _
    Public Property TuitionApplicant As Guid = Guid.NewGuid
    <DataMember> _
    Public Property DiaryID As Guid = Guid.Empty
    <DataMember> _
    Public Property [Subject] As String = ""
    <DataMember> _
    Public Property [Location] As String = ""
    <DataMember> _
    Public Property Startdatetime As DateTime? = Nothing
    <DataMember> _
    Public Property sessionno As Integer = 0

End Class
