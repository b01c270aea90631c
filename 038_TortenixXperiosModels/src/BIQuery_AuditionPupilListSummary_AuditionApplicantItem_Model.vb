' Carries one audition item row for an applicant in a pupil-list summary query, exposing each
' value as a serialization data member on the shared query base model.
Imports System.Runtime.Serialization

Public Class BIQuery_AuditionPupilListSummary_AuditionApplicantItem_Model
    Inherits Core.BIQueryBaseModel

    <DataMember>
    Public Property AuditionApplicant As Guid = Guid.NewGuid
    <DataMember>
    Public Property AuditionItemDsc As String = ""
    <DataMember>
    Public Property Position As Integer = 0
    <DataMember>
    Public Property GenreDsc As String = Nothing
    <DataMember>
    Public Property SubjectDsc As String = Nothing
    <DataMember>
    Public Property LearningDurationDsc As String = Nothing
    <DataMember>
    Public Property ExamBoardName As String = Nothing
    <DataMember>
    Public Property ExamBoardGradeDsc As String = Nothing
    <DataMember>
    Public Property EstamatedExamBoardGradeDsc As String = Nothing
    <DataMember>
    Public Property ExamYear As Integer = 0
    <DataMember>
    Public Property CurrentlyLearningAt As String = ""
    <DataMember>
    Public Property CurrentTeacherName As String = ""

End Class
