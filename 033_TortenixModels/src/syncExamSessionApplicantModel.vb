' Carries one exam session applicant record as a flat set of properties, each marked DataMember
' for serialization, on top of BaseModel. Links to other records are Guid values. Where a link may
' be absent it is a nullable Guid?. Money amounts are Decimal.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json
Imports Tortenix.Core

'-----------------------------------------------------------------------------
''' <summary>This model is used to sync all ExamSessionApplicant records from server
''' to local SQLite db.</summary>
'-----------------------------------------------------------------------------

Public Class syncExamSessionApplicantModel
    Inherits BaseModel
    ''' <summary>
    ''' Only forwards to the BaseModel constructor, so any setup the base performs runs before a
    ''' serializer or caller assigns the properties.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    <DataMember> _
    Public Property ExamSessionApplicant As Guid
    ''' <summary>
    ''' Session, pupil, debtor and booker links are plain Guid, so they always hold some value,
    ''' unlike the Guid? links further down, which can be Nothing.
    ''' </summary>
    <DataMember> _
    Public Property ExamSession As Guid
    <DataMember> _
    Public Property PupilID As Guid
    <DataMember> _
    Public Property Debtor As Guid
    <DataMember> _
    Public Property Booker As Guid
    ''' <summary>
    ''' Nullable, so a record with no invoice transaction can carry Nothing here.
    ''' </summary>
    <DataMember> _
    Public Property InvoiceTransID As Guid?
    <DataMember> _
    Public Property Status As String
    <DataMember> _
    Public Property ApplicationDateTime As DateTime
    <DataMember> _
    Public Property ApplicationRef As String
    <DataMember> _
    Public Property Fee As Decimal
    <DataMember> _
    Public Property DiscountCodeID As Guid?
    <DataMember> _
    Public Property DiscountCodeAmt As Decimal
    ''' <summary>
    ''' Two bursary slots, each a nullable link paired with its own Decimal amount a few properties
    ''' below.
    ''' </summary>
    <DataMember> _
    Public Property Bursary1 As Guid?
    <DataMember> _
    Public Property Bursary2 As Guid?
    <DataMember> _
    Public Property Bursary1Amt As Decimal
    <DataMember> _
    Public Property Bursary2Amt As Decimal
    <DataMember> _
    Public Property GoodsValue As Decimal
    <DataMember> _
    Public Property VATCode As Guid
    ''' <summary>
    ''' Held as Single while the VAT and goods amounts are Decimal, so arithmetic mixing them yields
    ''' Single in VB unless converted.
    ''' </summary>
    <DataMember> _
    Public Property VATRate As Single
    <DataMember> _
    Public Property VATValue As Decimal
    <DataMember> _
    Public Property InterestSource As Guid?
    ''' <summary>
    ''' Kept as a plain string; nothing in this class parses or checks the XML.
    ''' </summary>
    <DataMember> _
    Public Property AdditionalInformationXML As String
    <DataMember> _
    Public Property AdditionalInformationForm As Guid?
    <DataMember> _
    Public Property LeaveRequestDate As Date?
    <DataMember> _
    Public Property LeaveRequestInfo As String
    <DataMember> _
    Public Property LeaveReason As Guid?
    <DataMember> _
    Public Property LeaveReasonInfo As String
    <DataMember> _
    Public Property FinishDate As Date?
    <DataMember> _
    Public Property ChangeRequestDate As Date?
    <DataMember> _
    Public Property ChangeRequestInfo As String
    <DataMember> _
    Public Property ExamTime As Date?
    <DataMember> _
    Public Property ExamCentre As Guid?
    <DataMember> _
    Public Property UnavailableDates As String
    <DataMember> _
    Public Property TeacherGivenPermission As Boolean
    <DataMember> _
    Public Property PrerequisiteResult As Boolean
    ''' <summary>
    ''' A String, unlike the Date? fields nearby, so no date format is enforced here.
    ''' </summary>
    <DataMember> _
    Public Property PrerequisiteDate As String
    <DataMember> _
    Public Property ExamBoardGrade As Guid?
    <DataMember> _
    Public Property Subject As Guid?
    <DataMember> _
    Public Property Notes As String
    ''' <summary>
    ''' Plain Guid, unlike the nullable ExamBoardGrade link above.
    ''' </summary>
    <DataMember> _
    Public Property ExamSessionGrade As Guid
    <DataMember> _
    Public Property AccompanistRequired As Boolean
    <DataMember> _
    Public Property AccompanistCost As Decimal
    <DataMember> _
    Public Property Tags As String

End Class
