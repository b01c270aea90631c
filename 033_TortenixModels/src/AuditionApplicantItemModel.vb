' Links one audition item to one applicant and records optional exam, genre and learning details
' for that pairing. It also owns a list of child time-slot models.
' AddAuditionApplicantItemTimeSlot creates each child, stamps it with this item's key and adds it
' to the list, so children made that way point back to their parent.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class AuditionApplicantItemModel
    Inherits ListBaseModel

    <DataMember>
    Public Property AuditionApplicantItem As Guid

    <DataMember>
    Public Property AuditionApplicant As Guid

    <DataMember>
    Public Property AuditionItem As Guid

    <DataMember>
    Public Property Genre As Guid?

    <DataMember>
    Public Property [Subject] As Guid?

    <DataMember>
    Public Property ExamBoard As Guid?

    <DataMember>
    Public Property ExamBoardGrade As Guid?

    <DataMember>
    Public Property ExamBoardGradeCurrentEstimate As Guid?

    <DataMember>
    Public Property ExamYear As Integer

    <DataMember>
    Public Property LearningDuration As Guid?

    <DataMember>
    Public Property CurrentlyLearningAt As String

    <DataMember>
    Public Property CurrentTeacherName As String

    <DataMember>
    Public Property AuditionApplicantItemTimeSlotModels As List(Of AuditionApplicantItemTimeSlotModel)

    Public Sub New()

        AuditionApplicantItem = Guid.NewGuid

        ' The parent links start as Guid.Empty, meaning not yet assigned, while the optional
        ' lookups use Nothing instead.
        AuditionApplicant = Guid.Empty

        AuditionItem = Guid.Empty

        Genre = Nothing

        [Subject] = Nothing

        ExamBoard = Nothing

        ExamBoardGrade = Nothing

        ExamBoardGradeCurrentEstimate = Nothing

        ExamYear = 0

        LearningDuration = Nothing

        CurrentlyLearningAt = ""

        CurrentTeacherName = ""

        ' The list is created here so that AddAuditionApplicantItemTimeSlot can append to it on a
        ' new instance.
        AuditionApplicantItemTimeSlotModels = New List(Of AuditionApplicantItemTimeSlotModel)

    End Sub

    ''' <summary>
    ''' Returns the new slot so the caller can fill in its other fields. The slot is already held by
    ''' this item's list.
    ''' </summary>
    Public Function AddAuditionApplicantItemTimeSlot() As AuditionApplicantItemTimeSlotModel

        Dim AuditionApplicantItemTimeSlot As New AuditionApplicantItemTimeSlotModel

        ' The key is copied at creation time, so if AuditionApplicantItem is reassigned later,
        ' slots added earlier keep the old value.
        AuditionApplicantItemTimeSlot.AuditionApplicantItem = AuditionApplicantItem

        AuditionApplicantItemTimeSlotModels.Add(AuditionApplicantItemTimeSlot)

        Return AuditionApplicantItemTimeSlot

    End Function

End Class
