' Holds the data for one line of an application as a set of properties marked with DataMember,
' each starting at a fixed default: empty strings, zero amounts, False flags and Nothing for
' optional links. Several free-text and XML fields come with three Boolean companions named
' _Modified, _Read and _Reading. Nothing in this class sets or reads those flags, so they change
' only when assigned. The only behaviour is AddApplicationLineContactConsent, which builds child
' consent records tied to this line's identifier and collects them in
' ApplicationLineContactConsentModels.
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Adds no constructor, so each property gets its default from its initializer when an instance is
''' created.
''' </summary>
Public Class ApplicationLineModel
    Inherits ListBaseModel
    ''' <summary>
    ''' Each new instance gets a fresh Guid here, and AddApplicationLineContactConsent copies this
    ''' value into every child it creates.
    ''' </summary>
    <DataMember> Public Property ApplicationLine As Guid = Guid.NewGuid
    <DataMember> Public Property ApplicationID As Guid = Guid.Empty
    <DataMember> Public Property ApplicationLineType As String = ""
    ''' <summary>
    ''' Optional references use Guid? so that "not set" (Nothing) can be told apart from any real
    ''' Guid; code reading them must check HasValue before taking Value.
    ''' </summary>
    <DataMember> Public Property VenueContactID As Guid? = Nothing
    <DataMember> Public Property VenueName As String = ""
    <DataMember> Public Property ActivityID As Guid? = Nothing
    <DataMember> Public Property ActivityDsc As String = ""
    <DataMember> Public Property ActivityCode As String = ""
    <DataMember> Public Property StartDate As Date? = Nothing
    ''' <summary>
    ''' The money fields are Decimal and default to 0. Nothing in this class derives one from
    ''' another, so totals, VAT and discount amounts stay as whatever was last assigned.
    ''' </summary>
    <DataMember> Public Property Cost As Decimal = 0
    <DataMember> Public Property GoodsValue As Decimal = 0
    <DataMember> Public Property EnrolmentFee As Decimal = 0
    <DataMember> Public Property VATValue As Decimal = 0
    <DataMember> Public Property VATCode As Guid? = Nothing
    ''' <summary>
    ''' VATRate is a Single while the amounts are Decimal. In Visual Basic an expression such as
    ''' Cost * VATRate is typed Single, so a result going back into a Decimal field needs CDec to
    ''' keep Decimal precision.
    ''' </summary>
    <DataMember> Public Property VATRate As Single = 0
    <DataMember> Public Property DiscountCodeID As Guid? = Nothing
    <DataMember> Public Property DiscountCodeDsc As String = ""
    <DataMember> Public Property DiscountCodeAmt As Decimal = 0
    <DataMember> Public Property DiscountCodeValue As Decimal = 0
    <DataMember> Public Property DiscountCodeType As Integer = 0
    <DataMember> Public Property LedgerCode As Guid? = Nothing
    <DataMember> Public Property LedgerCodeRef As String = ""
    <DataMember> Public Property PupilID As Guid? = Nothing

    ' Other Info
    <DataMember> Public Property AdditionalInformationForm As Guid? = Nothing
    ''' <summary>
    ''' The three Boolean companions that follow each text or XML field (_Modified, _Read, _Reading)
    ''' all start False and are independent plain properties: setting the text does not change them,
    ''' and setting them does not change the text.
    ''' </summary>
    <DataMember> Public Property AdditionalInformationXML As String = ""
    <DataMember> Public Property AdditionalInformationXML_Modified As Boolean = False
    <DataMember> Public Property AdditionalInformationXML_Read As Boolean = False
    <DataMember> Public Property AdditionalInformationXML_Reading As Boolean = False

    ' Hire Information
    <DataMember> Public Property HireInformationForm As Guid? = Nothing
    <DataMember> Public Property HireInformationXML As String = ""
    <DataMember> Public Property HireInformationXML_Modified As Boolean = False
    <DataMember> Public Property HireInformationXML_Read As Boolean = False
    <DataMember> Public Property HireInformationXML_Reading As Boolean = False

    <DataMember> Public Property EnroleeType As Integer = 0
    <DataMember> Public Property ApplicationLineNo As Integer = 0
    <DataMember> Public Property ServiceType As Guid = Guid.Empty
    ''' <summary>
    ''' ServiceTypeCategory and OverCapacityOption are Byte, so they only hold values 0 to 255;
    ''' assigning anything outside that range raises an overflow error.
    ''' </summary>
    <DataMember> Public Property ServiceTypeCategory As Byte = 0

    <DataMember> Public Property EvidenceDsc As String = ""
    <DataMember> Public Property EvidenceDsc_Modified As Boolean = False
    <DataMember> Public Property EvidenceDsc_Read As Boolean = False
    <DataMember> Public Property EvidenceDsc_Reading As Boolean = False

    <DataMember> Public Property Experience As String = ""
    <DataMember> Public Property Experience_Modified As Boolean = False
    <DataMember> Public Property Experience_Read As Boolean = False
    <DataMember> Public Property Experience_Reading As Boolean = False

    <DataMember> Public Property Reason As String = ""
    <DataMember> Public Property Reason_Modified As Boolean = False
    <DataMember> Public Property Reason_Read As Boolean = False
    <DataMember> Public Property Reason_Reading As Boolean = False

    <DataMember> Public Property Contact1ID As Guid? = Nothing
    <DataMember> Public Property Contact2ID As Guid? = Nothing
    <DataMember> Public Property InvoiceLineTransID As Guid? = Nothing
    <DataMember> Public Property ApplicationLineStatus As String = ""
    <DataMember> Public Property Bursary1 As Guid? = Nothing
    <DataMember> Public Property Bursary2 As Guid? = Nothing
    <DataMember> Public Property Bursary1Amt As Decimal = 0
    <DataMember> Public Property Bursary2Amt As Decimal = 0
    ''' <summary>
    ''' PaymentDueBy has no initializer but, being a Date?, still starts as Nothing like the other
    ''' optional dates.
    ''' </summary>
    <DataMember> Public Property PaymentDueBy As Date?
    ''' <summary>
    ''' RequestReason is a nullable Boolean, giving three states (Nothing, True, False), while
    ''' RequestExperience beside it is a plain Boolean with only two. Tests such as If RequestReason
    ''' Then must allow for Nothing.
    ''' </summary>
    <DataMember> Public Property RequestReason As Boolean? = Nothing
    <DataMember> Public Property RequestExperience As Boolean = False
    <DataMember> Public Property OverCapacityOption As Byte = 0
    <DataMember> Public Property IsOverCapacity As Boolean = False
    <DataMember> Public Property EvidenceRequired As Boolean = False
    <DataMember> Public Property OfferInstallments As Boolean = False
    <DataMember> Public Property AskAuditionQuestions As Boolean? = Nothing
    <DataMember> Public Property ApplicantsRequireApproval As Boolean = False

    <DataMember> Public Property FirstName As String = ""
    <DataMember> Public Property LastName As String = ""
    <DataMember> Public Property Email As String = ""
    <DataMember> Public Property Mobile As String = ""
    <DataMember> Public Property Landline As String = ""
    <DataMember> Public Property Gender As String = ""
    <DataMember> Public Property DietaryNeeds As String = ""
    <DataMember> Public Property DietaryNeeds_Modified As Boolean = False
    <DataMember> Public Property DietaryNeeds_Read As Boolean = False
    <DataMember> Public Property DietaryNeeds_Reading As Boolean = False

    <DataMember> Public Property MedicalNotes As String = ""
    <DataMember> Public Property MedicalNotes_Modified As Boolean = False
    <DataMember> Public Property MedicalNotes_Read As Boolean = False
    <DataMember> Public Property MedicalNotes_Reading As Boolean = False

    ' Medical Information
    <DataMember> Public Property MedicalInformationForm As Guid? = Nothing
    <DataMember> Public Property MedicalInformationXML As String = ""
    <DataMember> Public Property MedicalInformationXML_Modified As Boolean = False
    <DataMember> Public Property MedicalInformationXML_Read As Boolean = False
    <DataMember> Public Property MedicalInformationXML_Reading As Boolean = False

    <DataMember> Public Property FreeSchoolMeals As Boolean = False
    <DataMember> Public Property SEN As String = ""
    <DataMember> Public Property LookedAfterChild As Boolean = False
    <DataMember> Public Property DisabilityNote As String = ""
    <DataMember> Public Property DisabilityNote_Modified As Boolean = False
    <DataMember> Public Property DisabilityNote_Read As Boolean = False
    <DataMember> Public Property DisabilityNote_Reading As Boolean = False
    ''' <summary>
    ''' Disabilities are held in eight fixed slots rather than a list, so a ninth needs a new
    ''' property, and code reading them has to check each slot for Nothing separately.
    ''' </summary>
    <DataMember> Public Property Disability1 As Guid? = Nothing
    <DataMember> Public Property Disability2 As Guid? = Nothing
    <DataMember> Public Property Disability3 As Guid? = Nothing
    <DataMember> Public Property Disability4 As Guid? = Nothing
    <DataMember> Public Property Disability5 As Guid? = Nothing
    <DataMember> Public Property Disability6 As Guid? = Nothing
    <DataMember> Public Property Disability7 As Guid? = Nothing
    <DataMember> Public Property Disability8 As Guid? = Nothing
    <DataMember> Public Property SchoolYearOffset As Integer = 0
    <DataMember> Public Property BeenInCare As String = ""
    <DataMember> Public Property TimeInCare As String = ""
    <DataMember> Public Property YoungCarer As Boolean = False

    <DataMember> Public Property NationalityCode As String = ""
    <DataMember> Public Property EthnicGroup As Guid? = Nothing
    <DataMember> Public Property Adult As Boolean = False
    <DataMember> Public Property DOB As Date? = Nothing

    <DataMember> Public Property ContactShareInfoQuestionDate As Date? = Nothing

    <DataMember> Public Property Contact1ShareInfoAllowed As Boolean = False
    <DataMember> Public Property Contact1RelationshipType As Guid? = Nothing
    <DataMember> Public Property Contact1Title As String = ""
    <DataMember> Public Property Contact1FirstName As String = ""
    <DataMember> Public Property Contact1LastName As String = ""
    <DataMember> Public Property Contact1LandLine As String = ""
    <DataMember> Public Property Contact1Mobile As String = ""
    <DataMember> Public Property Contact1Email As String = ""

    <DataMember> Public Property Contact2ShareInfoAllowed As Boolean = False
    <DataMember> Public Property Contact2RelationshipType As Guid? = Nothing
    <DataMember> Public Property Contact2Title As String = ""
    <DataMember> Public Property Contact2FirstName As String = ""
    <DataMember> Public Property Contact2LastName As String = ""
    <DataMember> Public Property Contact2LandLine As String = ""
    <DataMember> Public Property Contact2Mobile As String = ""
    <DataMember> Public Property Contact2Email As String = ""

    <DataMember> Public Property SchoolID As Guid? = Nothing
    <DataMember> Public Property EducationEstablishment As String = ""
    <DataMember> Public Property SchoolStartDate As Date? = Nothing
    <DataMember> Public Property ExamCentre As Guid? = Nothing
    <DataMember> Public Property UnavailableDates As String = ""
    <DataMember> Public Property OfferAccompanist As Boolean = False
    <DataMember> Public Property TeacherGivenPermission As Boolean = False
    <DataMember> Public Property PrerequisiteResult As Boolean = False
    ''' <summary>
    ''' PrerequisiteDate is kept as a String, unlike the Date? fields, so no date parsing or
    ''' validation happens here and any format can be stored.
    ''' </summary>
    <DataMember> Public Property PrerequisiteDate As String = ""
    <DataMember> Public Property ExamBoardGrade As Guid? = Nothing
    <DataMember> Public Property Subject As Guid? = Nothing
    <DataMember> Public Property Notes As String = ""
    <DataMember> Public Property ExamSessionGrade As Guid? = Nothing
    <DataMember> Public Property AccompanistRequired As Boolean = False
    <DataMember> Public Property AccompanistCost As Decimal = 0
    <DataMember> Public Property AccompanistVATValue As Decimal = 0
    <DataMember> Public Property LeadDelegateCost As Decimal = 0
    <DataMember> Public Property LeadDelegateQty As Integer = 0
    <DataMember> Public Property DelegateQty As Integer = 0
    <DataMember> Public Property DelegateType1Qty As Integer = 0
    <DataMember> Public Property DelegateType2Qty As Integer = 0
    <DataMember> Public Property DelegateType3Qty As Integer = 0
    <DataMember> Public Property DelegateType4Qty As Integer = 0

    <DataMember> Public Property HireRequired As Boolean = False

    <DataMember> Public Property CurrentLevel As String = ""

    ''' <summary>
    ''' The list is created with the instance, so AddApplicationLineContactConsent can call Add
    ''' straight away without a null check.
    ''' </summary>
    <DataMember> Public Property ApplicationLineContactConsentModels As New List(Of ApplicationLineContactConsentModel)

    ''' <summary>
    ''' Creates a consent record linked to this line, appends it to
    ''' ApplicationLineContactConsentModels and returns the same object so the caller can fill in
    ''' the rest of its fields. Each call adds one more entry with no check for duplicates, so
    ''' calling it twice gives two records with the same ApplicationLine.
    ''' </summary>
    Public Function AddApplicationLineContactConsent() As ApplicationLineContactConsentModel
        Dim ApplicationLineContactConsent As New ApplicationLineContactConsentModel
        ' Guid is a value type, so the child gets a copy: if ApplicationLine is reassigned later,
        ' records already added keep the old value and must be updated by hand.
        ApplicationLineContactConsent.ApplicationLine = Me.ApplicationLine
        ' The returned object is the one stored in the list, so later changes the caller makes to
        ' it show up in ApplicationLineContactConsentModels.
        Me.ApplicationLineContactConsentModels.Add(ApplicationLineContactConsent)
        Return ApplicationLineContactConsent
    End Function
End Class
