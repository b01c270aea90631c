Imports Tortenix.Core

''' <summary>
''' Lookup row of StudyMember as the data proxy's local table holds it; the field names match
''' syncStudyMemberModel.
''' </summary>
Public Class LKStudyMemberModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property StudyMember As Guid

    Public Property AuditionApplicant As Guid?

    Public Property Notes As String

    Public Property AcceptDate As Date?

    Public Property OfferInfo As String

    Public Property PreviousStudyMember As Guid?

    Public Property StudyDsc As String

    Public Property AcademicYear As Guid

    Public Property ServiceTypeDsc As String

    Public Property ServiceTypeCategory As Byte

    Public Property Study As Guid

    Public Property PupilID As Guid

    Public Property Debtor As Guid

    Public Property ApplicationRef As String

    Public Property Status As String

    Public Property LeaveRequestDate As Date?

    Public Property LeaveRequestInfo As String

    Public Property LeaveReason As Guid?

    Public Property LeaveReasonInfo As String

    Public Property FinishDate As Date?

    Public Property InvoiceTransID As Guid?

    Public Property Bursary1 As Guid?

    Public Property Bursary2 As Guid?

    Public Property VATCode As Guid

    Public Property VATRate As Single

    Public Property OfferDate As Date?

    Public Property InviteDate As Date?

    Public Property ChangeRequestDate As Date?

    Public Property ChangeRequestInfo As String

    Public Property ServiceType As Guid

    Public Property FirstName As String

    Public Property LastName As String

    Public Property BlockAllCommunication As Boolean

    Public Property TransValue As Decimal

    Public Property PaidValue As Decimal?

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return StudyMember
        End Get
    End Property

End Class
