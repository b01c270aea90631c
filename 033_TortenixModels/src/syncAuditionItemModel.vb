' Carries the same audition item fields as LKAuditionItemModel as DataMember-tagged properties for
' DataContract serialization. It does not implement ILKRowBaseModel and has no ID property, so
' generic row code cannot use it directly; the caller copies values between the two shapes.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncAuditionItemModel
    Inherits BaseModel

    ''' <summary>
    ''' Every property in this class has this attribute, so each one is included when the object is
    ''' serialized.
    ''' </summary>
    <DataMember()> _
    Public Property AuditionItem As System.Guid
    <DataMember()> _
    Public Property AuditionItemDsc As String
    <DataMember()> _
    Public Property Audition As System.Guid
    <DataMember()> _
    Public Property Position As Integer
    <DataMember()> _
    Public Property AuditionItemInstructions As String
    <DataMember()> _
    Public Property Mandatory As Boolean
    <DataMember()> _
    Public Property RequestGenre As Boolean
    <DataMember()> _
    Public Property RequestSubject As Boolean
    <DataMember()> _
    Public Property RequestSubjectLearningDuration As Boolean
    <DataMember()> _
    Public Property RequestExam As Boolean
    <DataMember()> _
    Public Property RequestLearningAt As Boolean
    <DataMember()> _
    Public Property RequestLearningAtMandatory As Boolean
    <DataMember()> _
    Public Property RequestTeacherName As Boolean
    <DataMember()> _
    Public Property RequestTeacherNameMandatory As Boolean
    <DataMember()> _
    Public Property RequestTimeSlot As Boolean
    ''' <summary>
    ''' Here this is a plain property with no interface binding, unlike the Archive property of the
    ''' row model.
    ''' </summary>
    <DataMember()> _
    Public Property Archive As Boolean

End Class
