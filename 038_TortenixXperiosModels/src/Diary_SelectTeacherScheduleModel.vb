' Carries one teacher schedule entry as serializable data: owner, start time, location, activity
' plan, duration, travel allowance and teaching contract, plus two lists of child models. The
' class adds only these properties to what ListBaseModel provides.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Diary_SelectTeacherScheduleModel
    Inherits ListBaseModel

#Region "Properties"
    <DataMember>
    Public Property Owner As Guid = Guid.NewGuid

    <DataMember>
    Public Property StartDateTime As DateTime? = Nothing

    <DataMember>
    Public Property Location As String = ""

    <DataMember>
    Public Property ActivityPlanDsc As String = ""

    ''' <summary>
    ''' Integer = Nothing means 0, so a missing duration or allowance reads as zero.
    ''' </summary>
    <DataMember>
    Public Property Duration As Integer = Nothing

    <DataMember>
    Public Property TravelAllowance As Integer = Nothing

    <DataMember>
    Public Property TeachingContract As Guid? = Nothing

    <DataMember>
    Public Property Diary_SelectTeacherSchedule_TeacherActivityTypeDscModelList As New List(Of Diary_SelectTeacherSchedule_TeacherActivityTypeDscModel)

    <DataMember>
    Public Property Diary_SelectTeacherSchedule_TeachingContractModelList As New List(Of Diary_SelectTeacherSchedule_TeachingContractModel)


#End Region

End Class
