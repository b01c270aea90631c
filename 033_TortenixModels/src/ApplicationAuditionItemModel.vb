''' <summary>
''' Carries one audition item linked to an application line, with optional references to genre,
''' subject, exam board, grade, current grade estimate and learning duration. It also holds an exam
''' year and free-text teacher details. The record key is a fresh Guid on creation, while both
''' parent keys start as Guid.Empty and stay empty until assigned.
''' </summary>
Public Class ApplicationAuditionItemModel
    Inherits Xperios.Core.ListBaseModel

    Public Sub New()
        MyBase.New()
    End Sub

#Region "Model Properties"

    <System.Runtime.Serialization.DataMember>
    Public Property ApplicationAuditionItem As System.Guid = Guid.NewGuid

    <System.Runtime.Serialization.DataMember>
    Public Property ApplicationLine As System.Guid = Guid.Empty

    <System.Runtime.Serialization.DataMember>
    Public Property AuditionItem As System.Guid = Guid.Empty


    ''' <summary>
    ''' Nothing in these nullable keys means no value was chosen, unlike the two parent keys, which
    ''' use Guid.Empty instead.
    ''' </summary>
    <System.Runtime.Serialization.DataMember>
    Public Property Genre As Guid? = Nothing

    <System.Runtime.Serialization.DataMember>
    Public Property [Subject] As Guid? = Nothing

    <System.Runtime.Serialization.DataMember>
    Public Property ExamBoard As Guid? = Nothing

    <System.Runtime.Serialization.DataMember>
    Public Property ExamBoardGrade As Guid? = Nothing

    <System.Runtime.Serialization.DataMember>
    Public Property ExamBoardGradeCurrentEstimate As Guid? = Nothing


    <System.Runtime.Serialization.DataMember>
    Public Property ExamYear As Integer? = Nothing

    <System.Runtime.Serialization.DataMember>
    Public Property LearningDuration As Guid? = Nothing


    ''' <summary>
    ''' These text fields default to Nothing rather than an empty string, so readers must handle
    ''' Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMember>
    Public Property CurrentlyLearningAt As String = Nothing

    <System.Runtime.Serialization.DataMember>
    Public Property CurrentTeacherName As String = Nothing

#End Region

End Class
