' Holds one exam-session row: its dates, cost and accounting links, and flags for which details an
' applicant must give. Through ILKRowBaseModel it exposes the ExamSession key as ID along with the
' Archive flag, so code written against that interface can handle this row without knowing its
' other fields.
Imports Tortenix.Core

Public Class LKExamSessionModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property ExamSession() As Guid
    Public Property ExamSessionDsc() As String
    Public Property ExamSessionCode() As String
    Public Property ServiceType() As Guid
    Public Property StartDate() As Date
    Public Property EndDate() As Date
    Public Property FullDsc() As String
    Public Property Audience() As String
    ''' <summary>
    ''' Only these two links and AdditionalInformationForm are nullable; each other Guid, being a
    ''' value type, always holds a value.
    ''' </summary>
    Public Property ActivitySection() As Guid?
    Public Property ActivityLevel() As Guid?
    Public Property MinimumRequirements() As String
    Public Property Instructions() As String
    Public Property Cost() As Decimal
    Public Property LedgerCode() As Guid
    Public Property ExamSessionStatus() As String
    Public Property ExamBoard() As Guid
    Public Property VATCode() As Guid
    Public Property AdditionalInformationForm() As Guid?
    Public Property OpenDate() As Date
    Public Property CloseDate() As Date
    Public Property RequestSubject() As Boolean
    Public Property RequestGrade() As Boolean
    Public Property RequestTimeSlot() As Boolean
    Public Property RequestUnavailableDates() As Boolean
    Public Property RequestTeacherPermission() As Boolean
    Public Property RequestPrerequisite() As Boolean
    Public Property PrerequisiteQuestion() As String
    Public Property RequestPrerequisiteDate() As Boolean
    Public Property ImageExists() As Boolean
    Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID stores nothing of its own; it returns ExamSession, so setting ExamSession changes ID.
    ''' </summary>
    Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
        Get
            Return ExamSession
        End Get
    End Property
End Class
