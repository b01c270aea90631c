' Holds one pupil activity record as a flat set of properties: reference IDs as nullable Guids,
' dates, quantities, free-text fields and a block of money amounts. The record's state lives in
' the string Status, and it takes one of the single-letter codes defined in the nested
' PupilActivityStatusEnum class. The three Is… predicates group those codes into offer, tuition
' and waiting phases. The constructor gives most interface-backed properties a non-null starting
' value. The class itself runs no calculation or validation; callers own every relationship
' between the fields.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Public Class PupilActivityModel
    Inherits Tortenix.Xperios.Core.ListBaseModel
    Implements IPupilActivityModel


    ''' <summary>
    ''' These six DataMember properties do not implement IPupilActivityModel, so code that holds the
    ''' object only through that interface cannot reach them. They are not set in the constructor
    ''' and start as Nothing.
    ''' </summary>
    <DataMember>
    Public Property ExamSession As System.Nullable(Of System.Guid)

    <DataMember>
    Public Property GroupID As System.Nullable(Of System.Guid)

    <DataMember>
    Public Property Audition As System.Nullable(Of System.Guid)

    <DataMember>
    Public Property EventID As System.Nullable(Of System.Guid)

    <DataMember>
    Public Property Study As System.Nullable(Of System.Guid)

    <DataMember>
    Public Property StudyMemberItem As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' This is a plain string comparison against the status constants. For example, Status "M"
    ''' gives True here and False from the other two predicates. The constructor's default Status of
    ''' "" makes all three predicates False.
    ''' </summary>
    Public Function IsInOffer() As Boolean
        Return (Status = PupilActivityStatusEnum.OfferPlaced OrElse Status = PupilActivityStatusEnum.ModificationRequested)
    End Function

    ''' <summary>
    ''' The three predicates use disjoint code pairs, so at most one of them returns True for any
    ''' Status. Codes such as "C", "I" or "T" belong to no pair and make all three False.
    ''' </summary>
    Public Function IsInTuition() As Boolean
        Return (Status = PupilActivityStatusEnum.Active OrElse Status = PupilActivityStatusEnum.RequestedCancellation)
    End Function

    Public Function IsInWaiting() As Boolean
        Return (Status = PupilActivityStatusEnum.Waiting OrElse Status = PupilActivityStatusEnum.ValidationRequired)
    End Function

    ''' <summary>
    ''' ActivityRate is one of several nullable Guid references the constructor leaves untouched, so
    ''' it starts as Nothing.
    ''' </summary>
    Public Property ActivityRate As System.Nullable(Of System.Guid) Implements IPupilActivityModel.ActivityRate
    Public Property PupilID As System.Nullable(Of System.Guid) Implements IPupilActivityModel.PupilID
    Public Property Debtor As System.Nullable(Of System.Guid) Implements IPupilActivityModel.Debtor
    Public Property Booker As System.Nullable(Of System.Guid) Implements IPupilActivityModel.Booker
    ''' <summary>
    ''' Status is meant to hold a PupilActivityStatusEnum constant, but nothing here enforces that.
    ''' Any other string simply fails all three phase predicates.
    ''' </summary>
    Public Property Status As String Implements IPupilActivityModel.Status
    Public Property StartDate As System.Nullable(Of System.DateTime) Implements IPupilActivityModel.StartDate
    Public Property FinishDate As System.Nullable(Of System.DateTime) Implements IPupilActivityModel.FinishDate
    ''' <summary>
    ''' The constructor does not set LeaveRequestNotificationDate, so it starts as Nothing, like
    ''' FinishDate and LeaveRequestDate.
    ''' </summary>
    Public Property LeaveRequestNotificationDate As System.Nullable(Of System.DateTime) Implements IPupilActivityModel.LeaveRequestNotificationDate
    Public Property LeaveRequestDate As System.Nullable(Of System.DateTime) Implements IPupilActivityModel.LeaveRequestDate
    Public Property LeaveRequestInfo As String Implements IPupilActivityModel.LeaveRequestInfo
    Public Property LeaveReasonInfo As String Implements IPupilActivityModel.LeaveReasonInfo
    Public Property LeaveReason As System.Nullable(Of System.Guid) Implements IPupilActivityModel.LeaveReason
    Public Property Subject As System.Nullable(Of System.Guid) Implements IPupilActivityModel.Subject
    ''' <summary>
    ''' ApplicationDateTime is non-nullable, unlike the other dates, so it always has a value. The
    ''' constructor seeds it with the local time of construction.
    ''' </summary>
    Public Property ApplicationDateTime As System.DateTime Implements IPupilActivityModel.ApplicationDateTime
    Public Property ApplicationRef As String Implements IPupilActivityModel.ApplicationRef
    ''' <summary>
    ''' The quantity fields are independent Integers that default to 0. No total across them is kept
    ''' or checked.
    ''' </summary>
    Public Property LeadDelegateQty As Integer Implements IPupilActivityModel.LeadDelegateQty
    Public Property DelegateQty As Integer Implements IPupilActivityModel.DelegateQty
    Public Property DelegateType1Qty As Integer Implements IPupilActivityModel.DelegateType1Qty
    Public Property DelegateType2Qty As Integer Implements IPupilActivityModel.DelegateType2Qty
    Public Property DelegateType3Qty As Integer Implements IPupilActivityModel.DelegateType3Qty
    Public Property DelegateType4Qty As Integer Implements IPupilActivityModel.DelegateType4Qty
    Public Property DiscountCodeID As System.Nullable(Of System.Guid) Implements IPupilActivityModel.DiscountCodeID
    Public Property Bursary1 As System.Nullable(Of System.Guid) Implements IPupilActivityModel.Bursary1
    Public Property Bursary2 As System.Nullable(Of System.Guid) Implements IPupilActivityModel.Bursary2
    ''' <summary>
    ''' The deposit bursary amounts sit alongside the full Bursary1Amt and Bursary2Amt, and each of
    ''' the four is set separately. No figure is derived from another.
    ''' </summary>
    Public Property DepositBursary1Amt As Decimal Implements IPupilActivityModel.DepositBursary1Amt
    Public Property DepositBursary2Amt As Decimal Implements IPupilActivityModel.DepositBursary2Amt
    Public Property DepositInvoiceTransID As System.Nullable(Of System.Guid) Implements IPupilActivityModel.DepositInvoiceTransID
    Public Property Bursary1Amt As Decimal Implements IPupilActivityModel.Bursary1Amt
    Public Property Bursary2Amt As Decimal Implements IPupilActivityModel.Bursary2Amt
    Public Property DeliveryRequired As Boolean Implements IPupilActivityModel.DeliveryRequired
    Public Property InvoiceTransID As System.Nullable(Of System.Guid) Implements IPupilActivityModel.InvoiceTransID
    Public Property InterestSource As System.Nullable(Of System.Guid) Implements IPupilActivityModel.InterestSource
    Public Property AdditionalInformationForm As System.Nullable(Of System.Guid) Implements IPupilActivityModel.AdditionalInformationForm
    Public Property AdditionalInformationXML As String Implements IPupilActivityModel.AdditionalInformationXML
    ''' <summary>
    ''' The _Modified, _Read and _Reading flags are plain Booleans with no logic in this class. The
    ''' constructor sets them all to False, and nothing here changes them when the matching text
    ''' property is assigned.
    ''' </summary>
    Public Property AdditionalInformationXML_Modified As Boolean Implements IPupilActivityModel.AdditionalInformationXML_Modified
    Public Property AdditionalInformationXML_Read As Boolean Implements IPupilActivityModel.AdditionalInformationXML_Read
    Public Property AdditionalInformationXML_Reading As Boolean Implements IPupilActivityModel.AdditionalInformationXML_Reading
    Public Property OfferDate As System.Nullable(Of System.DateTime) Implements IPupilActivityModel.OfferDate
    Public Property InviteDate As System.Nullable(Of System.DateTime) Implements IPupilActivityModel.InviteDate
    Public Property Experience As String Implements IPupilActivityModel.Experience
    Public Property Experience_Modified As Boolean Implements IPupilActivityModel.Experience_Modified
    Public Property Experience_Read As Boolean Implements IPupilActivityModel.Experience_Read
    Public Property Experience_Reading As Boolean Implements IPupilActivityModel.Experience_Reading
    Public Property Reason As String Implements IPupilActivityModel.Reason
    Public Property Reason_Modified As Boolean Implements IPupilActivityModel.Reason_Modified
    Public Property Reason_Read As Boolean Implements IPupilActivityModel.Reason_Read
    Public Property Reason_Reading As Boolean Implements IPupilActivityModel.Reason_Reading
    Public Property ChangeRequestDate As System.Nullable(Of System.DateTime) Implements IPupilActivityModel.ChangeRequestDate
    Public Property ChangeRequestInfo As String Implements IPupilActivityModel.ChangeRequestInfo
    ''' <summary>
    ''' Tags is a single string that the constructor defaults to "". Any splitting into separate
    ''' tags is left to callers.
    ''' </summary>
    Public Property Tags As String Implements IPupilActivityModel.Tags
    Public Property ExamBoardGrade As System.Nullable(Of System.Guid) Implements IPupilActivityModel.ExamBoardGrade
    Public Property ExamCentre As System.Nullable(Of System.Guid) Implements IPupilActivityModel.ExamCentre
    Public Property TeacherID As System.Nullable(Of System.Guid) Implements IPupilActivityModel.TeacherID
    Public Property Remission As System.Nullable(Of System.Guid) Implements IPupilActivityModel.Remission
    Public Property Subsidy As System.Nullable(Of System.Guid) Implements IPupilActivityModel.Subsidy
    ''' <summary>
    ''' Discount is a Decimal amount paired with the text in DiscountDsc. Neither is computed from
    ''' DiscountCodeID.
    ''' </summary>
    Public Property Discount As Decimal Implements IPupilActivityModel.Discount
    Public Property DiscountDsc As String Implements IPupilActivityModel.DiscountDsc
    Public Property VATCode As System.Nullable(Of System.Guid) Implements IPupilActivityModel.VATCode
    Public Property CentreID As System.Nullable(Of System.Guid) Implements IPupilActivityModel.CentreID
    Public Property ResourceGroup As System.Nullable(Of System.Guid) Implements IPupilActivityModel.ResourceGroup
    Public Property ServiceType As System.Nullable(Of System.Guid) Implements IPupilActivityModel.ServiceType
    Public Property VenueID As System.Nullable(Of System.Guid) Implements IPupilActivityModel.VenueID
    Public Property ActivityPlan As System.Nullable(Of System.Guid) Implements IPupilActivityModel.ActivityPlan
    Public Property StudyItemDsc As String Implements IPupilActivityModel.StudyItemDsc
    Public Property ActivityPlanDsc As String Implements IPupilActivityModel.ActivityPlanDsc
    Public Property FirstName As String Implements IPupilActivityModel.FirstName
    Public Property LastName As String Implements IPupilActivityModel.LastName
    Public Property VenueContactName As String Implements IPupilActivityModel.VenueContactName
    Public Property BlockAllCommunication As Boolean Implements IPupilActivityModel.BlockAllCommunication
    ''' <summary>
    ''' ServiceTypeCategory and SchoolYearOffset are plain Integers that start at 0. Their ranges
    ''' are not checked here.
    ''' </summary>
    Public Property ServiceTypeCategory As Integer Implements IPupilActivityModel.ServiceTypeCategory
    Public Property DOB As System.Nullable(Of System.DateTime) Implements IPupilActivityModel.DOB
    Public Property SchoolYearOffset As Integer Implements IPupilActivityModel.SchoolYearOffset
    ''' <summary>
    ''' The six term invoice line references are independent nullable Guids. None is set in the
    ''' constructor, so all start as Nothing.
    ''' </summary>
    Public Property Term1InvoiceLineID As System.Nullable(Of System.Guid) Implements IPupilActivityModel.Term1InvoiceLineID
    Public Property Term2InvoiceLineID As System.Nullable(Of System.Guid) Implements IPupilActivityModel.Term2InvoiceLineID
    Public Property Term3InvoiceLineID As System.Nullable(Of System.Guid) Implements IPupilActivityModel.Term3InvoiceLineID
    Public Property Term4InvoiceLineID As System.Nullable(Of System.Guid) Implements IPupilActivityModel.Term4InvoiceLineID
    Public Property Term5InvoiceLineID As System.Nullable(Of System.Guid) Implements IPupilActivityModel.Term5InvoiceLineID
    Public Property Term6InvoiceLineID As System.Nullable(Of System.Guid) Implements IPupilActivityModel.Term6InvoiceLineID
    ''' <summary>
    ''' The activity's fee block, as the activity view models read and write it on their model
    ''' (LKPupilActivityModel carries the same amounts for lookups).
    ''' </summary>
    Public Property Fee As Decimal
    ''' <summary>
    ''' VATRate is a Single while the amounts are Decimal. In Visual Basic, multiplying a Decimal by
    ''' a Single yields a Single, so a product such as GoodsValue * VATRate has to be converted back
    ''' to Decimal before it is stored in VATValue.
    ''' </summary>
    Public Property VATRate As Single
    Public Property VATValue As Decimal
    Public Property GoodsValue As Decimal
    Public Property DiscountCodeAmt As Decimal
    Public Property RemissionAmt As Decimal
    Public Property SubsidyAmt As Decimal
    ''' <summary>
    ''' The "" initialisers on the two discount-type strings run before the constructor body. The
    ''' other fee-block fields are never assigned here, so the numeric amounts start at 0.
    ''' </summary>
    Public Property SiblingDiscountType As String = ""
    Public Property SiblingDiscountValue As Single
    Public Property SiblingDiscount As Decimal
    Public Property MultiDiscountType As String = ""
    Public Property MultiDiscountValue As Single
    Public Property MultiDiscount As Decimal
    Public Property DepositAmt As Decimal
    Public Property DepositDiscountCodeAmt As Decimal
    Public Property DepositGoodsValue As Decimal
    Public Property DepositVATValue As Decimal
    Public Property DeliveryAmt As Decimal
    Public Property DeliveryVATValue As Decimal

    ''' <summary>
    ''' The constructor gives strings "" and most references Nothing, so a new object can be read
    ''' without null checks on its text.
    ''' </summary>
    Public Sub New()
        ' PupilID, Debtor and Booker start as Guid.Empty rather than Nothing, so HasValue is
        ' already True. To detect an unset pupil, callers must compare against Guid.Empty, not
        ' test HasValue.
        PupilID = System.Guid.Empty
        Debtor = System.Guid.Empty
        Booker = System.Guid.Empty
        Status = ""
        ' StartDate defaults to the local time of construction, time of day included, while
        ' FinishDate stays Nothing. Two objects built moments apart therefore get different start
        ' values.
        StartDate = System.DateTime.Now
        FinishDate = Nothing
        LeaveRequestDate = Nothing
        LeaveRequestInfo = ""
        LeaveReasonInfo = ""
        LeaveReason = Nothing
        ApplicationDateTime = System.DateTime.Now
        ApplicationRef = ""
        LeadDelegateQty = 0
        DelegateQty = 0
        DelegateType1Qty = 0
        DelegateType2Qty = 0
        DelegateType3Qty = 0
        DelegateType4Qty = 0
        DiscountCodeID = Nothing
        Bursary1 = Nothing
        Bursary2 = Nothing
        DepositBursary1Amt = 0
        DepositBursary2Amt = 0
        DepositInvoiceTransID = Nothing
        DiscountDsc = ""
        Bursary1Amt = 0
        Bursary2Amt = 0
        InvoiceTransID = Nothing
        InterestSource = Nothing
        AdditionalInformationForm = Nothing
        ' AdditionalInformationXML starts as an empty string, not an empty XML document. Anything
        ' that parses it has to allow for "".
        AdditionalInformationXML = ""
        AdditionalInformationXML_Modified = False
        AdditionalInformationXML_Read = False
        AdditionalInformationXML_Reading = False
        OfferDate = Nothing
        InviteDate = Nothing
        Experience = ""
        Experience_Modified = False
        Experience_Read = False
        Experience_Reading = False
        Reason = ""
        Reason_Modified = False
        Reason_Read = False
        Reason_Reading = False
        ChangeRequestDate = Nothing
        ChangeRequestInfo = ""
        Tags = ""
        ' ServiceType, VenueID and ActivityPlan are set to Nothing explicitly, which is the same
        ' value they would have had without these lines.
        ServiceType = Nothing
        VenueID = Nothing
        ActivityPlan = Nothing
        StudyItemDsc = ""
        ActivityPlanDsc = ""
        FirstName = ""
        LastName = ""
        VenueContactName = ""
        BlockAllCommunication = False
        ServiceTypeCategory = 0
        DOB = Nothing
        ' SchoolYearOffset starts at 0, so an unset offset cannot be told apart from a real zero
        ' offset.
        SchoolYearOffset = 0
    End Sub

    ''' <summary>
    ''' Defines the Status Enumarated states available to the PupilActivityModel
    ''' </summary>
    Public Class PupilActivityStatusEnum
        ''' <summary>
        ''' The codes are one-letter strings whose letters do not always match the names:
        ''' Considering is "L" and RejectedPendingCancellation is "P". Always compare with these
        ''' constants rather than with literal letters. Because they are Const, their values are
        ''' embedded in calling code when it is built, so changing a letter also means rebuilding
        ''' that code.
        ''' </summary>
        Public Const Active As String = "A"
        Public Const Cancelled As String = "C"
        Public Const OfferDeclined As String = "D"
        Public Const EvaluationRequired As String = "E"
        Public Const Invited As String = "I"
        ''' <summary>
        ''' ModificationRequested counts as being in offer, alongside OfferPlaced.
        ''' </summary>
        Public Const ModificationRequested As String = "M"
        Public Const OfferPlaced As String = "O"
        ''' <summary>
        ''' RequestedCancellation still counts as being in tuition, alongside Active, until the
        ''' status moves on to another code.
        ''' </summary>
        Public Const RequestedCancellation As String = "R"
        Public Const SubmittedAudition As String = "S"
        Public Const RejectedPendingCancellation As String = "P"
        ''' <summary>
        ''' ValidationRequired counts as waiting, alongside Waiting. EvaluationRequired is not part
        ''' of that group.
        ''' </summary>
        Public Const ValidationRequired As String = "V"
        Public Const Waiting As String = "W"
        Public Const Considering As String = "L"
        Public Const TeacherAccepted As String = "T"
    End Class
End Class
