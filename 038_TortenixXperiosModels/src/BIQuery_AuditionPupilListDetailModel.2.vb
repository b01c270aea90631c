' Row models for the detail part of an audition pupil list query, with one class for each kind of
' child record: applicant items, pupil consents, debtor consents and pupil schools. Each class
' inherits BIQueryBaseModel and exposes its values as DataMember properties. Each also carries an
' AuditionApplicant Guid, which lets its rows be matched to the applicant they belong to.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class BIQuery_AuditionPupilListDetail_AuditionApplicantItem_Model
    Inherits BIQueryBaseModel

    <DataMember()>
    Public Property AuditionApplicant() As Guid = Guid.NewGuid()

    <DataMember()>
    Public Property AuditionItemDsc() As String = ""

    <DataMember()>
    Public Property Position() As Integer = 0

    ''' <summary>
    ''' String properties without an initialiser start as Nothing, unlike those defaulted to an
    ''' empty string, so code reading them must allow for both.
    ''' </summary>
    <DataMember()>
    Public Property GenreDsc() As String

    <DataMember()>
    Public Property SubjectDsc() As String

    <DataMember()>
    Public Property LearningDurationDsc() As String

    <DataMember()>
    Public Property ExamBoardName() As String

    <DataMember()>
    Public Property ExamBoardGradeDsc() As String

    <DataMember()>
    Public Property EstamatedExamBoardGradeDsc() As String

    <DataMember()>
    Public Property ExamYear() As Integer = 0

    <DataMember()>
    Public Property CurrentlyLearningAt() As String = ""

    <DataMember()>
    Public Property CurrentTeacherName() As String = ""

End Class

Public Class BIQuery_AuditionPupilListDetail_PupilConsent_Model
    Inherits BIQueryBaseModel

    <DataMember()>
    Public Property AuditionApplicant() As Guid = Guid.NewGuid()

    <DataMember()>
    Public Property PupilID() As Guid = Guid.Empty

    ''' <summary>
    ''' Nullable, so a consent row with no recorded date keeps Nothing instead of a default date
    ''' value.
    ''' </summary>
    <DataMember()>
    Public Property ConsentDate() As Nullable(Of Date)

    <DataMember()>
    Public Property ConsentGiven() As Boolean = False

    <DataMember()>
    Public Property ConsentQuestionDsc() As String = ""

End Class

Public Class BIQuery_AuditionPupilListDetail_DebtorConsent_Model
    Inherits BIQueryBaseModel

    <DataMember()>
    Public Property AuditionApplicant() As Guid = Guid.NewGuid()

    <DataMember()>
    Public Property Debtor() As Guid = Guid.Empty

    <DataMember()>
    Public Property ConsentDate() As Nullable(Of Date)

    <DataMember()>
    Public Property ConsentGiven() As Boolean = False

    <DataMember()>
    Public Property ConsentQuestionDsc() As String = ""

End Class

Public Class BIQuery_AuditionPupilListDetail_PupilSchool_Model
    Inherits BIQueryBaseModel

    <DataMember()>
    Public Property AuditionApplicant() As Guid = Guid.NewGuid()

    <DataMember()>
    Public Property PupilID() As Guid = Guid.Empty

    ''' <summary>
    ''' Defaults to the moment of construction, so an unset start date reads as the current time
    ''' rather than as missing.
    ''' </summary>
    <DataMember()>
    Public Property StartDate() As Date = Date.Now()

    <DataMember()>
    Public Property SchoolName() As String

End Class
