' Records one pupil's application to sit an exam session. It holds the chosen session grade, exam
' timing and unavailable dates, teacher permission, accompanist and certificate options with their
' costs, subsidy and discount, plus ExamSessionDsc and ServiceTypeDsc strings. It extends
' LKPupilActivityModel and is handled as a row through ILKRowBaseModel, whose ID is the
' ExamSessionApplicant key.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Members of LKPupilActivityModel are inherited alongside the ones declared here.
''' </summary>
Public Class LKExamSessionApplicantModel
    Inherits LKPupilActivityModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property ExamSessionApplicant As Guid
    <DataMember()>
    Public Property AdditionalInformationXML As String
    <DataMember()>
    Public Property ExamTime As Date?
    <DataMember()>
    Public Property UnavailableDates As String
    <DataMember()>
    Public Property TeacherGivenPermission As Boolean
    <DataMember()>
    Public Property ApplicantsTeacherName As String
    <DataMember()>
    Public Property ApplicantsTeacherEmail As String
    <DataMember()>
    Public Property PrerequisiteResult As Boolean
    ''' <summary>
    ''' PrerequisiteDate is held as a String, unlike ExamTime, which is a nullable Date.
    ''' </summary>
    <DataMember()>
    Public Property PrerequisiteDate As String
    <DataMember()>
    Public Property Notes As String
    ''' <summary>
    ''' Refers to a row of the kind LKExamSessionGradeModel keys by ExamSessionGrade, and is not
    ''' nullable, unlike Subsidy.
    ''' </summary>
    <DataMember()>
    Public Property ExamSessionGrade As Guid
    <DataMember()>
    Public Property AccompanistRequired As Boolean
    <DataMember()>
    Public Property AccompanistCost As Decimal
    <DataMember()>
    Public Property CertificateRequired As Boolean
    <DataMember()>
    Public Property CertificateCost As Decimal
    <DataMember()>
    Public Property Tags As String
    <DataMember()>
    Public Property Subsidy As Guid?
    <DataMember()>
    Public Property DiscountDsc As String
    <DataMember()>
    Public Property Discount As Decimal
    <DataMember()>
    Public Property Narrative As String
    <DataMember()>
    Public Property ExamSessionDsc As String
    <DataMember()>
    Public Property ServiceTypeDsc As String
    <DataMember()>
    Public Property ServiceTypeCategory As Byte
    <DataMember()>
    Public Property AcademicYear As Guid
    ''' <summary>
    ''' Of the stored properties here, only Archive lacks DataMember.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ExamSessionApplicant
        End Get
    End Property
End Class
