' Carries the details of a single event as one lookup row: scheduling dates, venue, audience ages,
' pricing, capacity, approval and evidence rules, payment terms and questions for applicants. It
' derives from BaseModel and implements ILKRowBaseModel, whose ID is read from EventID and whose
' Archive flag sits beside the data members.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKEventModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property EventID As Guid

    <DataMember>
    Public Property EventDsc As String

    <DataMember>
    Public Property CentreID As Guid

    <DataMember>
    Public Property VenueDsc As String

    ''' <summary>
    ''' Guid? lets the room be left as Nothing, while CentreID, being a plain Guid, always holds a
    ''' value, Guid.Empty when unset.
    ''' </summary>
    <DataMember>
    Public Property VenueRoom As Guid?

    ''' <summary>
    ''' Date is a value type, so StartDate, EndDate and the other Date properties read as
    ''' Date.MinValue until assigned.
    ''' </summary>
    <DataMember>
    Public Property StartDate As Date

    <DataMember>
    Public Property EndDate As Date

    <DataMember>
    Public Property AcademicYear As Guid

    <DataMember>
    Public Property Frequency As String

    <DataMember>
    Public Property FullDsc As String

    <DataMember>
    Public Property Audience As String

    <DataMember>
    Public Property ActivitySection As Guid?

    <DataMember>
    Public Property ActivityLevel As Guid?

    <DataMember>
    Public Property EventCode As String

    <DataMember>
    Public Property MinimumRequirements As String

    <DataMember>
    Public Property Instructions As String

    ''' <summary>
    ''' AgeFrom and AgeTo are Byte, limiting each to 0 through 255.
    ''' </summary>
    <DataMember>
    Public Property AgeFrom As Byte

    <DataMember>
    Public Property AgeTo As Byte

    <DataMember>
    Public Property ServiceType As Guid

    ''' <summary>
    ''' Cost, Deposit and LeadDelegateCost are Decimal, keeping money values exact rather than
    ''' subject to binary floating-point rounding.
    ''' </summary>
    <DataMember>
    Public Property Cost As Decimal

    <DataMember>
    Public Property Deposit As Decimal

    <DataMember>
    Public Property LeadDelegateCost As Decimal

    <DataMember>
    Public Property AdditionalInformationForm As Guid?

    <DataMember>
    Public Property Capacity As Integer

    <DataMember>
    Public Property Threshold As Integer

    <DataMember>
    Public Property OverCapacityOption As Byte

    <DataMember>
    Public Property LedgerCode As Guid

    <DataMember>
    Public Property EventStatus As String

    <DataMember>
    Public Property ActivityCancelReason As Guid? 'This should be a guid as it is linked to the Reason for cancellation table.

    <DataMember>
    Public Property CreatedBy As Guid?

    <DataMember>
    Public Property ApprovedBy As Guid?

    ''' <summary>
    ''' Unlike the nullable VATCode on LKEventExtraModel, this one is a plain Guid and so is never
    ''' Nothing.
    ''' </summary>
    <DataMember>
    Public Property VATCode As Guid 'This guid will be representative of the PK held in the charge group database.

    <DataMember>
    Public Property ApplicantsRequireApproval As Boolean

    <DataMember>
    Public Property EvidenceRequired As Integer

    <DataMember>
    Public Property EvidenceDsc As String

    <DataMember>
    Public Property PrimaryTeacherID As Guid?

    <DataMember>
    Public Property OpenDate As Date

    <DataMember>
    Public Property CloseDate As Date

    <DataMember>
    Public Property OfferInstallments As Boolean

    <DataMember>
    Public Property PaymentDueBy As Date

    <DataMember>
    Public Property RequestExperience As Boolean

    <DataMember>
    Public Property RequestReason As Boolean

    <DataMember>
    Public Property ImageExists As Boolean

    <DataMember>
    Public Property ReportDiscipline As Guid?

    <DataMember>
    Public Property ExperienceQuestion As String

    <DataMember>
    Public Property ReasonQuestion As String

    <DataMember>
    Public Property Tags As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID returns EventID and has no setter, so the interface's identity follows whatever EventID
    ''' holds; Archive and ID carry no DataMember attribute.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return EventID
        End Get
    End Property

End Class
