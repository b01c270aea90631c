' Declares a study member view-model: a settable LKStudyMemberModel plus read-only membership
' details linking a pupil, a debtor and a study, with dates and notes for leave, offers,
' invitations and change requests. A second block adds the study description, name fields and
' transaction values.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "one-to-many" LK model.
''' </summary>
Public Interface ILKStudyMemberViewModel
    Inherits ILKBaseViewModel

    Property LKStudyMemberModel As LKStudyMemberModel
    ReadOnly Property Study As Guid
    ReadOnly Property PupilID As Guid
    ReadOnly Property Debtor As Guid
    ReadOnly Property ApplicationRef As String
    ReadOnly Property Status As String
    ReadOnly Property AuditionApplicant As Guid?
    ReadOnly Property Notes As String
    ''' <summary>
    ''' Each request, offer, invite and accept date is Date? and may be Nothing.
    ''' </summary>
    ReadOnly Property LeaveRequestDate As Date?
    ReadOnly Property LeaveRequestInfo As String
    ReadOnly Property LeaveReason As Guid?
    ReadOnly Property LeaveReasonInfo As String
    ReadOnly Property FinishDate As Date?
    ReadOnly Property InvoiceTransID As Guid?
    ReadOnly Property Bursary1 As Guid?
    ReadOnly Property Bursary2 As Guid?
    ReadOnly Property VATCode As Guid
    ''' <summary>
    ''' VATRate is Single, while TransValue and PaidValue below are Decimal.
    ''' </summary>
    ReadOnly Property VATRate As Single
    ReadOnly Property OfferDate As Date?
    ReadOnly Property InviteDate As Date?
    ReadOnly Property AcceptDate As Date?
    ReadOnly Property OfferInfo As String
    ReadOnly Property ChangeRequestDate As Date?
    ReadOnly Property ChangeRequestInfo As String
    ''' <summary>
    ''' PreviousStudyMember is Guid? and may be Nothing.
    ''' </summary>
    ReadOnly Property PreviousStudyMember As Guid?

    ReadOnly Property StudyDsc As String
    ReadOnly Property ServiceType As Guid
    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String
    ReadOnly Property BlockAllCommunication As Boolean
    ReadOnly Property TransValue As Decimal
ReadOnly Property PaidValue As Decimal

End Interface
