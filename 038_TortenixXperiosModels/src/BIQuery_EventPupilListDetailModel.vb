' A flat record for one row of an event pupil-list detail query. It holds the event and delegate
' booking, the pupil, the paying debtor, fees and discounts, free-text notes, two other contacts,
' school details, and three child lists of consent and school rows. Every property is marked
' DataMember so it goes through data-contract serialization, and the class carries no behaviour
' beyond its property defaults.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class BIQuery_EventPupilListDetailModel
    Inherits BIQueryBaseModel


#Region "Data Properties"

    <DataMember()>
    Public Property EventDelegate As Guid = Guid.NewGuid

    <DataMember()>
    Public Property EventDsc As String = ""

    <DataMember()>
    Public Property EventCode As String = ""

    ''' <summary>
    ''' DelegateStartDate, StartDate, EndDate and ApplicationDateTime each take Now when the object
    ''' is built. An unfilled row therefore shows its creation time rather than a missing date. Each
    ''' initializer calls Now separately, so these values can differ by a few ticks.
    ''' </summary>
    <DataMember()>
    Public Property DelegateStartDate As Date = Now

    <DataMember()>
    Public Property StartDate As Date = Now

    <DataMember()>
    Public Property EndDate As Date = Now

    <DataMember()>
    Public Property ApplicationRef As String = ""

    <DataMember()>
    Public Property ApplicationDateTime As Date = Now

    <DataMember()>
    Public Property LedgerCodeDsc As String = ""

    <DataMember()>
    Public Property LedgerCodeRef As String = ""

    <DataMember()>
    Public Property PupilID As Guid = Guid.Empty

    <DataMember()>
    Public Property FirstName As String = ""

    <DataMember()>
    Public Property LastName As String = ""

    ''' <summary>
    ''' DOB has no default and stays Nothing until set. Unlike the booking dates, it can represent
    ''' an unknown value.
    ''' </summary>
    <DataMember()>
    Public Property DOB As Date?

    <DataMember()>
    Public Property AddressLine1 As String = ""

    <DataMember()>
    Public Property AddressLine2 As String = ""

    <DataMember()>
    Public Property Town As String = ""

    <DataMember()>
    Public Property County As String = ""

    <DataMember()>
    Public Property PostCode As String = ""

    <DataMember()>
    Public Property Email As String = ""

    <DataMember()>
    Public Property LandLine1 As String = ""

    ''' <summary>
    ''' Age is stored as a separate nullable value. Nothing in this class derives it from DOB, so
    ''' the two can disagree.
    ''' </summary>
    <DataMember()>
    Public Property Age As Integer?

    <DataMember()>
    Public Property PupilSchoolYear As Integer?

    ''' <summary>
    ''' This defaults to Nothing rather than "", so callers must check for null here, unlike the
    ''' address and contact strings above.
    ''' </summary>
    <DataMember()>
    Public Property PupilSchoolYearDsc As String = Nothing

    <DataMember()>
    Public Property CourseYearGroupDsc As String = Nothing

    <DataMember()>
    Public Property Debtor As Guid = Guid.Empty

    <DataMember()>
    Public Property DebtorTitle As String = ""

    <DataMember()>
    Public Property DebtorFirstName As String = ""

    <DataMember()>
    Public Property DebtorLastName As String = ""

    <DataMember()>
    Public Property DebtorAddressLine1 As String = ""

    <DataMember()>
    Public Property DebtorAddressLine2 As String = ""

    <DataMember()>
    Public Property DebtorTown As String = ""

    <DataMember()>
    Public Property DebtorCounty As String = ""

    <DataMember()>
    Public Property DebtorPostCode As String = ""

    <DataMember()>
    Public Property DebtorEmail As String = ""

    <DataMember()>
    Public Property DebtorLandLine1 As String = ""

    ''' <summary>
    ''' Fee, DiscountCodeAmt and GoodsValue all start at zero. GoodsValue is not calculated from Fee
    ''' minus DiscountCodeAmt anywhere in this class.
    ''' </summary>
    <DataMember()>
    Public Property Fee As Decimal = 0

    <DataMember()>
    Public Property DiscountCodeAmt As Decimal = 0


    <DataMember()>
    Public Property GoodsValue As Decimal = 0

    ''' <summary>
    ''' The XML is kept as a raw string and is never parsed or checked by this class.
    ''' </summary>
    <DataMember()>
    Public Property AdditionalInformationXML As String = ""
    ''' <summary>
    ''' AdditionalInformationXML, DisabilityNote, MedicalNotes, Reason and Experience each have a
    ''' Modified, Read and Reading flag set. All of these flags start False, and nothing in this
    ''' class changes them, so whatever code loads or edits the text must keep them in step.
    ''' </summary>
    <DataMember()>
    Public Property AdditionalInformationXML_Modified As Boolean = False
    <DataMember()>
    Public Property AdditionalInformationXML_Read As Boolean = False
    <DataMember()>
    Public Property AdditionalInformationXML_Reading As Boolean = False

    <DataMember()>
    Public Property DisabilityNote As String = ""
    <DataMember()>
    Public Property DisabilityNote_Modified As Boolean = False
    <DataMember()>
    Public Property DisabilityNote_Read As Boolean = False
    <DataMember()>
    Public Property DisabilityNote_Reading As Boolean = False

    ''' <summary>
    ''' Exactly eight fixed disability description slots, numbered 1 to 8, each defaulting to
    ''' Nothing. A ninth description has no place to go without adding a property.
    ''' </summary>
    <DataMember()>
    Public Property DisabilityDsc1 As String = Nothing

    <DataMember()>
    Public Property DisabilityDsc2 As String = Nothing

    <DataMember()>
    Public Property DisabilityDsc3 As String = Nothing

    <DataMember()>
    Public Property DisabilityDsc4 As String = Nothing

    <DataMember()>
    Public Property DisabilityDsc5 As String = Nothing

    <DataMember()>
    Public Property DisabilityDsc6 As String = Nothing

    <DataMember()>
    Public Property DisabilityDsc7 As String = Nothing

    <DataMember()>
    Public Property DisabilityDsc8 As String = Nothing


    <DataMember()>
    Public Property MedicalNotes As String = ""
    <DataMember()>
    Public Property MedicalNotes_Modified As Boolean = False
    <DataMember()>
    Public Property MedicalNotes_Read As Boolean = False
    <DataMember()>
    Public Property MedicalNotes_Reading As Boolean = False


    ''' <summary>
    ''' OtherContact1 and OtherContact2 use the same seven fields, all defaulting to Nothing. Any
    ''' new contact field needs adding to both sets.
    ''' </summary>
    <DataMember()>
    Public Property OtherContact1Title As String = Nothing

    <DataMember()>
    Public Property OtherContact1FirstName As String = Nothing

    <DataMember()>
    Public Property OtherContact1LastName As String = Nothing

    <DataMember()>
    Public Property OtherContact1LandLine As String = Nothing

    <DataMember()>
    Public Property OtherContact1Mobile As String = Nothing

    <DataMember()>
    Public Property OtherContact1Email As String = Nothing

    <DataMember()>
    Public Property OtherContact1RelationshipTypeDsc As String = Nothing

    <DataMember()>
    Public Property OtherContact2Title As String = Nothing

    <DataMember()>
    Public Property OtherContact2FirstName As String = Nothing

    <DataMember()>
    Public Property OtherContact2LastName As String = Nothing

    <DataMember()>
    Public Property OtherContact2LandLine As String = Nothing

    <DataMember()>
    Public Property OtherContact2Mobile As String = Nothing

    <DataMember()>
    Public Property OtherContact2Email As String = Nothing

    <DataMember()>
    Public Property OtherContact2RelationshipTypeDsc As String = Nothing

    <DataMember()>
    Public Property DiscountCodeDsc As String = Nothing

    <DataMember()>
    Public Property Reason As String = ""
    <DataMember()>
    Public Property Reason_Modified As Boolean = False
    <DataMember()>
    Public Property Reason_Read As Boolean = False
    <DataMember()>
    Public Property Reason_Reading As Boolean = False

    <DataMember()>
    Public Property Experience As String = ""
    <DataMember()>
    Public Property Experience_Modified As Boolean = False
    <DataMember()>
    Public Property Experience_Read As Boolean = False
    <DataMember()>
    Public Property Experience_Reading As Boolean = False


    ''' <summary>
    ''' SchoolID is a nullable Guid, so a pupil with no school shows Nothing here. This differs from
    ''' PupilID, which uses Guid.Empty for that case.
    ''' </summary>
    <DataMember()>
    Public Property SchoolID As Guid? = Nothing

    <DataMember()>
    Public Property SchoolName As String = Nothing

    <DataMember()>
    Public Property SchoolStartDate As Date? = Nothing

    <DataMember()>
    Public Property LocalAuthorityDsc As String = Nothing

    <DataMember()>
    Public Property StatusDsc As String = Nothing


#End Region

#Region " Child Schemas "

    ''' <summary>
    ''' Each child list is created with New, so code that builds the model itself can add rows
    ''' without a null check. The three lists are independent of one another and are not tied to
    ''' PupilID or Debtor by this class.
    ''' </summary>
    <DataMember()>
    Public Property BIQuery_EventPupilListDetail_PupilConsent_ModelList As New List(Of BIQuery_EventPupilListDetail_PupilConsent_Model)

    <DataMember()>
    Public Property BIQuery_EventPupilListDetail_DebtorConsent_ModelList As New List(Of BIQuery_EventPupilListDetail_DebtorConsent_Model)

    <DataMember()>
    Public Property BIQuery_EventPupilListDetail_PupilSchool_ModelList As New List(Of BIQuery_EventPupilListDetail_PupilSchool_Model)

#End Region

End Class
