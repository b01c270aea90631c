' A ListBaseModel row holding a pupil's activity status, plan, venue, subject and activity text,
' plus an optional start date.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class TuitionApplicant_SelectPupilActivityModel
    Inherits ListBaseModel

#Region "Properties"

    <DataMember>
    Public Property Status As String = ""

    <DataMember>
    Public Property ActivityPlanDsc As String = ""

    <DataMember>
    Public Property StartDate As DateTime?

    <DataMember>
    Public Property VenueName As String = ""

    ''' <summary>
    ''' SubjectDsc has no initializer, so it stays Nothing until assigned, unlike the empty-string
    ''' text properties around it.
    ''' </summary>
    <DataMember>
    Public Property SubjectDsc As String

    <DataMember>
    Public Property ActivityDsc As String = ""
#End Region

End Class
