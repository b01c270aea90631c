' Describes one row linking an audition applicant to an audition item, holding the answers
' recorded for that item as Guid keys, a year and free text. ID just returns
' AuditionApplicantItem, so code that works through ILKRowBaseModel reads this row's own key. The
' empty constructor lets deserialisation create an instance before its properties are filled.
Imports Tortenix.Xperios.Core

Public Class LKAuditionApplicantItemModel : Inherits BaseModel : Implements ILKRowBaseModel

    Public Sub New()
        'default parameterless constructor for deserialisation
    End Sub

    'this NEEDS to be implemented with the individual ID field for the row when the interface Is implemented.
Public Overloads ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return AuditionApplicantItem
        End Get
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property AuditionApplicantItem As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property AuditionApplicant As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property AuditionItem As Guid
    ''' <summary>
    ''' Genre, Subject, both exam-board grades and LearningDuration are nullable, so Nothing stands
    ''' for no value given rather than an empty Guid.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property Genre As Guid?
    <System.Runtime.Serialization.DataMember()>
    Public Property Subject As Guid?
    <System.Runtime.Serialization.DataMember()>
    Public Property ExamBoard As Guid?
    <System.Runtime.Serialization.DataMember()>
    Public Property ExamBoardGrade As Guid?
    <System.Runtime.Serialization.DataMember()>
    Public Property ExamBoardGradeCurrentEstimate As Guid?
    ''' <summary>
    ''' ExamYear is a plain Integer, so a row that never had it set reads 0.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property ExamYear As Integer
    <System.Runtime.Serialization.DataMember()>
    Public Property LearningDuration As Guid?
    <System.Runtime.Serialization.DataMember()>
    Public Property CurrentlyLearningAt As String
    <System.Runtime.Serialization.DataMember()>
    Public Property CurrentTeacherName As String
    ''' <summary>
    ''' Archive has no DataMember attribute, unlike every other property in this class.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
End Class
