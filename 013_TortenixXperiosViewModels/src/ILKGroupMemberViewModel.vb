' Exposes a group membership as read-only columns over a settable LKGroupMemberModel. It inherits
' ILKPupilActivityViewModel, so an implementer supplies both this model and the inherited
' LKPupilActivityModel. Those two model properties are the only writable members. Several names
' repeat members of ILKGroupViewModel: GroupDsc, ServiceTypeDsc, InvoiceFrequency, LedgerCode,
' ActivityRate and Tags.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the Group Member View Model
''' </summary>
Public Interface ILKGroupMemberViewModel
    Inherits ILKPupilActivityViewModel

    ' Properties
    Property LKGroupMemberModel As LKGroupMemberModel

    ' Column
    ReadOnly Property GroupID As Guid
    ''' <summary>
    ''' The Activity Subject
    ''' </summary>
    ReadOnly Property Subject As Guid?
    ''' <summary>
    ''' Part and MemberNo are plain strings; ILKGroupViewModel has UsePart and UseMemberNo flags
    ''' with matching names.
    ''' </summary>
    ReadOnly Property Part As String
    ReadOnly Property MemberNo As String
    ReadOnly Property Notes As String
    ReadOnly Property LeaveRequestNotificationDate As Date?
    ReadOnly Property AdditionalInformationXML As String
    ReadOnly Property AuditionApplicant As Guid?

    ReadOnly Property ActivityRate As Guid?
    ReadOnly Property Remission As Guid?
    ReadOnly Property DiscountDsc As String
    ReadOnly Property Discount As Decimal
    ReadOnly Property Narrative As String
    ReadOnly Property Experience As String
    ReadOnly Property Reason As String
    ReadOnly Property InviteAuditionSent As DateTime?
    ReadOnly Property InviteAuditionApplicant As Guid?
    ReadOnly Property AuditionApprovedDate As DateTime?
    ReadOnly Property Tags As String
    ReadOnly Property AcademicYear As Guid?

    ''' <summary>
    ''' There are six fixed, nullable per-term invoice line slots, and a term with no line holds
    ''' Nothing. A seventh term needs a new member here and in ILKHireViewModel, which has the same
    ''' six.
    ''' </summary>
    ReadOnly Property Term1InvoiceLineID As Guid?
    ReadOnly Property Term2InvoiceLineID As Guid?
    ReadOnly Property Term3InvoiceLineID As Guid?
    ReadOnly Property Term4InvoiceLineID As Guid?
    ReadOnly Property Term5InvoiceLineID As Guid?
    ReadOnly Property Term6InvoiceLineID As Guid?

    ' Extended Properties
    ReadOnly Property GroupDsc As String
    ReadOnly Property ServiceTypeDsc As String

    ''' <summary>
    ''' ServiceTypeCategory is a Byte, so it lies in 0 to 255.
    ''' </summary>
    ReadOnly Property ServiceTypeCategory As Byte

    ReadOnly Property UseOfferProcess As Boolean

    ReadOnly Property InvoiceFrequency As String

    ReadOnly Property DirectPurchase As Boolean

    ReadOnly Property ProgressedFrom As Guid?
    ReadOnly Property ProgressedTo As Guid?
    ReadOnly Property ProgressedNotification As Date?
    ReadOnly Property TransferedFrom As Guid?
    ReadOnly Property TransferedTo As Guid?
    ReadOnly Property LedgerCode As Guid?
    ReadOnly Property LedgerCodeDsc As String
    ReadOnly Property LedgerCodeRef As String

    ReadOnly Property Area As Guid?
End Interface
