' Carries one record of teacher, pupil and lesson details on top of ListBaseModel, plus a nested
' list of diary entry models, with every property marked for serialization.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' TuitionApplicant defaults to a fresh Guid per instance, and TeacherZendevioID is the only
''' nullable key here.
''' </summary>
Public Class TuitionApplicant_SelectInForceTeachersandLessonsModel
    Inherits ListBaseModel
    ' Basic properties for your model object

    <DataMember> _
    Public Property TuitionApplicant As Guid = Guid.NewGuid
    <DataMember> _
    Public Property TeacherID As Guid = Guid.Empty
    <DataMember> _
    Public Property TeacherFirstName As String = ""
    <DataMember> _
    Public Property TeacherLastName As String = ""
    <DataMember> _
    Public Property TeacherZendevioID As Guid? = Nothing
    <DataMember> _
    Public Property PupilFirstNamer As String = ""
    <DataMember> _
    Public Property PupilLastName As String = ""
    <DataMember> _
    Public Property Status As String = ""
    <DataMember> _
    Public Property ActivityPlanDsc As String = ""
    <DataMember> _
    Public Property VenueName As String = ""
    <DataMember> _
    Public Property StartDateTime As DateTime? = Nothing

    ''' <summary>
    ''' The nested list is created empty with each instance, so callers can add entries without a
    ''' null check. Each entry is a TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDModel
    ''' and is serialized along with this object.
    ''' </summary>
    <DataMember>
    Public Property TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDModelList As List(Of TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDModel) = New List(Of TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDModel)

End Class
