Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKStudyMemberModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncStudyMemberModel
    Inherits BaseModel

    <DataMember()>
    Public Property StudyMember As Guid

    <DataMember()>
    Public Property Study As Guid

    <DataMember()>
    Public Property PupilID As Guid

    <DataMember()>
    Public Property Debtor As Guid

    <DataMember()>
    Public Property ApplicationRef As String

    <DataMember()>
    Public Property Status As String

    <DataMember()>
    Public Property AuditionApplicant As Guid?

    <DataMember()>
    Public Property Notes As String

    <DataMember()>
    Public Property LeaveRequestDate As Date?

    <DataMember()>
    Public Property LeaveRequestInfo As String

    <DataMember()>
    Public Property LeaveReason As Guid?

    <DataMember()>
    Public Property LeaveReasonInfo As String

    <DataMember()>
    Public Property FinishDate As Date?

    <DataMember()>
    Public Property InvoiceTransID As Guid?

    <DataMember()>
    Public Property Bursary1 As Guid?

    <DataMember()>
    Public Property Bursary2 As Guid?

    <DataMember()>
    Public Property VATCode As Guid

    <DataMember()>
    Public Property VATRate As Single

    <DataMember()>
    Public Property OfferDate As Date?

    <DataMember()>
    Public Property InviteDate As Date?

    <DataMember()>
    Public Property AcceptDate As Date?

    <DataMember()>
    Public Property OfferInfo As String

    <DataMember()>
    Public Property ChangeRequestDate As Date?

    <DataMember()>
    Public Property ChangeRequestInfo As String

    <DataMember()>
    Public Property PreviousStudyMember As Guid?

    <DataMember()>
    Public Property Tags As String


End Class
