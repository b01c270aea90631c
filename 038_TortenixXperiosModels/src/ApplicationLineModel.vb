' Holds one line of an application: the person enrolled, the activity and venue, their contact,
' medical, school and exam details, and the price breakdown from cost through subsidies,
' bursaries, remissions, discounts and VAT. Every property is marked DataMember for data-contract
' serialization. Text fields default to empty strings, numbers to zero, and optional references
' are nullable. Status is kept as a one-letter code taken from the nested constants class. Consent
' records belong to a child list that AddApplicationLineContactConsent fills, stamping each record
' with this line's key.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ApplicationLineModel : Inherits ListBaseModel

    <DataMember>
    Property ApplicationLine As Guid = Guid.NewGuid
    <DataMember>
    Property ApplicationID As Guid = Guid.Empty
    <DataMember>
    Property ApplicationLineType As String = ""
    <DataMember>
    Property VenueContactID As Guid?
    <DataMember>
    Property VenueName As String = ""
    <DataMember>
    Property ActivityID As Guid?
    <DataMember>
    Property ActivityDsc As String = ""
    <DataMember>
    Property ActivityCode As String = ""
    <DataMember>
    Property StartDate As Date?
    <DataMember>
    Property LedgerCode As Guid?
    <DataMember>
    Property LedgerCodeRef As String = ""
    <DataMember>
    Property PupilID As Guid?
    <DataMember>
    Property AdditionalInformationForm As Guid?
    <DataMember>
    Property AdditionalInformationXML As String = ""
    <DataMember>
    Property HireInformationForm As Guid?
    <DataMember>
    Property HireInformationXML As String = ""
    <DataMember>
    Property EnroleeType As Integer = 0
    <DataMember>
    Property ApplicationLineNo As Integer = 0
    <DataMember>
    Property ServiceType As Guid = Guid.Empty
    <DataMember>
    Property ServiceTypeCategory As Byte = 0
    <DataMember>
    Property EvidenceDsc As String = ""
    <DataMember>
    Property Experience As String = ""
    <DataMember>
    Property Reason As String = ""
    <DataMember>
    Property Contact1ID As Guid?
    <DataMember>
    Property Contact2ID As Guid?
    <DataMember>
    Property InvoiceLineTransID As Guid?
    <DataMember>
    Property ApplicationLineStatus As String = ApplicationLineStatusEnum.Active
    <DataMember>
    Property PaymentDueBy As Date?
    <DataMember>
    Property RequestReason As Boolean?
    <DataMember>
    Property RequestExperience As Boolean = False
    <DataMember>
    Property OverCapacityOption As Byte = 0
    <DataMember>
    Property IsOverCapacity As Boolean = False
    <DataMember>
    Property EvidenceRequired As Integer = 0
    <DataMember>
    Property OfferInstallments As Boolean = False
    <DataMember>
    Property AskAuditionQuestions As Boolean?
    <DataMember>
    Property ApplicantsRequireApproval As Boolean = False
    <DataMember>
    Property FirstName As String = ""
    <DataMember>
    Property LastName As String = ""
    <DataMember>
    Property Email As String = ""
    <DataMember>
    Property Mobile As String = ""
    <DataMember>
    Property Landline As String = ""
    <DataMember>
    Property DietaryNeeds As String = ""
    <DataMember>
    Property MedicalNotes As String = ""
    <DataMember>
    Property MedicalInformationForm As Guid?
    <DataMember>
    Property MedicalInformationXML As String = ""
    <DataMember>
    Property SEN As String = ""
    <DataMember>
    Property LookedAfterChild As Boolean = False
    <DataMember>
    Property DisabilityNote As String = ""
    <DataMember>
    Property Disability1 As Guid?
    <DataMember>
    Property Disability2 As Guid?
    <DataMember>
    Property Disability3 As Guid?
    <DataMember>
    Property Disability4 As Guid?
    <DataMember>
    Property Disability5 As Guid?
    <DataMember>
    Property Disability6 As Guid?
    <DataMember>
    Property Disability7 As Guid?
    <DataMember>
    Property Disability8 As Guid?
    <DataMember>
    Property SchoolYearOffset As Integer = 0
    <DataMember>
    Property BeenInCare As String = ""
    <DataMember>
    Property TimeInCare As String = ""
    <DataMember>
    Property YoungCarer As Boolean = False
    <DataMember>
    Property NationalityCode As String = ""
    <DataMember>
    Property EthnicGroup As Guid?
    <DataMember>
    Property EthnicitySelfIdentify As String = ""
    <DataMember>
    Property Adult As Boolean = False
    <DataMember>
    Property DOB As Date?
    <DataMember>
    Property ContactShareInfoQuestionDate As Date?
    <DataMember>
    Property Contact1ShareInfoAllowed As Boolean = False
    <DataMember>
    Property Contact1RelationshipType As Guid?
    <DataMember>
    Property Contact1Title As String = ""
    <DataMember>
    Property Contact1FirstName As String = ""
    <DataMember>
    Property Contact1LastName As String = ""
    <DataMember>
    Property Contact1LandLine As String = ""
    <DataMember>
    Property Contact1Mobile As String = ""
    <DataMember>
    Property Contact1Email As String = ""
    <DataMember>
    Property Contact2ShareInfoAllowed As Boolean = False
    <DataMember>
    Property Contact2RelationshipType As Guid?
    <DataMember>
    Property Contact2Title As String = ""
    <DataMember>
    Property Contact2FirstName As String = ""
    <DataMember>
    Property Contact2LastName As String = ""
    <DataMember>
    Property Contact2LandLine As String = ""
    <DataMember>
    Property Contact2Mobile As String = ""
    <DataMember>
    Property Contact2Email As String = ""
    <DataMember>
    Property SchoolID As Guid?
    <DataMember>
    Property EducationEstablishment As String = ""
    <DataMember>
    Property SchoolStartDate As Date?
    <DataMember>
    Property ExamCentre As Guid?
    <DataMember>
    Property UnavailableDates As String = ""
    <DataMember>
    Property OfferAccompanist As Boolean = False
    <DataMember>
    Property TeacherGivenPermission As Boolean = False
    <DataMember>
    Property PrerequisiteResult As Boolean = False
    <DataMember>
    Property PrerequisiteDate As String = ""
    <DataMember>
    Property ExamBoardGrade As Guid?
    <DataMember>
    Property Subject As Guid?
    <DataMember>
    Property Notes As String = ""
    <DataMember>
    Property ExamSessionGrade As Guid?
    <DataMember>
    Property AccompanistRequired As Boolean = False
    <DataMember>
    Property AccompanistCost As Decimal = 0.00
    <DataMember>
    Property AccompanistVATValue As Decimal = 0.00
    <DataMember>
    Property LeadDelegateCost As Decimal = 0.00
    <DataMember>
    Property LeadDelegateQty As Integer = 0
    <DataMember>
    Property DelegateQty As Integer = 0
    <DataMember>
    Property DelegateType1Qty As Integer = 0
    <DataMember>
    Property DelegateType2Qty As Integer = 0
    <DataMember>
    Property DelegateType3Qty As Integer = 0
    <DataMember>
    Property DelegateType4Qty As Integer = 0
    <DataMember>
    Property HireRequired As Boolean = False
    <DataMember>
    Property CurrentLevel As String = ""
    <DataMember>
    Property Gender As Guid?
    <DataMember>
    Property GenderSelfIdentify As String = ""
    <DataMember>
    Property Contact2IncludeInCorrespondence As Boolean = False
    <DataMember>
    Property ActivityRate As Guid?
    <DataMember>
    Property VATCode As Guid?
    <DataMember>
    Property VATRate As Single = 0.00
    <DataMember>
    Property Cost As Decimal = 0.00
    <DataMember>
    Property Subsidy As Guid?
    <DataMember>
    Property SubsidyAmt As Decimal = 0.00
    <DataMember>
    Property Bursary1 As Guid?
    <DataMember>
    Property Bursary2 As Guid?
    <DataMember>
    Property Bursary1Amt As Decimal = 0.00
    <DataMember>
    Property Bursary2Amt As Decimal = 0.00
    <DataMember>
    Property Remission As Guid?
    <DataMember>
    Property RemissionAmt As Decimal = 0.00
    <DataMember>
    Property LinkedHireRemission As Guid?
    <DataMember>
    Property LinkedHireRemissionAmt As Decimal = 0.00
    <DataMember>
    Property DiscountCodeID As Guid?
    <DataMember>
    Property DiscountCodeDsc As String = ""
    <DataMember>
    Property DiscountCodeType As Integer = 0
    <DataMember>
    Property DiscountCodeValue As Single = 0.00
    <DataMember>
    Property DiscountCodeAmt As Decimal = 0.00
    <DataMember>
    Property SiblingDiscountType As String = ""
    <DataMember>
    Property SiblingDiscountValue As Single = 0.00
    <DataMember>
    Property SiblingDiscount As Decimal = 0.00
    <DataMember>
    Property MultiDiscountType As String = ""
    <DataMember>
    Property MultiDiscountValue As Single = 0.00
    <DataMember>
    Property MultiDiscount As Decimal = 0.00
    <DataMember>
    Property DiscountDsc As String = ""
    <DataMember>
    Property Discount As Decimal = 0.00
    <DataMember>
    Property GoodsValue As Decimal = 0.00
    <DataMember>
    Property VATValue As Decimal = 0.00
    <DataMember>
    Property Contact1IsBooker As Boolean = False
    <DataMember>
    Property Contact2IsBooker As Boolean = False
    <DataMember>
    Property RemissionEvidence As Guid?
    <DataMember>
    Property TransferedFrom As Guid?
    <DataMember>
    Property ShareContactInfo As Boolean = False
    <DataMember>
    Property PartLevel As String = ""
    <DataMember>
    Property ApplicantsTeacherName As String = ""
    <DataMember>
    Property ApplicantsTeacherEmail As String = ""
    <DataMember>
    Property ResourceGroup As Guid?
    <DataMember>
    Property ExamSessionTimeSlot As Guid?
    <DataMember>
    Property AuditionTimeSlot As Guid?
    <DataMember>
    Property Pronouns As String = ""
    <DataMember>
    Property BookerIsJnrPupil As Boolean = False
    <DataMember>
    Property FSM As Boolean = False
    <DataMember>
    Property DoctorsName As String = ""
    <DataMember>
    Property DoctorsSurgery As String = ""
    <DataMember>
    Property DoctorsAddress As String = ""
    <DataMember>
    Property DoctorsTelNo As String = ""
    <DataMember>
    Property CertificateRequired As Boolean = False
    <DataMember>
    Property CertificateCost As Decimal = 0.00
    <DataMember>
    Property ApplicationLineContactConsentModels As New List(Of ApplicationLineContactConsentModel)

    ''' <summary>
    ''' Status codes are String constants, not Enum members, so they can be assigned directly to
    ''' ApplicationLineStatus and compared as text. Each is a single distinct letter.
    ''' </summary>
    Public Class ApplicationLineStatusEnum
        ''' <summary>
        ''' Is Enroled
        ''' </summary>
        ''' <remarks></remarks>
        Public Const Active As String = "A"
        ''' <summary>
        ''' Is enroled in an event that is made up of a two tier activity for each passholder and accompanying passholders
        ''' </summary>
        ''' <remarks></remarks>
        Public Const TwoTierEvent As String = "E"
        ''' <summary>
        ''' the Activity was completed through a group volume purchase
        ''' </summary>
        ''' <remarks></remarks>
        Public Const GroupDirectPurchase As String = "G"
        ''' <summary>
        ''' the Activity was completed through a instrument hire volume purchase
        ''' </summary>
        ''' <remarks></remarks>
        Public Const HireDirectPurchase As String = "H"
        ''' <summary>
        ''' waiting to be scheduled
        ''' </summary>
        ''' <remarks></remarks>
        Public Const QueueForSchedule As String = "Q"
        ''' <summary>
        ''' the Activity was completed through a tuition volume purchase
        ''' </summary>
        ''' <remarks></remarks>
        Public Const TuitionDirectPurchase As String = "T"
        ''' <summary>
        ''' waiting on evidence of activity
        ''' </summary>
        ''' <remarks></remarks>
        Public Const UploadEvidence As String = "U"
        ''' <summary>
        ''' admin wants to verify the Activity
        ''' </summary>
        ''' <remarks></remarks>
        Public Const RequiresVerification As String = "V"
        ''' <summary>
        ''' waiting for a ensembles to be scheduled
        ''' </summary>
        ''' <remarks></remarks>
        Public Const WaitingList As String = "W"
    End Class

    ''' <summary>
    ''' Replacement for the application lines saved in XML
    ''' Add the details of "who is enrolled" as part of the application record
    ''' This could be the SAME to the booking contact - SELF or ANOTHER PERSON
    ''' The address data of the booker is proided in the booking record 
    ''' Allows people to book for themselves or for themselves AND SOMEONE else
    ''' </summary>
    ''' <remarks></remarks>
    Public Function AddApplicationLineContactConsent() As ApplicationLineContactConsentModel

        ' The child is created with its own defaults first, then linked and stored. Each call
        ' makes a separate record, with no check against existing entries, so calling twice gives
        ' two children.
        Dim newx As New ApplicationLineContactConsentModel
        'Set default values for primary key
        newx.ApplicationLine = Me.ApplicationLine
        ' The same instance goes into the owned list, so the collection and the returned object
        ' are one record.
        ApplicationLineContactConsentModels.Add(newx)

        ' Returning the stored instance lets the caller fill the remaining consent fields, and
        ' those edits show through ApplicationLineContactConsentModels without a second add.
        Return newx

    End Function

End Class
