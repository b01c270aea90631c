' Models one applicant's entry in an exam session as a plain property bag with no logic of its
' own. It holds the links to the session, pupil, debtor and booker, the fee with its discount,
' bursary and VAT amounts, leave and change requests, exam scheduling details, and transaction and
' paid totals. Through ILKRowBaseModel it exposes ExamSessionApplicant as the row ID and an
' Archive flag.
Imports Tortenix.Core

Public Class LKExamSessionApplicantModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Sub New()
    End Sub

    Property ExamSessionApplicant As Guid
    Property ExamSession As Guid
    Property PupilID As Guid
    Property Debtor As Guid
    Property Booker As Guid
    ''' <summary>
    ''' Guid? properties here may be Nothing, while plain Guid properties always hold some value.
    ''' </summary>
    Property InvoiceTransID As Guid?
    Property Status As String
    Property ApplicationDateTime As Date
    Property ApplicationRef As String
    Property Fee As Decimal
    Property DiscountCodeID As Guid?
    Property DiscountCodeAmt As Decimal
    Property Bursary1 As Guid?
    Property Bursary2 As Guid?
    Property Bursary1Amt As Decimal
    Property Bursary2Amt As Decimal
    Property GoodsValue As Decimal
    Property VATCode As Guid
    ''' <summary>
    ''' VATRate is a Single while the money fields are Decimal, so in VB a product of the two is a
    ''' Single and needs converting back.
    ''' </summary>
    Property VATRate As Single
    Property VATValue As Decimal
    Property InterestSource As Guid?
    Property AdditionalInformationForm As Guid?
    Property LeaveRequestDate As Date?
    Property LeaveRequestInfo As String
    Property LeaveReason As Guid?
    Property LeaveReasonInfo As String
    Property FinishDate As Date?
    Property ChangeRequestDate As Date?
    Property ChangeRequestInfo As String
    Property ExamTime As Date?
    Property ExamCentre As Guid?
    Property UnavailableDates As String
    Property TeacherGivenPermission As Boolean
    Property PrerequisiteResult As Boolean
    ''' <summary>
    ''' Kept as a String, so it is neither parsed nor checked as a date here.
    ''' </summary>
    Property PrerequisiteDate As String
    Property ExamBoardGrade As Guid?
    Property Subject As Guid?
    Property Notes As String
    Property ExamSessionGrade As Guid
    Property AccompanistRequired As Boolean
    Property AccompanistCost As Decimal
    Property ExamSessionDsc As String
    Property ServiceType As Guid
    Property FirstName As String
    Property LastName As String
    ''' <summary>
    ''' ID has no backing field of its own: changing ExamSessionApplicant changes it too.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ExamSessionApplicant
        End Get
    End Property
    Property BlockAllCommunication As Boolean
    Property TransValue As Decimal
    Property PaidValue As Decimal
    Property Archive As Boolean Implements ILKRowBaseModel.Archive
End Class
