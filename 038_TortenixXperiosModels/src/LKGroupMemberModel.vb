''' <summary>
''' Extends the pupil activity model with one pupil's membership of a group: part, member number,
''' notes, XML additional information, tags, academic year and links to up to six term invoice
''' lines. It also carries audition application, invitation and approval details alongside the
''' membership's discount, narrative, experience and reason text. For display it holds the group and
''' service type descriptions, the service type category, the invoice frequency and the
''' offer-process and direct-purchase flags. Progression and transfer references, the ledger code
''' and area are nullable Guids, so each can be left empty. ID returns GroupMemberID, and Archive is
''' the only added property without a DataMember attribute.
''' </summary>
Public Class LKGroupMemberModel : Inherits LKPupilActivityModel : Implements Core.ILKRowBaseModel
    <Runtime.Serialization.DataMember>
    Public Property GroupMemberID As Guid
    <Runtime.Serialization.DataMember>
    Public Property Part As String
    <Runtime.Serialization.DataMember>
    Public Property MemberNo As String
    <Runtime.Serialization.DataMember>
    Public Property Notes As String
    <Runtime.Serialization.DataMember>
    Public Property LeaveRequestNotificationDate As Date?
    <Runtime.Serialization.DataMember>
    Public Property AdditionalInformationXML As String

    <Runtime.Serialization.DataMember>
    Public Property AuditionApplicant As Guid?
    <Runtime.Serialization.DataMember>
    Public Property DiscountDsc As String
    <Runtime.Serialization.DataMember>
    Public Property Discount As Decimal
    <Runtime.Serialization.DataMember>
    Public Property Narrative As String
    <Runtime.Serialization.DataMember>
    Public Property Experience As String
    <Runtime.Serialization.DataMember>
    Public Property Reason As String
    <Runtime.Serialization.DataMember>
    Public Property InviteAuditionSent As Date?
    <Runtime.Serialization.DataMember>
    Public Property InviteAuditionApplicant As Guid?
    <Runtime.Serialization.DataMember>
    Public Property AuditionApprovedDate As Date?
    <Runtime.Serialization.DataMember>
    Public Property Tags As String

    <Runtime.Serialization.DataMember>
    Public Property AcademicYear As Guid?

    <Runtime.Serialization.DataMember>
    Public Property Term1InvoiceLineID As Guid?
    <Runtime.Serialization.DataMember>
    Public Property Term2InvoiceLineID As Guid?
    <Runtime.Serialization.DataMember>
    Public Property Term3InvoiceLineID As Guid?
    <Runtime.Serialization.DataMember>
    Public Property Term4InvoiceLineID As Guid?
    <Runtime.Serialization.DataMember>
    Public Property Term5InvoiceLineID As Guid?
    <Runtime.Serialization.DataMember>
    Public Property Term6InvoiceLineID As Guid?

    <Runtime.Serialization.DataMember>
    Public Property GroupDsc As String
    <Runtime.Serialization.DataMember>
    Public Property ServiceTypeDsc As String
    <Runtime.Serialization.DataMember>
    Public Property ServiceTypeCategory As Byte
    <Runtime.Serialization.DataMember>
    Public Property UseOfferProcess As Boolean
    <Runtime.Serialization.DataMember>
    Public Property InvoiceFrequency As String
    <Runtime.Serialization.DataMember>
    Public Property DirectPurchase As Boolean

    <Runtime.Serialization.DataMember>
    Public Property ProgressedFrom As Guid?
    <Runtime.Serialization.DataMember>
    Public Property ProgressedTo As Guid?
    <Runtime.Serialization.DataMember>
    Public Property ProgressedNotification As Date?
    <Runtime.Serialization.DataMember>
    Public Property TransferedFrom As Guid?
    <Runtime.Serialization.DataMember>
    Public Property TransferedTo As Guid?

    <Runtime.Serialization.DataMember>
    Public Property LedgerCode As Guid?
    <Runtime.Serialization.DataMember>
    Public Property LedgerCodeDsc As String
    <Runtime.Serialization.DataMember>
    Public Property LedgerCodeRef As String
    <Runtime.Serialization.DataMember>
    Public Property Area As Guid?

    Public Property Archive As Boolean Implements Core.ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements Core.ILKRowBaseModel.ID
        Get
            Return Me.GroupMemberID
        End Get
    End Property
    ''' <summary>
    ''' The membership's subsidy, remission, multi and sibling discount amounts, as GroupMemberModel holds them.
    ''' </summary>
    <Runtime.Serialization.DataMember>
    Public Property Subsidy As Guid?
    <Runtime.Serialization.DataMember>
    Public Property RemissionAmt As Decimal
    <Runtime.Serialization.DataMember>
    Public Property SubsidyAmt As Decimal
    <Runtime.Serialization.DataMember>
    Public Property MultiDiscountType As String
    <Runtime.Serialization.DataMember>
    Public Property MultiDiscountValue As Single
    <Runtime.Serialization.DataMember>
    Public Property MultiDiscount As Decimal
    <Runtime.Serialization.DataMember>
    Public Property SiblingDiscountType As String
    <Runtime.Serialization.DataMember>
    Public Property SiblingDiscountValue As Single
    <Runtime.Serialization.DataMember>
    Public Property SiblingDiscount As Decimal
End Class
