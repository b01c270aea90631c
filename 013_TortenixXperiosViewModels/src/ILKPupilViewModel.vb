' Declares the read contract for a pupil view built around an LKPupilModel. The model property is
' the only member settable through the interface, and every other member is a read-only property.
' Nothing here fixes how an implementer derives those values from the model, so consumers can rely
' only on the declared names and types. Many members are nullable Guid or DateTime values, and
' callers must check HasValue before using them.
Imports System
Imports Tortenix.Xperios.Models

Public Interface ILKPupilViewModel
    Inherits ILKBaseViewModel

    Property LKPupilModel As LKPupilModel

    ''' <summary>
    ''' A plain Integer, so it always holds a number, unlike the nullable identifiers declared
    ''' further down.
    ''' </summary>
    ReadOnly Property PupilNo As Integer
    ReadOnly Property LastName As String
    ReadOnly Property DietaryNeeds As String
    ReadOnly Property MedicalNotes As String
    ''' <summary>
    ''' Returned as a raw string, and the interface does no XML parsing or checking, so any parsing
    ''' is left to the reader.
    ''' </summary>
    ReadOnly Property MedicalInformationXML As String
    ReadOnly Property UPID As String
    ReadOnly Property SEND As Boolean
    ReadOnly Property LookedAfterChild As Boolean
    ReadOnly Property Adult As Boolean
    ReadOnly Property DisabilityNote As String
    ''' <summary>
    ''' Disability1 to Disability8 are eight fixed nullable slots, and any slot can be Nothing.
    ''' Adding a ninth means changing this interface and every class that implements it.
    ''' </summary>
    ReadOnly Property Disability1 As Guid?
    ReadOnly Property Disability2 As Guid?
    ReadOnly Property Disability3 As Guid?
    ReadOnly Property Disability4 As Guid?
    ReadOnly Property Disability5 As Guid?
    ReadOnly Property Disability6 As Guid?
    ReadOnly Property Disability7 As Guid?
    ReadOnly Property Disability8 As Guid?
    ''' <summary>
    ''' A signed Integer, so negative offsets can be represented, and the interface puts no range on
    ''' the value.
    ''' </summary>
    ReadOnly Property SchoolYearOffset As Integer
    ReadOnly Property BeenInCare As String
    ReadOnly Property TimeInCare As String
    ReadOnly Property YoungCarer As Boolean
    ''' <summary>
    ''' Contact1ID and Contact2ID share their number with the RelationshipType and ShareInfoAllowed
    ''' properties below. Both IDs are nullable, so a pupil may have neither contact.
    ''' </summary>
    ReadOnly Property Contact1ID As Guid?
    ReadOnly Property Contact2ID As Guid?
    ReadOnly Property Contact1RelationshipType As Guid?
    ReadOnly Property Contact2RelationshipType As Guid?
    ReadOnly Property EducationEstablishment As String
    ''' <summary>
    ''' One nullable date sits beside two non-nullable share-info Booleans, so a flag can read False
    ''' while this date is empty.
    ''' </summary>
    ReadOnly Property ContactShareInfoQuestionDate As DateTime?
    ReadOnly Property Contact1ShareInfoAllowed As Boolean
    ReadOnly Property Contact2ShareInfoAllowed As Boolean
    ReadOnly Property NationalityCode As String
    ReadOnly Property EthnicGroup As Guid?
    ''' <summary>
    ''' Nullable, so any age-based logic must cope with a pupil who has no date of birth.
    ''' </summary>
    ReadOnly Property DOB As DateTime?
    ReadOnly Property Gender As Guid?
    ReadOnly Property FirstName As String
    ReadOnly Property AddressLine1 As String
    ReadOnly Property AddressLine2 As String
    ReadOnly Property Town As String
    ReadOnly Property County As String
    ReadOnly Property PostCode As String
    ReadOnly Property CountryCode As String
    ReadOnly Property Email As String
    ReadOnly Property Mobile1 As String
    ReadOnly Property LandLine1 As String
    ReadOnly Property ZendevioContactID As Guid?
    ReadOnly Property BlockAllCommunication As Boolean
    ReadOnly Property Contact2IncludeInCorrespondence As Boolean
    ReadOnly Property MatureStudent As Boolean
    ReadOnly Property Pronouns As String
    ReadOnly Property GenderSelfIdentify As String
    ReadOnly Property EthnicitySelfIdentify As String
    ReadOnly Property FSM As Boolean
    ReadOnly Property PupilPremium As Boolean
    ''' <summary>
    ''' ConsentDate1 to ConsentDate6 are six nullable slots that share numbers with the six
    ''' ConsentGiven flags below. A flag can be False whether or not its date is set.
    ''' </summary>
    ReadOnly Property ConsentDate1 As DateTime?
    ReadOnly Property ConsentDate2 As DateTime?
    ReadOnly Property ConsentDate3 As DateTime?
    ReadOnly Property ConsentDate4 As DateTime?
    ReadOnly Property ConsentDate5 As DateTime?
    ReadOnly Property ConsentDate6 As DateTime?
    ''' <summary>
    ''' These are Booleans, which cannot be Nothing, so through this interface an unanswered consent
    ''' reads the same as False.
    ''' </summary>
    ReadOnly Property ConsentGiven1 As Boolean
    ReadOnly Property ConsentGiven2 As Boolean
    ReadOnly Property ConsentGiven3 As Boolean
    ReadOnly Property ConsentGiven4 As Boolean
    ReadOnly Property ConsentGiven5 As Boolean
    ReadOnly Property ConsentGiven6 As Boolean
    ReadOnly Property DoctorsName As String
    ReadOnly Property DoctorsSurgery As String
    ReadOnly Property DoctorsAddress As String
    ReadOnly Property DoctorsTelNo As String
    ''' <summary>
    ''' Nullable, so Nothing means no date is held.
    ''' </summary>
    ReadOnly Property AssistedPurchaseDate As DateTime?

End Interface
