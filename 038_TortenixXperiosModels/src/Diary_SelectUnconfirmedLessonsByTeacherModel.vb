' Lists one lesson for a teacher with venue, activity plan and an optional LessonTime, where Date
' is Visual Basic's name for DateTime.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Diary_SelectUnconfirmedLessonsByTeacherModel
    Inherits ListBaseModel

#Region "Properties"
    <DataMember>
    Public Property VenueName As String = ""

    <DataMember>
    Public Property ActivityPlan As Guid = Guid.Empty

    <DataMember>
    Public Property ActivityPlanDsc As String = ""

    <DataMember>
    Public Property LessonTime As Date? = Nothing

#End Region

End Class
