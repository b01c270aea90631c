' Holds one row of an audition pupil list detail query as a flat, serializable record. It covers
' the audition application, the pupil, the paying debtor, two other contacts, disabilities, fees
' and several free-text notes, plus four child lists for applicant items, pupil consents, debtor
' consents and pupil schools. Every property carries DataMember so it is part of the data
' contract. Each property has an inline default, so a newly constructed instance needs no further
' setup. The shown code holds no logic: the constructor only makes sure the four child lists
' exist.
Imports System
Imports System.Collections.Generic
Imports System.Runtime.Serialization

Public Class BIQuery_AuditionPupilListDetailModel
    Inherits Tortenix.Xperios.Core.BIQueryBaseModel


#Region "Public Properties"

    ''' <summary>
    ''' Initialised with Guid.NewGuid, so every new instance gets its own distinct key. PupilID and
    ''' Debtor differ: they start as Guid.Empty until they are populated.
    ''' </summary>
    <DataMember> _
    Public Property AuditionApplicant As Guid = Guid.NewGuid

    <DataMember> _
    Public Property AuditionDsc As String = ""

    <DataMember> _
    Public Property AuditionCode As String = ""

    ''' <summary>
    ''' DateTime.Now is evaluated when each instance is created. StartDate, ApplicationDateTime and
    ''' EndDate therefore default to the local construction time, not to a real date, so check that
    ''' they were filled before relying on them.
    ''' </summary>
    <DataMember> _
    Public Property StartDate As DateTime = DateTime.Now

    ''' <summary>
    ''' Nullable, so Nothing means there is no course start date; unlike StartDate it has no default
    ''' value.
    ''' </summary>
    <DataMember> _
    Public Property CourseStartDate As Nullable(Of DateTime)

    <DataMember> _
    Public Property ApplicationRef As String = ""

    <DataMember> _
    Public Property ApplicationDateTime As DateTime = DateTime.Now

    <DataMember> _
    Public Property EndDate As DateTime = DateTime.Now

    <DataMember> _
    Public Property LedgerCodeDsc As String = ""

    <DataMember> _
    Public Property LedgerCodeRef As String = ""

    ''' <summary>
    ''' Guid.Empty marks a pupil that is not yet linked, so callers can compare against Guid.Empty
    ''' to detect an unfilled link.
    ''' </summary>
    <DataMember> _
    Public Property PupilID As Guid = Guid.Empty

    <DataMember> _
    Public Property Debtor As Guid = Guid.Empty

    <DataMember> _
    Public Property FirstName As String = ""

    <DataMember> _
    Public Property LastName As String = ""

    <DataMember> _
    Public Property DOB As Nullable(Of DateTime)

    <DataMember> _
    Public Property AddressLine1 As String = ""

    <DataMember> _
    Public Property AddressLine2 As String = ""

    <DataMember> _
    Public Property Town As String = ""

    <DataMember> _
    Public Property County As String = ""

    <DataMember> _
    Public Property PostCode As String = ""

    <DataMember> _
    Public Property Email As String = ""

    <DataMember> _
    Public Property LandLine1 As String = ""

    ''' <summary>
    ''' Age and PupilSchoolYear are nullable integers, so a missing value stays Nothing rather than
    ''' becoming zero.
    ''' </summary>
    <DataMember> _
    Public Property Age As Nullable(Of Int32)

    <DataMember> _
    Public Property PupilSchoolYear As Nullable(Of Int32)

    ''' <summary>
    ''' Some string properties default to Nothing and others to an empty string, so consumers must
    ''' treat both as blank. For example, PupilSchoolYearDsc starts as Nothing while Gender starts
    ''' as an empty string.
    ''' </summary>
    <DataMember> _
    Public Property PupilSchoolYearDsc As String = Nothing

    <DataMember> _
    Public Property CourseYearGroupDsc As String = Nothing

    <DataMember> _
    Public Property Gender As String = ""

    <DataMember> _
    Public Property EthnicGroupDsc As String = Nothing

    <DataMember> _
    Public Property NationalityCode As String = Nothing

    <DataMember> _
    Public Property BeenInCare As String = ""

    <DataMember> _
    Public Property TimeInCare As String = ""

    <DataMember> _
    Public Property YoungCarer As Boolean = False

    <DataMember> _
    Public Property DebtorTitle As String = ""

    <DataMember> _
    Public Property DebtorFirstName As String = ""

    <DataMember> _
    Public Property DebtorLastName As String = ""

    <DataMember> _
    Public Property DebtorAddressLine1 As String = ""

    <DataMember> _
    Public Property DebtorAddressLine2 As String = ""

    <DataMember> _
    Public Property DebtorTown As String = ""

    <DataMember> _
    Public Property DebtorCounty As String = ""

    <DataMember> _
    Public Property DebtorPostCode As String = ""

    <DataMember> _
    Public Property DebtorEmail As String = ""

    <DataMember> _
    Public Property DebtorLandLine1 As String = ""

    <DataMember> _
    Public Property StatusDsc As String = Nothing

    ''' <summary>
    ''' Money amounts use Decimal and start at zero. This model does not derive GoodsValue from Fee
    ''' and DiscountCodeAmt, so whatever fills the record sets each amount on its own.
    ''' </summary>
    <DataMember> _
    Public Property Fee As Decimal = Decimal.Zero

    <DataMember> _
    Public Property DiscountCodeAmt As Decimal = Decimal.Zero

    <DataMember> _
    Public Property GoodsValue As Decimal = Decimal.Zero

    <DataMember> _
    Public Property AdditionalInformationXML As String = ""

    ''' <summary>
    ''' Each long-text field (AdditionalInformationXML, DisabilityNote, MedicalNotes, Experience,
    ''' Reason) has matching _Modified, _Read and _Reading flags, all False at first. Nothing in
    ''' this class links the flags to the text or updates them when the text changes.
    ''' </summary>
    <DataMember> _
    Public Property AdditionalInformationXML_Modified As Boolean = False

    <DataMember> _
    Public Property AdditionalInformationXML_Read As Boolean = False

    <DataMember> _
    Public Property AdditionalInformationXML_Reading As Boolean = False

    <DataMember> _
    Public Property DisabilityNote As String = ""

    <DataMember> _
    Public Property DisabilityNote_Modified As Boolean = False

    <DataMember> _
    Public Property DisabilityNote_Read As Boolean = False

    <DataMember> _
    Public Property DisabilityNote_Reading As Boolean = False

    ''' <summary>
    ''' Eight fixed slots for disability descriptions; slots that do not apply are left as Nothing.
    ''' </summary>
    <DataMember> _
    Public Property DisabilityDsc1 As String = Nothing

    <DataMember> _
    Public Property DisabilityDsc2 As String = Nothing

    <DataMember> _
    Public Property DisabilityDsc3 As String = Nothing

    <DataMember> _
    Public Property DisabilityDsc4 As String = Nothing

    <DataMember> _
    Public Property DisabilityDsc5 As String = Nothing

    <DataMember> _
    Public Property DisabilityDsc6 As String = Nothing

    <DataMember> _
    Public Property DisabilityDsc7 As String = Nothing

    <DataMember> _
    Public Property DisabilityDsc8 As String = Nothing

    <DataMember> _
    Public Property MedicalNotes As String = ""

    <DataMember> _
    Public Property MedicalNotes_Modified As Boolean = False

    <DataMember> _
    Public Property MedicalNotes_Read As Boolean = False

    <DataMember> _
    Public Property MedicalNotes_Reading As Boolean = False

    ''' <summary>
    ''' Two fixed sets of other-contact fields. Each field defaults to Nothing, so an absent contact
    ''' appears with every field as Nothing.
    ''' </summary>
    <DataMember> _
    Public Property OtherContact1Title As String = Nothing

    <DataMember> _
    Public Property OtherContact1FirstName As String = Nothing

    <DataMember> _
    Public Property OtherContact1LastName As String = Nothing

    <DataMember> _
    Public Property OtherContact1LandLine As String = Nothing

    <DataMember> _
    Public Property OtherContact1Mobile As String = Nothing

    <DataMember> _
    Public Property OtherContact1Email As String = Nothing

    <DataMember> _
    Public Property OtherContact1RelationshipTypeDsc As String = Nothing

    <DataMember> _
    Public Property OtherContact2Title As String = Nothing

    <DataMember> _
    Public Property OtherContact2FirstName As String = Nothing

    <DataMember> _
    Public Property OtherContact2LastName As String = Nothing

    <DataMember> _
    Public Property OtherContact2LandLine As String = Nothing

    <DataMember> _
    Public Property OtherContact2Mobile As String = Nothing

    <DataMember> _
    Public Property OtherContact2Email As String = Nothing

    <DataMember> _
    Public Property OtherContact2RelationshipTypeDsc As String = Nothing

    <DataMember> _
    Public Property DiscountCodeDsc As String = Nothing

    <DataMember> _
    Public Property Experience As String = ""

    <DataMember> _
    Public Property Experience_Modified As Boolean = False

    <DataMember> _
    Public Property Experience_Read As Boolean = False

    <DataMember> _
    Public Property Experience_Reading As Boolean = False

    <DataMember> _
    Public Property Reason As String = ""

    <DataMember> _
    Public Property Reason_Modified As Boolean = False

    <DataMember> _
    Public Property Reason_Read As Boolean = False

    <DataMember> _
    Public Property Reason_Reading As Boolean = False

    <DataMember> _
    Public Property CurrentSchool As String = Nothing

    <DataMember> _
    Public Property SchoolStartDate As Nullable(Of DateTime)

    <DataMember> _
    Public Property LocalAuthorityDsc As String = Nothing

    ''' <summary>
    ''' Child collections for the related rows of this record; they have no initializer, so the
    ''' constructor creates them.
    ''' </summary>
    <DataMember> _
    Public Property BIQuery_AuditionPupilListDetail_AuditionApplicantItem_ModelList As List(Of BIQuery_AuditionPupilListDetail_AuditionApplicantItem_Model)

    <DataMember> _
    Public Property BIQuery_AuditionPupilListDetail_PupilConsent_ModelList As List(Of BIQuery_AuditionPupilListDetail_PupilConsent_Model)

    <DataMember> _
    Public Property BIQuery_AuditionPupilListDetail_DebtorConsent_ModelList As List(Of BIQuery_AuditionPupilListDetail_DebtorConsent_Model)

    <DataMember> _
    Public Property BIQuery_AuditionPupilListDetail_PupilSchool_ModelList As List(Of BIQuery_AuditionPupilListDetail_PupilSchool_Model)

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Creates the four child lists empty so callers can add to them without a null check. A
    ''' DataContractSerializer does not run constructors or property initializers when
    ''' deserializing. A received instance may therefore hold Nothing lists and other unset values
    ''' if the incoming data omitted them.
    ''' </summary>
    Public Sub New()
        Me.BIQuery_AuditionPupilListDetail_AuditionApplicantItem_ModelList = New List(Of BIQuery_AuditionPupilListDetail_AuditionApplicantItem_Model)
        Me.BIQuery_AuditionPupilListDetail_PupilConsent_ModelList = New List(Of BIQuery_AuditionPupilListDetail_PupilConsent_Model)
        Me.BIQuery_AuditionPupilListDetail_DebtorConsent_ModelList = New List(Of BIQuery_AuditionPupilListDetail_DebtorConsent_Model)
        Me.BIQuery_AuditionPupilListDetail_PupilSchool_ModelList = New List(Of BIQuery_AuditionPupilListDetail_PupilSchool_Model)
    End Sub

#End Region
End Class
