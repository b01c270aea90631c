' Carries a single count of diary records updated, zero by default, on a serializable
' ListBaseModel subclass.
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

Public Class TuitionApplicant_SetProgressedAssessmentLevelsModel
    Inherits ListBaseModel


#Region "Properties"

    <DataMember()>
    Public Property NoOfDiaryRecordsUpdated As Integer = 0

#End Region
End Class
