' Holds one pupil row as plain data: identity, personal and contact details, care and support
' flags, disability and consent slots, doctor details and several dates. Each value sits in a
' private field behind a property marked DataMember. Every setter only stores its value and every
' getter only returns it, so the class keeps no rule between fields and does no validation;
' callers own consistency. The ILKRowBaseModel members at the end tie it in: Archive is a plain
' auto-property, and ID forwards to PupilID, so code that handles rows through that interface sees
' the same key as PupilID.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.Guid
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Pupil model with a guid primary key
''' </summary>
Public Class LKPupilModel
    Inherits BaseModel
    Implements ILKRowBaseModel
    ''' <summary>
    ''' PupilID is the key that ID hands to interface callers. Until a caller sets it, it keeps the
    ''' default Guid value, so new instances all share that key until one is assigned.
    ''' </summary>
    Private _PupilID As Guid
    ''' <summary>
    ''' Integer with no range check. It is 0 until assigned, and negative or repeated numbers are
    ''' accepted as given.
    ''' </summary>
    Private _PupilNo As Integer
    Private _LastName As String
    Private _DietaryNeeds As String
    Private _MedicalNotes As String
    ''' <summary>
    ''' Stored as raw text. Nothing in this class parses it or checks that it is well-formed XML, so
    ''' a malformed string survives until whatever reads it.
    ''' </summary>
    Private _MedicalInformationXML As String
    Private _UPID As String
    ''' <summary>
    ''' Boolean flags like this start False on construction, so an unset flag reads the same as an
    ''' explicit No.
    ''' </summary>
    Private _SEND As Boolean
    Private _LookedAfterChild As Boolean
    Private _Adult As Boolean
    Private _DisabilityNote As String
    ''' <summary>
    ''' Eight nullable Guid slots numbered 1 to 8, each independent of the others. Gaps, such as
    ''' slot 2 set while slot 1 is empty, are allowed, and so is the same Guid in two slots. An
    ''' unset slot has HasValue False rather than holding a Guid.
    ''' </summary>
    Private _Disability1 As Nullable(Of Guid)
    Private _Disability2 As Nullable(Of Guid)
    Private _Disability3 As Nullable(Of Guid)
    Private _Disability4 As Nullable(Of Guid)
    Private _Disability5 As Nullable(Of Guid)
    Private _Disability6 As Nullable(Of Guid)
    Private _Disability7 As Nullable(Of Guid)
    Private _Disability8 As Nullable(Of Guid)
    ''' <summary>
    ''' Integer offset with no bounds check. It defaults to 0, and negative values are stored as
    ''' given.
    ''' </summary>
    Private _SchoolYearOffset As Integer
    ''' <summary>
    ''' BeenInCare and TimeInCare are free strings, not Boolean or numeric, so no parsing or range
    ''' rule applies to them here.
    ''' </summary>
    Private _BeenInCare As String
    Private _TimeInCare As String
    Private _YoungCarer As Boolean
    ''' <summary>
    ''' Contact fields come in parallel pairs by number: Contact1ID goes with
    ''' Contact1RelationshipType and Contact1ShareInfoAllowed, and Contact2 follows the same
    ''' pattern. Nothing here enforces that a relationship type or share flag is set only when the
    ''' matching ID has a value.
    ''' </summary>
    Private _Contact1ID As Nullable(Of Guid)
    Private _Contact2ID As Nullable(Of Guid)
    Private _Contact1RelationshipType As Nullable(Of Guid)
    Private _Contact2RelationshipType As Nullable(Of Guid)
    Private _EducationEstablishment As String
    ''' <summary>
    ''' Declared as Nullable(Of DateTime) while the other dates use Nullable(Of Date). In Visual
    ''' Basic these are the same type, so values pass between them without conversion.
    ''' </summary>
    Private _ContactShareInfoQuestionDate As Nullable(Of DateTime)
    Private _Contact1ShareInfoAllowed As Boolean
    Private _Contact2ShareInfoAllowed As Boolean
    Private _NationalityCode As String
    Private _EthnicGroup As Nullable(Of Guid)
    ''' <summary>
    ''' Reading DOB.Value when no date was set throws InvalidOperationException. Check HasValue
    ''' first, or use GetValueOrDefault, which returns the default Date instead.
    ''' </summary>
    Private _DOB As Nullable(Of Date)
    Private _Gender As Nullable(Of Guid)
    Private _FirstName As String
    ''' <summary>
    ''' Address and phone fields are separate free strings with no format check. A postcode or email
    ''' is stored exactly as given, including Nothing.
    ''' </summary>
    Private _AddressLine1 As String
    Private _AddressLine2 As String
    Private _Town As String
    Private _County As String
    Private _PostCode As String
    Private _CountryCode As String
    Private _Email As String
    Private _Mobile1 As String
    Private _LandLine1 As String
    Private _ZendevioContactID As Nullable(Of Guid)
    ''' <summary>
    ''' This flag is only stored. Nothing in this class stops other contact fields from being set or
    ''' read while it is True.
    ''' </summary>
    Private _BlockAllCommunication As Boolean
    ''' <summary>
    ''' A correspondence flag exists for contact 2 only; contact 1 has no matching field in this
    ''' class.
    ''' </summary>
    Private _Contact2IncludeInCorrespondence As Boolean
    Private _MatureStudent As Boolean
    Private _Pronouns As String
    Private _GenderSelfIdentify As String
    Private _EthnicitySelfIdentify As String
    Private _FSM As Boolean
    Private _PupilPremium As Boolean

    ''' <summary>
    ''' Consent is held as six numbered pairs: ConsentDate1 goes with ConsentGiven1, and so on up to
    ''' 6. The date is nullable and the flag defaults to False. A pair can therefore show a date
    ''' with consent False, or consent True with no date, because no rule links them here.
    ''' </summary>
    Private _ConsentDate1 As Nullable(Of Date)
    Private _ConsentDate2 As Nullable(Of Date)
    Private _ConsentDate3 As Nullable(Of Date)
    Private _ConsentDate4 As Nullable(Of Date)
    Private _ConsentDate5 As Nullable(Of Date)
    Private _ConsentDate6 As Nullable(Of Date)
    Private _ConsentGiven1 As Boolean
    Private _ConsentGiven2 As Boolean
    Private _ConsentGiven3 As Boolean
    Private _ConsentGiven4 As Boolean
    Private _ConsentGiven5 As Boolean
    Private _ConsentGiven6 As Boolean

    ''' <summary>
    ''' Doctor details are four free strings, kept separate from the medical notes and medical XML
    ''' above.
    ''' </summary>
    Private _DoctorsName As String
    Private _DoctorsSurgery As String
    Private _DoctorsAddress As String
    Private _DoctorsTelNo As String

    ''' <summary>
    ''' Nullable; HasValue is False until a caller assigns a date.
    ''' </summary>
    Private _AssistedPurchaseDate As Nullable(Of Date)

    ''' <summary>
    ''' The setter replaces the key outright. Because ID reads PupilID on every access, changing
    ''' PupilID also changes what ID returns, with no other step needed.
    ''' </summary>
    <DataMember> Public Property PupilID() As Guid
        Get
            Return _PupilID
        End Get
        Set(ByVal value As Guid)
            _PupilID = value
        End Set
    End Property

    <DataMember> Public Property PupilNo() As Integer
        Get
            Return _PupilNo
        End Get
        Set(ByVal value As Integer)
            _PupilNo = value
        End Set
    End Property

    <DataMember> Public Property LastName() As String
        Get
            Return _LastName
        End Get
        Set(ByVal value As String)
            _LastName = value
        End Set
    End Property

    <DataMember> Public Property DietaryNeeds() As String
        Get
            Return _DietaryNeeds
        End Get
        Set(ByVal value As String)
            _DietaryNeeds = value
        End Set
    End Property

    <DataMember> Public Property MedicalNotes() As String
        Get
            Return _MedicalNotes
        End Get
        Set(ByVal value As String)
            _MedicalNotes = value
        End Set
    End Property

    <DataMember> Public Property MedicalInformationXML() As String
        Get
            Return _MedicalInformationXML
        End Get
        Set(ByVal value As String)
            _MedicalInformationXML = value
        End Set
    End Property

    <DataMember> Public Property UPID() As String
        Get
            Return _UPID
        End Get
        Set(ByVal value As String)
            _UPID = value
        End Set
    End Property

    <DataMember> Public Property SEND() As Boolean
        Get
            Return _SEND
        End Get
        Set(ByVal value As Boolean)
            _SEND = value
        End Set
    End Property

    <DataMember> Public Property LookedAfterChild() As Boolean
        Get
            Return _LookedAfterChild
        End Get
        Set(ByVal value As Boolean)
            _LookedAfterChild = value
        End Set
    End Property

    <DataMember> Public Property Adult() As Boolean
        Get
            Return _Adult
        End Get
        Set(ByVal value As Boolean)
            _Adult = value
        End Set
    End Property

    <DataMember> Public Property DisabilityNote() As String
        Get
            Return _DisabilityNote
        End Get
        Set(ByVal value As String)
            _DisabilityNote = value
        End Set
    End Property

    ''' <summary>
    ''' Setting Disability1 to Nothing clears only that slot (HasValue becomes False). Disability2
    ''' to Disability8 are untouched, so slots are never compacted or reordered.
    ''' </summary>
    <DataMember> Public Property Disability1() As Nullable(Of Guid)
        Get
            Return _Disability1
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Disability1 = value
        End Set
    End Property

    <DataMember> Public Property Disability2() As Nullable(Of Guid)
        Get
            Return _Disability2
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Disability2 = value
        End Set
    End Property

    <DataMember> Public Property Disability3() As Nullable(Of Guid)
        Get
            Return _Disability3
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Disability3 = value
        End Set
    End Property

    <DataMember> Public Property Disability4() As Nullable(Of Guid)
        Get
            Return _Disability4
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Disability4 = value
        End Set
    End Property

    <DataMember> Public Property Disability5() As Nullable(Of Guid)
        Get
            Return _Disability5
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Disability5 = value
        End Set
    End Property

    <DataMember> Public Property Disability6() As Nullable(Of Guid)
        Get
            Return _Disability6
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Disability6 = value
        End Set
    End Property

    <DataMember> Public Property Disability7() As Nullable(Of Guid)
        Get
            Return _Disability7
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Disability7 = value
        End Set
    End Property

    <DataMember> Public Property Disability8() As Nullable(Of Guid)
        Get
            Return _Disability8
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Disability8 = value
        End Set
    End Property

    <DataMember> Public Property SchoolYearOffset() As Integer
        Get
            Return _SchoolYearOffset
        End Get
        Set(ByVal value As Integer)
            _SchoolYearOffset = value
        End Set
    End Property

    <DataMember> Public Property BeenInCare() As String
        Get
            Return _BeenInCare
        End Get
        Set(ByVal value As String)
            _BeenInCare = value
        End Set
    End Property

    <DataMember> Public Property TimeInCare() As String
        Get
            Return _TimeInCare
        End Get
        Set(ByVal value As String)
            _TimeInCare = value
        End Set
    End Property

    <DataMember> Public Property YoungCarer() As Boolean
        Get
            Return _YoungCarer
        End Get
        Set(ByVal value As Boolean)
            _YoungCarer = value
        End Set
    End Property

    ''' <summary>
    ''' Setting Contact1ID to Nothing leaves Contact1RelationshipType and Contact1ShareInfoAllowed
    ''' as they were. To clear a contact completely, a caller must clear each paired field.
    ''' </summary>
    <DataMember> Public Property Contact1ID() As Nullable(Of Guid)
        Get
            Return _Contact1ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Contact1ID = value
        End Set
    End Property

    <DataMember> Public Property Contact2ID() As Nullable(Of Guid)
        Get
            Return _Contact2ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Contact2ID = value
        End Set
    End Property

    <DataMember> Public Property Contact1RelationshipType() As Nullable(Of Guid)
        Get
            Return _Contact1RelationshipType
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Contact1RelationshipType = value
        End Set
    End Property

    <DataMember> Public Property Contact2RelationshipType() As Nullable(Of Guid)
        Get
            Return _Contact2RelationshipType
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Contact2RelationshipType = value
        End Set
    End Property

    <DataMember> Public Property EducationEstablishment() As String
        Get
            Return _EducationEstablishment
        End Get
        Set(ByVal value As String)
            _EducationEstablishment = value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any DateTime value, with no check against other fields.
    ''' </summary>
    <DataMember> Public Property ContactShareInfoQuestionDate() As Nullable(Of DateTime)
        Get
            Return _ContactShareInfoQuestionDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _ContactShareInfoQuestionDate = value
        End Set
    End Property

    <DataMember> Public Property Contact1ShareInfoAllowed() As Boolean
        Get
            Return _Contact1ShareInfoAllowed
        End Get
        Set(ByVal value As Boolean)
            _Contact1ShareInfoAllowed = value
        End Set
    End Property

    <DataMember> Public Property Contact2ShareInfoAllowed() As Boolean
        Get
            Return _Contact2ShareInfoAllowed
        End Get
        Set(ByVal value As Boolean)
            _Contact2ShareInfoAllowed = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as free text with no check of length, case or membership in any code list;
    ''' CountryCode below is handled the same way.
    ''' </summary>
    <DataMember> Public Property NationalityCode() As String
        Get
            Return _NationalityCode
        End Get
        Set(ByVal value As String)
            _NationalityCode = value
        End Set
    End Property

    <DataMember> Public Property EthnicGroup() As Nullable(Of Guid)
        Get
            Return _EthnicGroup
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _EthnicGroup = value
        End Set
    End Property

    ''' <summary>
    ''' With Option Strict On, assigning a String here does not compile, so a caller must first
    ''' parse text to a Date.
    ''' </summary>
    <DataMember> Public Property DOB() As Nullable(Of Date)
        Get
            Return _DOB
        End Get
        Set(ByVal value As Nullable(Of Date))
            _DOB = value
        End Set
    End Property

    <DataMember> Public Property Gender() As Nullable(Of Guid)
        Get
            Return _Gender
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Gender = value
        End Set
    End Property

    <DataMember> Public Property FirstName() As String
        Get
            Return _FirstName
        End Get
        Set(ByVal value As String)
            _FirstName = value
        End Set
    End Property

    <DataMember> Public Property AddressLine1() As String
        Get
            Return _AddressLine1
        End Get
        Set(ByVal value As String)
            _AddressLine1 = value
        End Set
    End Property

    <DataMember> Public Property AddressLine2() As String
        Get
            Return _AddressLine2
        End Get
        Set(ByVal value As String)
            _AddressLine2 = value
        End Set
    End Property

    <DataMember> Public Property Town() As String
        Get
            Return _Town
        End Get
        Set(ByVal value As String)
            _Town = value
        End Set
    End Property

    <DataMember> Public Property County() As String
        Get
            Return _County
        End Get
        Set(ByVal value As String)
            _County = value
        End Set
    End Property

    <DataMember> Public Property PostCode() As String
        Get
            Return _PostCode
        End Get
        Set(ByVal value As String)
            _PostCode = value
        End Set
    End Property

    <DataMember> Public Property CountryCode() As String
        Get
            Return _CountryCode
        End Get
        Set(ByVal value As String)
            _CountryCode = value
        End Set
    End Property

    <DataMember> Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(ByVal value As String)
            _Email = value
        End Set
    End Property

    <DataMember> Public Property Mobile1() As String
        Get
            Return _Mobile1
        End Get
        Set(ByVal value As String)
            _Mobile1 = value
        End Set
    End Property

    <DataMember> Public Property LandLine1() As String
        Get
            Return _LandLine1
        End Get
        Set(ByVal value As String)
            _LandLine1 = value
        End Set
    End Property

    <DataMember> Public Property ZendevioContactID() As Nullable(Of Guid)
        Get
            Return _ZendevioContactID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _ZendevioContactID = value
        End Set
    End Property

    <DataMember> Public Property BlockAllCommunication() As Boolean
        Get
            Return _BlockAllCommunication
        End Get
        Set(ByVal value As Boolean)
            _BlockAllCommunication = value
        End Set
    End Property

    <DataMember> Public Property Contact2IncludeInCorrespondence() As Boolean
        Get
            Return _Contact2IncludeInCorrespondence
        End Get
        Set(ByVal value As Boolean)
            _Contact2IncludeInCorrespondence = value
        End Set
    End Property

    <DataMember> Public Property MatureStudent() As Boolean
        Get
            Return _MatureStudent
        End Get
        Set(ByVal value As Boolean)
            _MatureStudent = value
        End Set
    End Property

    <DataMember> Public Property Pronouns() As String
        Get
            Return _Pronouns
        End Get
        Set(ByVal value As String)
            _Pronouns = value
        End Set
    End Property

    ''' <summary>
    ''' Free-text self-description is kept apart from the Gender Guid. Setting one never changes the
    ''' other, so the two can disagree.
    ''' </summary>
    <DataMember> Public Property GenderSelfIdentify() As String
        Get
            Return _GenderSelfIdentify
        End Get
        Set(ByVal value As String)
            _GenderSelfIdentify = value
        End Set
    End Property

    ''' <summary>
    ''' Likewise independent of EthnicGroup; either one can be filled without the other.
    ''' </summary>
    <DataMember> Public Property EthnicitySelfIdentify() As String
        Get
            Return _EthnicitySelfIdentify
        End Get
        Set(ByVal value As String)
            _EthnicitySelfIdentify = value
        End Set
    End Property

    <DataMember> Public Property FSM() As Boolean
        Get
            Return _FSM
        End Get
        Set(ByVal value As Boolean)
            _FSM = value
        End Set
    End Property

    <DataMember> Public Property PupilPremium() As Boolean
        Get
            Return _PupilPremium
        End Get
        Set(ByVal value As Boolean)
            _PupilPremium = value
        End Set
    End Property

    ''' <summary>
    ''' Setting ConsentDate1 does not change ConsentGiven1, so a caller recording consent must set
    ''' both members of the pair.
    ''' </summary>
    <DataMember> Public Property ConsentDate1() As Nullable(Of Date)
        Get
            Return _ConsentDate1
        End Get
        Set(ByVal value As Nullable(Of Date))
            _ConsentDate1 = value
        End Set
    End Property

    <DataMember> Public Property ConsentDate2() As Nullable(Of Date)
        Get
            Return _ConsentDate2
        End Get
        Set(ByVal value As Nullable(Of Date))
            _ConsentDate2 = value
        End Set
    End Property

    <DataMember> Public Property ConsentDate3() As Nullable(Of Date)
        Get
            Return _ConsentDate3
        End Get
        Set(ByVal value As Nullable(Of Date))
            _ConsentDate3 = value
        End Set
    End Property

    <DataMember> Public Property ConsentDate4() As Nullable(Of Date)
        Get
            Return _ConsentDate4
        End Get
        Set(ByVal value As Nullable(Of Date))
            _ConsentDate4 = value
        End Set
    End Property

    <DataMember> Public Property ConsentDate5() As Nullable(Of Date)
        Get
            Return _ConsentDate5
        End Get
        Set(ByVal value As Nullable(Of Date))
            _ConsentDate5 = value
        End Set
    End Property

    <DataMember> Public Property ConsentDate6() As Nullable(Of Date)
        Get
            Return _ConsentDate6
        End Get
        Set(ByVal value As Nullable(Of Date))
            _ConsentDate6 = value
        End Set
    End Property

    ''' <summary>
    ''' ConsentGiven1 is False on a new instance, the same value as a refusal. The flag alone cannot
    ''' tell "not asked" from "declined"; the paired date is the only other signal this class keeps.
    ''' </summary>
    <DataMember> Public Property ConsentGiven1() As Boolean
        Get
            Return _ConsentGiven1
        End Get
        Set(ByVal value As Boolean)
            _ConsentGiven1 = value
        End Set
    End Property

    <DataMember> Public Property ConsentGiven2() As Boolean
        Get
            Return _ConsentGiven2
        End Get
        Set(ByVal value As Boolean)
            _ConsentGiven2 = value
        End Set
    End Property

    <DataMember> Public Property ConsentGiven3() As Boolean
        Get
            Return _ConsentGiven3
        End Get
        Set(ByVal value As Boolean)
            _ConsentGiven3 = value
        End Set
    End Property

    <DataMember> Public Property ConsentGiven4() As Boolean
        Get
            Return _ConsentGiven4
        End Get
        Set(ByVal value As Boolean)
            _ConsentGiven4 = value
        End Set
    End Property

    <DataMember> Public Property ConsentGiven5() As Boolean
        Get
            Return _ConsentGiven5
        End Get
        Set(ByVal value As Boolean)
            _ConsentGiven5 = value
        End Set
    End Property

    <DataMember> Public Property ConsentGiven6() As Boolean
        Get
            Return _ConsentGiven6
        End Get
        Set(ByVal value As Boolean)
            _ConsentGiven6 = value
        End Set
    End Property

    <DataMember> Public Property DoctorsName() As String
        Get
            Return _DoctorsName
        End Get
        Set(ByVal value As String)
            _DoctorsName = value
        End Set
    End Property

    <DataMember> Public Property DoctorsSurgery() As String
        Get
            Return _DoctorsSurgery
        End Get
        Set(ByVal value As String)
            _DoctorsSurgery = value
        End Set
    End Property

    <DataMember> Public Property DoctorsAddress() As String
        Get
            Return _DoctorsAddress
        End Get
        Set(ByVal value As String)
            _DoctorsAddress = value
        End Set
    End Property

    <DataMember> Public Property DoctorsTelNo() As String
        Get
            Return _DoctorsTelNo
        End Get
        Set(ByVal value As String)
            _DoctorsTelNo = value
        End Set
    End Property

    ''' <summary>
    ''' This is the last property marked DataMember. The two interface members below carry no
    ''' DataMember attribute.
    ''' </summary>
    <DataMember> Public Property AssistedPurchaseDate() As Nullable(Of Date)
        Get
            Return _AssistedPurchaseDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            _AssistedPurchaseDate = value
        End Set
    End Property


    ''' <summary>
    ''' Auto-property with an implicit backing field that defaults to False. Unlike the properties
    ''' above, it has no DataMember attribute and no explicit private field.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' Read-only and computed on each access, so ID never holds its own copy: after PupilID is set
    ''' to g, ID returns g. It satisfies ILKRowBaseModel.ID, so generic row code works with the
    ''' pupil key.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            ' Reads through the PupilID property getter, which returns _PupilID unchanged.
            Return PupilID
        End Get
    End Property
End Class
