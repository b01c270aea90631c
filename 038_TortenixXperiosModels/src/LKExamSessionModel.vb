' Three row models for exam sessions, each inheriting Core.BaseModel and implementing
' ILKRowBaseModel so that ID returns the class's own Guid key and Archive is a settable flag. The
' session model holds the session's details. The subject and time-slot models each carry their own
' key plus an ExamSession Guid of the same name and type as the session model's key. Properties
' marked DataMember are flagged for data-contract serialization, while Archive and ID carry no
' such mark.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKExamSessionModel
    Inherits Core.BaseModel
    Implements ILKRowBaseModel
    <DataMember> Public Property ExamSession As Guid
    <DataMember> Public Property ExamSessionDsc As String
    <DataMember> Public Property ExamSessionCode As String
    <DataMember> Public Property ServiceType As Guid
    ''' <summary>
    ''' StartDate and EndDate are non-nullable Date values, so an unset one reads as Date.MinValue,
    ''' and nothing here checks that one comes before the other; the same holds for OpenDate and
    ''' CloseDate.
    ''' </summary>
    <DataMember> Public Property StartDate As Date
    <DataMember> Public Property EndDate As Date
    <DataMember> Public Property AcademicYear As Guid
    <DataMember> Public Property FullDsc As String
    <DataMember> Public Property Audience As String
    ''' <summary>
    ''' ActivitySection, ActivityLevel and AdditionalInformationForm are Guid?, so each may hold
    ''' Nothing, unlike the plain Guid fields, which default to an empty Guid.
    ''' </summary>
    <DataMember> Public Property ActivitySection As Guid?
    <DataMember> Public Property ActivityLevel As Guid?
    <DataMember> Public Property MinimumRequirements As String
    <DataMember> Public Property Instructions As String
    <DataMember> Public Property LedgerCode As Guid
    <DataMember> Public Property ExamSessionStatus As String
    <DataMember> Public Property ExamBoard As Guid
    <DataMember> Public Property VATCode As Guid
    <DataMember> Public Property AdditionalInformationForm As Guid?
    <DataMember> Public Property OpenDate As Date
    <DataMember> Public Property CloseDate As Date
    ''' <summary>
    ''' The Request flags are plain Booleans that stay False until set.
    ''' </summary>
    <DataMember> Public Property RequestSubject As Boolean
    <DataMember> Public Property RequestGrade As Boolean
    <DataMember> Public Property RequestTimeSlot As Boolean
    <DataMember> Public Property RequestUnavailableDates As Boolean
    <DataMember> Public Property RequestTeacherPermission As Boolean
    <DataMember> Public Property RequestPrerequisite As Boolean
    <DataMember> Public Property PrerequisiteQuestion As String
    <DataMember> Public Property RequestPrerequisiteDate As Boolean
    <DataMember> Public Property ImageExists As Boolean
    <DataMember> Public Property Tags As String
    <DataMember> Public Property RequestTeacherText As String
    <DataMember> Public Property CertificateOffered As Boolean
    <DataMember> Public Property CertificateCost As Decimal
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            ' ID is computed rather than stored: it returns ExamSession on each read, so changing
            ' ExamSession changes ID too.
            Return ExamSession
        End Get
    End Property
End Class
Public Class LKExamSessionSubjectModel
    Inherits Core.BaseModel
    Implements ILKRowBaseModel
    <DataMember> Public Property ExamSessionSubject As Guid
    <DataMember> Public Property ExamSession As Guid
    <DataMember> Public Property Subject As Guid
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ExamSessionSubject
        End Get
    End Property
End Class
Public Class LKExamSessionTimeSlotModel
    Inherits Core.BaseModel
    Implements ILKRowBaseModel
    <DataMember> Public Property ExamSessionTimeSlot As Guid
    <DataMember> Public Property ExamSession As Guid
    <DataMember> Public Property SlotTime As Date
    ''' <summary>
    ''' Both space counts are Byte, so each holds only 0 through 255, and no check here ties
    ''' AllocatedSpaces to AvailableSpaces.
    ''' </summary>
    <DataMember> Public Property AvailableSpaces As Byte
    <DataMember> Public Property AllocatedSpaces As Byte
    <DataMember> Public Property Duration As Integer
    <DataMember> Public Property ExamSessionApplicant As Guid?
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ExamSessionTimeSlot
        End Get
    End Property
End Class
