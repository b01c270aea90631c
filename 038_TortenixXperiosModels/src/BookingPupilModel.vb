Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
''' <summary>
''' The Pupil booking model class, to store Booking Layout data about pupils
''' </summary>
''' <remarks>
''' A "pupil" may be anyone booking on to a trip - not just actual school pupils
''' </remarks>
Public Class BookingPupilModel
    Inherits ListBaseModel

#Region "Properties"

    ''' <summary>
    ''' Unique identifier for this record
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property BookingPupil As Guid = Guid.NewGuid

    ''' <summary>
    ''' The booking ID - each booking may have one or many pupil records
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property BookingID As Guid = Guid.Empty


    ''' <summary>
    ''' The pupil ID
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property PupilID As Guid? = Nothing

    ''' <summary>Link to Contact record</summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property Contact1ID As Guid? = Nothing

    ''' <summary>
    ''' Nothing means no second linked contact. The Contact2 name, phone and email fields further
    ''' down are kept separately from this link.
    ''' </summary>
    <DataMember>
    Public Property Contact2ID As Guid? = Nothing

    ''' <summary>
    ''' These empty-string defaults apply only when the object is built in code. The data contract
    ''' serialiser creates instances without running the constructor, so members absent from the
    ''' incoming data stay Nothing.
    ''' </summary>
    <DataMember>
    Public Property FirstName As String = ""
    <DataMember>
    Public Property LastName As String = ""
    <DataMember>
    Public Property Email As String = ""
    <DataMember>
    Public Property Mobile As String = ""
    <DataMember>
    Public Property Landline As String = ""
    <DataMember>
    Public Property DietaryNeeds As String = ""
    <DataMember>
    Public Property MedicalNotes As String = ""



    ''' <summary>
    ''' The uploaded MeidcalInformation Form file (GUID ID of record)
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property MedicalInformationForm As Guid? = Nothing


    ''' <summary>
    ''' The xml file with medical information data
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property MedicalInformationXML As String = ""


    ''' <summary>
    ''' Boolean: Does the pupil have special educational needs?
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property SEND As Boolean = False

    ''' <summary>
    ''' Boolean: Was the pupil looked after (provided some residential care)
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property LookedAfterChild As Boolean = False


    ''' <summary>
    ''' Free text field on the pupils disability
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property DisabilityNote As String = ""

    ''' <summary>
    ''' There are eight fixed slots. Unused slots stay Nothing, and nothing here enforces their
    ''' order or prevents the same ID appearing in two slots. Each member name is its serialised
    ''' name, so renaming a slot changes the exchanged data.
    ''' </summary>
    <DataMember>
    Public Property Disability1 As Guid? = Nothing
    <DataMember>
    Public Property Disability2 As Guid? = Nothing
    <DataMember>
    Public Property Disability3 As Guid? = Nothing
    <DataMember>
    Public Property Disability4 As Guid? = Nothing
    <DataMember>
    Public Property Disability5 As Guid? = Nothing
    <DataMember>
    Public Property Disability6 As Guid? = Nothing
    <DataMember>
    Public Property Disability7 As Guid? = Nothing
    <DataMember>
    Public Property Disability8 As Guid? = Nothing

    ''' <summary>
    ''' An Integer: Year of school student is in (combine with year number for projected school year at time of booking)
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property SchoolYearOffset As Integer = 0

    ''' <summary>
    ''' BeenInCare and TimeInCare are free text, separate from the LookedAfterChild flag. Nothing
    ''' here keeps the three consistent.
    ''' </summary>
    <DataMember>
    Public Property BeenInCare As String = ""

    <DataMember>
    Public Property TimeInCare As String = ""

    <DataMember>
    Public Property YoungCarer As Boolean = False

    <DataMember>
    Public Property NationalityCode As String = ""


    ''' <summary>
    ''' is to do with the ethnic group
    ''' </summary>
    <DataMember>
    Public Property EthnicGroup As Guid? = Nothing


    ''' <summary>
    ''' This holds the self-identified text alongside EthnicGroup, in the same way
    ''' GenderSelfIdentify sits with Gender. Nothing here ties it to a particular group value.
    ''' </summary>
    <DataMember>
    Public Property EthnicitySelfIdentify As String = ""

    ''' <summary>
    ''' The guid of the gender of the student
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property Gender As Guid? = Nothing


    ''' <summary>
    ''' When a gender is selected as "Self" identify - this stores the text
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property GenderSelfIdentify As String = ""


    ''' <summary>
    ''' Boolean: Is the pupil sharing contact info (points to verson on contact 1 booking page)
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property ShareContactInfo As Boolean = False

    ''' <summary>
    ''' Pronouns is free text with no link to Gender.
    ''' </summary>
    <DataMember>
    Public Property Pronouns As String = ""

    ''' <summary>
    ''' Boolean: The pupil is under 16 - this is the opposite of "Adult" so just a convenience property here
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property BookerIsJnrPupil As Boolean = False

    ''' <summary>
    ''' Boolean: Is the pupil elgible for free school meals (FSM)
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property FSM As Boolean = False

    ''' <summary>
    ''' Boolean: Is the pupil an adult (over 16)
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property Adult As Boolean = False


    ''' <summary>
    ''' Date: Date of birth
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property DOB As Date? = Nothing

    ''' <summary>
    ''' Date: Date of the "Can we share contact info" question (auditing)
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property ContactShareInfoQuestionDate As Date? = Nothing

    ''' <summary>
    ''' Boolean: The pupil allows contact info to be shared for parent 1
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property Contact1ShareInfoAllowed As Boolean = False


    ''' <summary>
    ''' The ID of the contact to user relationship
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property Contact1RelationshipType As Guid? = Nothing

    ''' <summary>
    ''' Contact 1 (e.g. parent) title
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property Contact1Title As String = ""

    ''' <summary>
    ''' Contact 1 (e.g. parent) First name
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property Contact1FirstName As String = ""

    ''' <summary>
    ''' Contact 1 (e.g. parent) Last name
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property Contact1LastName As String = ""
    ''' <summary>
    ''' These are contact 1's own details. They are separate from the pupil's Email, Mobile and
    ''' Landline, and this class never copies between them.
    ''' </summary>
    <DataMember>
    Public Property Contact1LandLine As String = ""
    <DataMember>
    Public Property Contact1Mobile As String = ""
    <DataMember>
    Public Property Contact1Email As String = ""

    ''' <summary>
    ''' Boolean: the pupil share contact info (for second parent?)
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property Contact2ShareInfoAllowed As Boolean = False

    ''' <summary>
    ''' This is Nothing until a relationship is chosen, matching Contact1RelationshipType.
    ''' </summary>
    <DataMember>
    Public Property Contact2RelationshipType As Guid? = Nothing

    <DataMember>
    Public Property Contact2Title As String = ""
    <DataMember>
    Public Property Contact2FirstName As String = ""
    <DataMember>
    Public Property Contact2LastName As String = ""
    <DataMember>
    Public Property Contact2LandLine As String = ""
    <DataMember>
    Public Property Contact2Mobile As String = ""
    <DataMember>
    Public Property Contact2Email As String = ""
    ''' <summary>
    ''' This defaults to False, so the second contact is left out of correspondence unless it is set
    ''' explicitly.
    ''' </summary>
    <DataMember>
    Public Property Contact2IncludeInCorrespondence As Boolean = False

    ''' <summary>
    ''' SchoolID and the free-text EducationEstablishment are independent. Either, both or neither
    ''' may be set.
    ''' </summary>
    <DataMember>
    Public Property SchoolID As Guid? = Nothing
    <DataMember>
    Public Property EducationEstablishment As String = ""

    ''' <summary>
    ''' The start date at the current school
    ''' </summary>
    ''' <remarks></remarks>
    <DataMember>
    Public Property SchoolStartDate As Date? = Nothing
    ''' <summary>
    ''' The doctor details are free text and empty by default.
    ''' </summary>
    <DataMember>
    Public Property DoctorsName As String = ""
    <DataMember>
    Public Property DoctorsSurgery As String = ""
    <DataMember>
    Public Property DoctorsAddress As String = ""
    <DataMember>
    Public Property DoctorsTelNo As String = ""

    ''' <summary>
    ''' PupilPremium defaults to False and is not derived from FSM.
    ''' </summary>
    <DataMember>
    Public Property PupilPremium As Boolean = False

#End Region


End Class
