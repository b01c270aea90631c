' Holds one booking line as a flat set of auto-properties, each tagged with DataMember so that
' data contract serialization can carry it, with defaults set by property initializers. It has no
' methods, so nothing here checks or derives values: totals, discounts, VAT and payment slots are
' stored exactly as callers assign them. References to other records are Guids, with Nothing on
' nullable ones meaning "not set". Status codes are plain strings, and the nested
' BookingLineStatusEnum class supplies the accepted codes as constants. Twelve-way numbered groups
' of properties hold a payment plan one slot per property rather than in a collection.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class BookingLineModel: Inherits ListBaseModel
    ''' <summary>
    ''' The initializer runs for each new instance, so every line created in code gets its own fresh
    ''' ID without the caller assigning one.
    ''' </summary>
    <DataMember()> Public Property BookingLineID As Guid = Guid.NewGuid
    ''' <summary>
    ''' A nullable Guid can be Nothing, which is a different state from Guid.Empty, so code testing
    ''' for "no parent" must use HasValue or Is Nothing rather than comparing with Guid.Empty.
    ''' </summary>
    <DataMember()> Public Property ParentBookingLineID As Guid? = Nothing
    <DataMember()> Public Property BookingPupil As Guid? = Nothing
    ''' <summary>
    ''' BookingID, unlike BookingLineID, defaults to Guid.Empty, so a new line is not tied to any
    ''' booking until a caller sets this.
    ''' </summary>
    <DataMember()> Public Property BookingID As Guid = Guid.Empty
    <DataMember()> Public Property AcademicYear As Guid? = Nothing
    <DataMember()> Public Property BookingLineNo As Integer = 0
    <DataMember()> Public Property BookingLineType As String = ""
    ''' <summary>
    ''' The default equals BookingLineStatusEnum.Active, and the codes in the trailing comment are
    ''' the same nine as the constants below. Any other string is still accepted because the
    ''' property does no checking.
    ''' </summary>
    <DataMember()> Public Property BookingLineStatus As String = "A" '"A""E""G""H""Q""T""U""V""W"
    <DataMember()> Public Property VenueContactID As Guid? = Nothing
    <DataMember()> Public Property VenueName As String = ""
    <DataMember()> Public Property ActivityID As Guid? = Nothing
    <DataMember()> Public Property ActivityDsc As String = ""
    <DataMember()> Public Property ActivityCode As String = ""
    <DataMember()> Public Property StartDate As Date? = Nothing
    <DataMember()> Public Property LedgerCode As Guid? = Nothing
    <DataMember()> Public Property LedgerCodeRef As String = ""
    <DataMember()> Public Property AdditionalInformationForm As Guid? = Nothing
    <DataMember()> Public Property AdditionalInformationXML As String = ""
    ''' <summary>
    ''' ServiceType is a non-nullable Guid, so "unset" shows as Guid.Empty here and not as Nothing,
    ''' unlike most other reference fields.
    ''' </summary>
    <DataMember()> Public Property ServiceType As Guid = Guid.Empty
    ''' <summary>
    ''' Byte limits this value to 0 through 255, and assigning anything outside that range through a
    ''' VB conversion raises an overflow.
    ''' </summary>
    <DataMember()> Public Property ServiceTypeCategory As Byte = 0
    <DataMember()> Public Property EvidenceDsc As String = ""
    <DataMember()> Public Property Experience As String = ""
    <DataMember()> Public Property Reason As String = ""
    <DataMember()> Public Property PaymentDueBy As Date? = Nothing
    <DataMember()> Public Property OverCapacityOption As Byte = 0
    <DataMember()> Public Property IsOverCapacity As Boolean = False
    <DataMember()> Public Property EvidenceRequired As Integer = 0
    <DataMember()> Public Property ApplicantsRequireApproval As Boolean = False
    <DataMember()> Public Property ExamCentre As Guid? = Nothing
    <DataMember()> Public Property UnavailableDates As String = ""
    <DataMember()> Public Property TeacherGivenPermission As Boolean = False
    <DataMember()> Public Property PrerequisiteResult As Boolean = False
    ''' <summary>
    ''' PrerequisiteDate is stored as free text, not as Date?, so any parsing or comparison as a
    ''' date is left to the code that reads it.
    ''' </summary>
    <DataMember()> Public Property PrerequisiteDate As String = ""
    <DataMember()> Public Property ExamBoardGrade As Guid? = Nothing
    <DataMember()> Public Property Subject As Guid? = Nothing
    <DataMember()> Public Property Notes As String = ""
    <DataMember()> Public Property ExamSessionGrade As Guid? = Nothing
    ''' <summary>
    ''' Money values in this class use Decimal with the @ literal suffix, so amounts like 0.10 stay
    ''' exact instead of picking up binary floating-point error.
    ''' </summary>
    <DataMember()> Public Property LeadDelegateCost As Decimal = 0.0@
    <DataMember()> Public Property LeadDelegateQty As Integer = 0
    <DataMember()> Public Property DelegateQty As Integer = 0
    <DataMember()> Public Property DelegateType1Qty As Integer = 0
    <DataMember()> Public Property DelegateType2Qty As Integer = 0
    <DataMember()> Public Property DelegateType3Qty As Integer = 0
    <DataMember()> Public Property DelegateType4Qty As Integer = 0
    <DataMember()> Public Property HireRequired As Boolean = False
    <DataMember()> Public Property CurrentLevel As String = ""
    <DataMember()> Public Property ActivityRate As Guid? = Nothing
    <DataMember()> Public Property VATCode As Guid? = Nothing
    <DataMember()> Public Property VATRate As Decimal = 0.0@
    <DataMember()> Public Property Cost As Decimal = 0.0@
    <DataMember()> Public Property Subsidy As Guid? = Nothing
    <DataMember()> Public Property SubsidyAmt As Decimal = 0.0@
    <DataMember()> Public Property Bursary1 As Guid? = Nothing
    <DataMember()> Public Property Bursary2 As Guid? = Nothing
    <DataMember()> Public Property Bursary1Amt As Decimal = 0.0@
    <DataMember()> Public Property Bursary2Amt As Decimal = 0.0@
    <DataMember()> Public Property Remission As Guid? = Nothing
    <DataMember()> Public Property RemissionAmt As Decimal = 0.0@
    <DataMember()> Public Property LinkedHireRemission As Guid? = Nothing
    <DataMember()> Public Property LinkedHireRemissionAmt As Decimal = 0.0@
    <DataMember()> Public Property DiscountCodeID As Guid? = Nothing
    <DataMember()> Public Property DiscountCodeDsc As String = ""
    <DataMember()> Public Property DiscountCodeType As Integer = 0
    ''' <summary>
    ''' DiscountCodeValue, SiblingDiscountValue and MultiDiscountValue are Single while the matching
    ''' amounts are Decimal. In VB arithmetic a Decimal combined with a Single widens to Single, so
    ''' results meant to be stored back into a Decimal amount need an explicit conversion to keep
    ''' Decimal precision.
    ''' </summary>
    <DataMember()> Public Property DiscountCodeValue As Single = 0
    <DataMember()> Public Property DiscountCodeAmt As Decimal = 0.0@
    <DataMember()> Public Property SiblingDiscountType As String = ""
    <DataMember()> Public Property SiblingDiscountValue As Single = 0
    <DataMember()> Public Property SiblingDiscount As Decimal = 0.0@
    <DataMember()> Public Property MultiDiscountType As String = ""
    <DataMember()> Public Property MultiDiscountValue As Single = 0
    <DataMember()> Public Property MultiDiscount As Decimal = 0.0@
    <DataMember()> Public Property DiscountDsc As String = ""
    <DataMember()> Public Property Discount As Decimal = 0.0@
    <DataMember()> Public Property GoodsValue As Decimal = 0.0@
    <DataMember()> Public Property VATValue As Decimal = 0.0@
    <DataMember()> Public Property RemissionEvidence As Guid? = Nothing
    <DataMember()> Public Property TransferedFrom As Guid? = Nothing
    <DataMember()> Public Property PartLevel As String = ""
    <DataMember()> Public Property ApplicantsTeacherName As String = ""
    <DataMember()> Public Property ApplicantsTeacherEmail As String = ""
    <DataMember()> Public Property ResourceGroup As Guid? = Nothing
    <DataMember()> Public Property ExamSessionTimeSlot As Guid? = Nothing
    <DataMember()> Public Property AuditionTimeSlot As Guid? = Nothing
    <DataMember()> Public Property SourceType As Integer = 0
    <DataMember()> Public Property InitialPayment As Decimal = 0.0@
    <DataMember()> Public Property PaymentOptionNo As Integer = 0
    ''' <summary>
    ''' The payment plan is spread over numbered properties, with dates and amounts running from 2
    ''' to 12, so slot 5, for example, is PaymentDate5 paired with Payment5. Code that walks the
    ''' slots has to name each property or use reflection, since there is no array.
    ''' </summary>
    <DataMember()> Public Property PaymentDate2 As Date? = Nothing
    <DataMember()> Public Property PaymentDate3 As Date? = Nothing
    <DataMember()> Public Property PaymentDate4 As Date? = Nothing
    <DataMember()> Public Property PaymentDate5 As Date? = Nothing
    <DataMember()> Public Property PaymentDate6 As Date? = Nothing
    <DataMember()> Public Property PaymentDate7 As Date? = Nothing
    <DataMember()> Public Property PaymentDate8 As Date? = Nothing
    <DataMember()> Public Property PaymentDate9 As Date? = Nothing
    <DataMember()> Public Property PaymentDate10 As Date? = Nothing
    <DataMember()> Public Property PaymentDate11 As Date? = Nothing
    <DataMember()> Public Property PaymentDate12 As Date? = Nothing
    <DataMember()> Public Property Payment2 As Decimal = 0.0@
    <DataMember()> Public Property Payment3 As Decimal = 0.0@
    <DataMember()> Public Property Payment4 As Decimal = 0.0@
    <DataMember()> Public Property Payment5 As Decimal = 0.0@
    <DataMember()> Public Property Payment6 As Decimal = 0.0@
    <DataMember()> Public Property Payment7 As Decimal = 0.0@
    <DataMember()> Public Property Payment8 As Decimal = 0.0@
    <DataMember()> Public Property Payment9 As Decimal = 0.0@
    <DataMember()> Public Property Payment10 As Decimal = 0.0@
    <DataMember()> Public Property Payment11 As Decimal = 0.0@
    <DataMember()> Public Property Payment12 As Decimal = 0.0@
    <DataMember()> Public Property PaymentSchedule As Guid? = Nothing
    <DataMember()> Public Property ProcessedDate As Date? = Nothing
    <DataMember()> Public Property NotificationSent As Date? = Nothing
    ''' <summary>
    ''' Schedule line references run from 1 to 12, one more than the numbered date and amount pairs,
    ''' which begin at 2, so slot numbers line up by suffix only from 2 upward.
    ''' </summary>
    <DataMember()> Public Property PaymentScheduleLine1 As Guid? = Nothing
    <DataMember()> Public Property PaymentScheduleLine2 As Guid? = Nothing
    <DataMember()> Public Property PaymentScheduleLine3 As Guid? = Nothing
    <DataMember()> Public Property PaymentScheduleLine4 As Guid? = Nothing
    <DataMember()> Public Property PaymentScheduleLine5 As Guid? = Nothing
    <DataMember()> Public Property PaymentScheduleLine6 As Guid? = Nothing
    <DataMember()> Public Property PaymentScheduleLine7 As Guid? = Nothing
    <DataMember()> Public Property PaymentScheduleLine8 As Guid? = Nothing
    <DataMember()> Public Property PaymentScheduleLine9 As Guid? = Nothing
    <DataMember()> Public Property PaymentScheduleLine10 As Guid? = Nothing
    <DataMember()> Public Property PaymentScheduleLine11 As Guid? = Nothing
    <DataMember()> Public Property PaymentScheduleLine12 As Guid? = Nothing
    <DataMember()> Public Property Submitted As Date? = Nothing
    ''' <summary>
    ''' Boolean? gives three states, True, False and Nothing, so a check like "If Delayed Then"
    ''' needs the value handled explicitly when it is Nothing.
    ''' </summary>
    <DataMember()> Public Property Delayed As Boolean? = Nothing

#Region " Enums "
    ''' <summary>
    ''' The codes are String constants in a class rather than a VB Enum, so they can be assigned
    ''' straight to BookingLineStatus and compared with "=" without conversion. The trade-off is
    ''' that the compiler cannot stop other strings being stored.
    ''' </summary>
    Public Class BookingLineStatusEnum
        ''' <summary>
        ''' Each constant is a single upper-case letter, and string comparison in VB is
        ''' case-sensitive under the default Option Compare Binary, so a lower-case "a" would not
        ''' match Active.
        ''' </summary>
        Public Const Active As String = "A"
        Public Const TwoTierEvent As String = "E"
        Public Const GroupDirectPurchase As String = "G"
        Public Const HireDirectPurchase As String = "H"
        Public Const QueueForSchedule As String = "Q"
        Public Const TuitionDirectPurchase As String = "T"
        Public Const UploadEvidence As String = "U"
        Public Const RequiresVerification As String = "V"
        Public Const WaitingList As String = "W"
    End Class
#End Region

End Class
