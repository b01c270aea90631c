' Carries the same exam-session fields as LKExamSessionModel, each tagged with DataMember. It
' implements no interface and has no ID property, so the key is read from ExamSession directly,
' and Archive is a plain property rather than an interface member.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json
Imports Tortenix.Core

Public Class syncExamSessionModel
    Inherits BaseModel

    ''' <summary>
    ''' Key of the session; in LKExamSessionModel this same value is what ID returns.
    ''' </summary>
    <DataMember()>
    Public Property ExamSession() As Guid
    <DataMember()>
    Public Property ExamSessionDsc() As String
    <DataMember()>
    Public Property ExamSessionCode() As String
    <DataMember()>
    Public Property ServiceType() As Guid
    <DataMember()>
    Public Property StartDate() As Date
    <DataMember()>
    Public Property EndDate() As Date
    <DataMember()>
    Public Property FullDsc() As String
    <DataMember()>
    Public Property Audience() As String
    ''' <summary>
    ''' Nullable, like ActivityLevel and AdditionalInformationForm, so these links may be absent.
    ''' </summary>
    <DataMember()>
    Public Property ActivitySection() As Guid?
    <DataMember()>
    Public Property ActivityLevel() As Guid?
    <DataMember()>
    Public Property MinimumRequirements() As String
    <DataMember()>
    Public Property Instructions() As String
    ''' <summary>
    ''' Decimal keeps money amounts exact, avoiding the rounding a Double would add.
    ''' </summary>
    <DataMember()>
    Public Property Cost() As Decimal
    <DataMember()>
    Public Property LedgerCode() As Guid
    <DataMember()>
    Public Property ExamSessionStatus() As String
    <DataMember()>
    Public Property ExamBoard() As Guid
    <DataMember()>
    Public Property VATCode() As Guid
    <DataMember()>
    Public Property AdditionalInformationForm() As Guid?
    ''' <summary>
    ''' OpenDate and CloseDate are separate from StartDate and EndDate; nothing here checks their
    ''' order.
    ''' </summary>
    <DataMember()>
    Public Property OpenDate() As Date
    <DataMember()>
    Public Property CloseDate() As Date
    <DataMember()>
    Public Property RequestSubject() As Boolean
    <DataMember()>
    Public Property RequestGrade() As Boolean
    <DataMember()>
    Public Property RequestTimeSlot() As Boolean
    <DataMember()>
    Public Property RequestUnavailableDates() As Boolean
    <DataMember()>
    Public Property RequestTeacherPermission() As Boolean
    <DataMember()>
    Public Property RequestPrerequisite() As Boolean
    <DataMember()>
    Public Property PrerequisiteQuestion() As String
    <DataMember()>
    Public Property RequestPrerequisiteDate() As Boolean
    <DataMember()>
    Public Property ImageExists() As Boolean
    <DataMember()>
    Public Property Archive() As Boolean

End Class
