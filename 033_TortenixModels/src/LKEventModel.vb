Imports Tortenix.Core

''' <summary>
''' Lookup row for a scheduled event. Lookup code reaches it through ILKRowBaseModel, so ID must
''' keep returning EventID and Archive must keep implementing the interface flag.
''' </summary>
Public Class LKEventModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property EventID As Guid
    Public Property EventDsc As String
    Public Property CentreID As Guid
    '''<summary>
    '''Denormalised table cell as it is needed on so many lookups
    '''</summary>
    Public Property VenueDsc As String
    ''' <summary>
    ''' Nullable Guid fields may be Nothing. The non-nullable Guid fields always hold some value,
    ''' even when unset.
    ''' </summary>
    Public Property VenueRoom As Guid?
    ''' <summary>
    ''' Date is not nullable, so an unset StartDate, EndDate, OpenDate, CloseDate or PaymentDueBy
    ''' holds Date.MinValue rather than Nothing.
    ''' </summary>
    Public Property StartDate As Date
    Public Property EndDate As Date
    Public Property Frequency As String
    Public Property FullDsc As String
    Public Property Audience As String
    Public Property ActivitySection As Guid?
    Public Property ActivityLevel As Guid?
    Public Property EventCode As String
    Public Property MinimumRequirements As String
    Public Property Instructions As String
    ''' <summary>
    ''' AgeFrom and AgeTo are Byte, so they only hold whole ages from 0 to 255.
    ''' </summary>
    Public Property AgeFrom As Byte
    Public Property AgeTo As Byte
    Public Property ServiceType As Guid
    Public Property Cost As Decimal
    Public Property Deposit As Decimal
    Public Property LeadDelegateCost As Decimal
    Public Property AdditionalInformationForm As Guid?
    Public Property Capacity As Integer
    Public Property Threshold As Integer
    Public Property OverCapacityOption As Byte
    Public Property LedgerCode As Guid
    Public Property EventStatus As String

    ''' <summary>
    ''' Only applies to distance learning courses
    ''' </summary>
    Public Property ActivityCancelReason As Guid?

    Public Property CreatedBy As Guid?
    Public Property ApprovedBy As Guid?
    Public Property VATCode As Guid

    Public Property ApplicantsRequireApproval As Boolean
    Public Property EvidenceRequired As Boolean
    Public Property EvidenceDsc As String

    ''' <summary>
    ''' This property is a one-shot. It's purpose is to capture the id of the person immediately before the last time this record's Archive property was set to 1
    ''' </summary>
    Public Property PrimaryTeacherID As Guid?

    ''' <summary>
    ''' Refers the date/time that the event will open for allocation to the nearest minute.
    ''' </summary>
    Public Property OpenDate As Date

    ''' <summary>
    ''' Refers the date/time that the event will close for allocation to the nearest minute.
    ''' </summary>
    Public Property CloseDate As Date

    Public Property OfferInstallments As Boolean
    Public Property PaymentDueBy As Date
    Public Property RequestExperience As Boolean
    Public Property RequestReason As Boolean

    Public Property ImageExists As Boolean
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' Read-only alias of EventID, so changing EventID changes the key that lookups see.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return EventID
        End Get
    End Property
End Class
