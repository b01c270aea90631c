' Carries one record of teacher, pupil and parent names and email addresses as serializable
' properties on top of ListBaseModel, with no logic of its own.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TuitionApplicant_SelectInForceTeachersByPupilModel
    Inherits ListBaseModel
    ' Basic properties for your model object

    <DataMember> _
    Public Property Subject As String = ""
    ''' <summary>
    ''' TeacherID is the only key and defaults to Guid.Empty, while every other property starts as
    ''' an empty string rather than Nothing.
    ''' </summary>
    <DataMember> _
    Public Property TeacherID As Guid = Guid.Empty
    <DataMember> _
    Public Property TeacherFirstName As String = ""
    <DataMember> _
    Public Property TeacherLastName As String = ""
    <DataMember> _
    Public Property WorkEmail As String = ""
    <DataMember> _
    Public Property Email As String = ""
    <DataMember> _
    Public Property ParentEmail As String = ""
    <DataMember> _
    Public Property ParentFirstName As String = ""
    <DataMember> _
    Public Property ParentLastName As String = ""
    <DataMember> _
    Public Property PupilFirstName As String = ""
    <DataMember> _
    Public Property PupilLastName As String = ""

End Class
