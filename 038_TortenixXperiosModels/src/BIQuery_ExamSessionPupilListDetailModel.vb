' Holds one row of an exam-session pupil list, gathering session, application, pupil, debtor, fee,
' disability, medical, second-contact, exam board, school and status values into a single object.
' The constructor gives every property declared here a starting value: most text fields become
' empty strings, several descriptive ones stay Nothing, and dates, numbers and flags get fixed
' defaults. Each property is auto-implemented and marked as a data member, so the type carries
' data across a data contract boundary and has no logic beyond those defaults.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Adds only data members to the inherited base model; nothing here reads or validates the values.
''' </summary>
Public Class BIQuery_ExamSessionPupilListDetailModel
    Inherits BIQueryBaseModel

    ''' <summary>
    ''' Writes straight to the hidden backing fields that Visual Basic generates for
    ''' auto-implemented properties, named with a leading underscore. DataContractSerializer does
    ''' not run this constructor when it rebuilds an instance, so members missing from incoming data
    ''' keep the type default (Nothing, 0, False) rather than the values set here.
    ''' </summary>
    Public Sub New()

        ' Text fields given an empty string can be concatenated or measured without a null check,
        ' unlike those set to Nothing further down; callers must handle both forms.
        _ExamSessionDsc = ""
        _ExamSessionCode = ""
        ' Date.Now is read separately for each of the three dates, so their initial values can
        ' differ by a few ticks.
        _StartDate = Date.Now
        _ApplicationRef = ""
        _ApplicationDateTime = Date.Now
        _EndDate = Date.Now
        _LedgerCodeDsc = ""
        _LedgerCodeRef = ""
        ' PupilID is a non-nullable Guid, so it needs an explicit value, whereas SchoolID below is
        ' nullable and starts with no value.
        _PupilID = Guid.Empty
        _FirstName = ""
        _LastName = ""
        ' Assigning Nothing to a nullable DateTime leaves it without a value rather than setting
        ' DateTime.MinValue.
        _DOB = Nothing
        _AddressLine1 = ""
        _AddressLine2 = ""
        _Town = ""
        _County = ""
        _PostCode = ""
        _Email = ""
        _LandLine1 = ""
        _DebtorTitle = ""
        _DebtorFirstName = ""
        _DebtorLastName = ""
        _DebtorAddressLine1 = ""
        _DebtorAddressLine2 = ""
        _DebtorTown = ""
        _DebtorCounty = ""
        _DebtorPostCode = ""
        _DebtorEmail = ""
        _DebtorLandLine1 = ""
        ' The three Decimal amounts start at 0 and are not derived from one another anywhere in
        ' this class.
        _Fee = 0
        ' Age and PupilSchoolYear are nullable, so Nothing here means no value, not zero.
        _Age = Nothing
        _PupilSchoolYear = Nothing
        _PupilSchoolYearDsc = Nothing
        _CourseYearGroupDsc = Nothing
        _DiscountCodeAmt = 0
        _GoodsValue = 0
        _AdditionalInformationXML = ""
        ' Each of the three text blocks has a Modified, Read and Reading flag, all starting False;
        ' nothing in this class changes them, and because they are data members they travel with
        ' the object.
        _AdditionalInformationXML_Modified = False
        _AdditionalInformationXML_Read = False
        _AdditionalInformationXML_Reading = False
        _DisabilityNote = ""
        _DisabilityNote_Modified = False
        _DisabilityNote_Read = False
        _DisabilityNote_Reading = False
        ' The eight disability descriptions start as Nothing rather than empty strings.
        _DisabilityDsc1 = Nothing
        _DisabilityDsc2 = Nothing
        _DisabilityDsc3 = Nothing
        _DisabilityDsc4 = Nothing
        _DisabilityDsc5 = Nothing
        _DisabilityDsc6 = Nothing
        _DisabilityDsc7 = Nothing
        _DisabilityDsc8 = Nothing
        _MedicalNotes = ""
        _MedicalNotes_Modified = False
        _MedicalNotes_Read = False
        _MedicalNotes_Reading = False
        ' Both contact groups start entirely as Nothing, so an absent contact shows as null in
        ' every part.
        _OtherContact1Title = Nothing
        _OtherContact1FirstName = Nothing
        _OtherContact1LastName = Nothing
        _OtherContact1LandLine = Nothing
        _OtherContact1Mobile = Nothing
        _OtherContact1Email = Nothing
        _OtherContact1RelationshipTypeDsc = Nothing
        _OtherContact2Title = Nothing
        _OtherContact2FirstName = Nothing
        _OtherContact2LastName = Nothing
        _OtherContact2LandLine = Nothing
        _OtherContact2Mobile = Nothing
        _OtherContact2Email = Nothing
        _OtherContact2RelationshipTypeDsc = Nothing
        _DiscountCodeDsc = Nothing
        _ExamBoardCentreDsc = Nothing
        _SubjectDsc = Nothing
        _ExamBoardGradeDsc = Nothing
        _AccompanistRequired = False
        _PrerequisiteQuestion = ""
        _PrerequisiteResult = False
        _UnavailableDates = ""
        _Notes = ""
        ' The school fields start as Nothing, so a pupil with no linked school has no value in any
        ' of them.
        _SchoolID = Nothing
        _SchoolName = Nothing
        _SchoolStartDate = Nothing
        _LocalAuthorityDsc = Nothing
        _StatusDsc = Nothing

    End Sub

    <DataMember()>
    Public Property ExamSessionDsc As String
    <DataMember()>
    Public Property ExamSessionCode As String
    <DataMember()>
    Public Property StartDate As DateTime
    <DataMember()>
    Public Property ApplicationRef As String
    <DataMember()>
    Public Property ApplicationDateTime As DateTime
    <DataMember()>
    Public Property EndDate As DateTime
    <DataMember()>
    Public Property LedgerCodeDsc As String
    <DataMember()>
    Public Property LedgerCodeRef As String
    ''' <summary>
    ''' Guid.Empty is the starting value, so a new instance that has not been filled has no null
    ''' here.
    ''' </summary>
    <DataMember()>
    Public Property PupilID As Guid
    <DataMember()>
    Public Property FirstName As String
    <DataMember()>
    Public Property LastName As String
    ''' <summary>
    ''' Nullable, so a missing date of birth survives serialization as null.
    ''' </summary>
    <DataMember()>
    Public Property DOB As DateTime?
    <DataMember()>
    Public Property AddressLine1 As String
    <DataMember()>
    Public Property AddressLine2 As String
    <DataMember()>
    Public Property Town As String
    <DataMember()>
    Public Property County As String
    <DataMember()>
    Public Property PostCode As String
    <DataMember()>
    Public Property Email As String
    <DataMember()>
    Public Property LandLine1 As String
    <DataMember()>
    Public Property DebtorTitle As String
    <DataMember()>
    Public Property DebtorFirstName As String
    <DataMember()>
    Public Property DebtorLastName As String
    <DataMember()>
    Public Property DebtorAddressLine1 As String
    <DataMember()>
    Public Property DebtorAddressLine2 As String
    <DataMember()>
    Public Property DebtorTown As String
    <DataMember()>
    Public Property DebtorCounty As String
    <DataMember()>
    Public Property DebtorPostCode As String
    <DataMember()>
    Public Property DebtorEmail As String
    <DataMember()>
    Public Property DebtorLandLine1 As String
    ''' <summary>
    ''' Decimal keeps currency amounts exact, without binary rounding.
    ''' </summary>
    <DataMember()>
    Public Property Fee As Decimal
    <DataMember()>
    Public Property Age As Integer?
    <DataMember()>
    Public Property PupilSchoolYear As Integer?
    <DataMember()>
    Public Property PupilSchoolYearDsc As String
    <DataMember()>
    Public Property CourseYearGroupDsc As String
    <DataMember()>
    Public Property DiscountCodeAmt As Decimal
    <DataMember()>
    Public Property GoodsValue As Decimal
    <DataMember()>
    Public Property AdditionalInformationXML As String
    ''' <summary>
    ''' These flags are serialized alongside their text, so their state is kept across a round trip.
    ''' </summary>
    <DataMember()>
    Public Property AdditionalInformationXML_Modified As Boolean
    <DataMember()>
    Public Property AdditionalInformationXML_Read As Boolean
    <DataMember()>
    Public Property AdditionalInformationXML_Reading As Boolean
    <DataMember()>
    Public Property DisabilityNote As String
    <DataMember()>
    Public Property DisabilityNote_Modified As Boolean
    <DataMember()>
    Public Property DisabilityNote_Read As Boolean
    <DataMember()>
    Public Property DisabilityNote_Reading As Boolean
    <DataMember()>
    Public Property DisabilityDsc1 As String
    <DataMember()>
    Public Property DisabilityDsc2 As String
    <DataMember()>
    Public Property DisabilityDsc3 As String
    <DataMember()>
    Public Property DisabilityDsc4 As String
    <DataMember()>
    Public Property DisabilityDsc5 As String
    <DataMember()>
    Public Property DisabilityDsc6 As String
    <DataMember()>
    Public Property DisabilityDsc7 As String
    <DataMember()>
    Public Property DisabilityDsc8 As String
    <DataMember()>
    Public Property MedicalNotes As String
    <DataMember()>
    Public Property MedicalNotes_Modified As Boolean
    <DataMember()>
    Public Property MedicalNotes_Read As Boolean
    <DataMember()>
    Public Property MedicalNotes_Reading As Boolean
    <DataMember()>
    Public Property OtherContact1Title As String
    <DataMember()>
    Public Property OtherContact1FirstName As String
    <DataMember()>
    Public Property OtherContact1LastName As String
    <DataMember()>
    Public Property OtherContact1LandLine As String
    <DataMember()>
    Public Property OtherContact1Mobile As String
    <DataMember()>
    Public Property OtherContact1Email As String
    <DataMember()>
    Public Property OtherContact1RelationshipTypeDsc As String
    <DataMember()>
    Public Property OtherContact2Title As String
    <DataMember()>
    Public Property OtherContact2FirstName As String
    <DataMember()>
    Public Property OtherContact2LastName As String
    <DataMember()>
    Public Property OtherContact2LandLine As String
    <DataMember()>
    Public Property OtherContact2Mobile As String
    <DataMember()>
    Public Property OtherContact2Email As String
    <DataMember()>
    Public Property OtherContact2RelationshipTypeDsc As String
    <DataMember()>
    Public Property DiscountCodeDsc As String
    <DataMember()>
    Public Property ExamBoardCentreDsc As String
    <DataMember()>
    Public Property SubjectDsc As String
    <DataMember()>
    Public Property ExamBoardGradeDsc As String
    <DataMember()>
    Public Property AccompanistRequired As Boolean
    <DataMember()>
    Public Property PrerequisiteQuestion As String
    <DataMember()>
    Public Property PrerequisiteResult As Boolean
    <DataMember()>
    Public Property UnavailableDates As String
    <DataMember()>
    Public Property Notes As String
    ''' <summary>
    ''' Nullable, unlike PupilID, so it can carry no value at all.
    ''' </summary>
    <DataMember()>
    Public Property SchoolID As Guid?
    <DataMember()>
    Public Property SchoolName As String
    <DataMember()>
    Public Property SchoolStartDate As Date?
    <DataMember()>
    Public Property LocalAuthorityDsc As String
    <DataMember()>
    Public Property StatusDsc As String

End Class
