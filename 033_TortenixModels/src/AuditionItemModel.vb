' Holds one audition item: its description, position, instructions, a set of Boolean request and
' mandatory flags, and the time slots attached to it. A new item gets a fresh key, empty strings,
' position zero, every flag off and an empty slot list. AddAuditionItemTimeSlot builds a slot
' already tied to this item's key and appends it, so the list must exist before it is called.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

Public Class AuditionItemModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region " Properties of AuditionItemModel "

    <DataMember()> Public Property AuditionItem As Guid

    <DataMember()> Public Property AuditionItemDsc As String

    <DataMember()> Public Property Audition As Guid

    <DataMember()> Public Property Position As Integer

    <DataMember()> Public Property AuditionItemInstructions As String

    <DataMember()> Public Property Mandatory As Boolean

    <DataMember()> Public Property RequestGenre As Boolean

    <DataMember()> Public Property RequestSubject As Boolean

    <DataMember()> Public Property RequestSubjectLearningDuration As Boolean

    <DataMember()> Public Property RequestExam As Boolean

    <DataMember()> Public Property RequestLearningAt As Boolean

    <DataMember()> Public Property RequestLearningAtMandatory As Boolean

    <DataMember()> Public Property RequestTeacherName As Boolean

    <DataMember()> Public Property RequestTeacherNameMandatory As Boolean

    <DataMember()> Public Property RequestTimeSlot As Boolean

    <DataMember()> Public Property Archive As Boolean

    <DataMember()> Public Property AuditionItemTimeSlotModels As List(Of AuditionItemTimeSlotModel)

#End Region
#Region " Constructor for AuditionItemModel "

    Public Sub New()
        AuditionItem = Guid.NewGuid()
        AuditionItemDsc = ""
        Audition = Guid.Empty
        Position = 0
        AuditionItemInstructions = ""
        Mandatory = False
        RequestGenre = False
        RequestSubject = False
        RequestSubjectLearningDuration = False
        RequestExam = False
        RequestLearningAt = False
        RequestLearningAtMandatory = False
        RequestTeacherName = False
        RequestTeacherNameMandatory = False
        RequestTimeSlot = False
        Archive = False
        ' Created here so AddAuditionItemTimeSlot can append straight away.
        AuditionItemTimeSlotModels = New List(Of AuditionItemTimeSlotModel)
    End Sub

#End Region
#Region " Functions "

    Public Function AddAuditionItemTimeSlot() As AuditionItemTimeSlotModel

        Dim oAuditionItemTimeSlot = New AuditionItemTimeSlotModel
        ' Copies the current key by value, so changing AuditionItem later leaves existing slots
        ' holding the old Guid.
        oAuditionItemTimeSlot.AuditionItem = AuditionItem
        AuditionItemTimeSlotModels.Add(oAuditionItemTimeSlot)

        ' The caller can fill in time, spaces and duration on this same object held in the list.
        Return oAuditionItemTimeSlot

    End Function

#End Region

End Class
