' Holds one pupil's enrolment on a study for a query result: study identity and dates, the pupil's
' personal, contact and demographic details, care status, the debtor's details, disability and
' medical notes, and two other contacts. It also carries three lists of child models. Every
' property is marked DataMember for serialization. The constructor gives every property a starting
' value, so each property holds a known value even before it is filled in.
Imports System.Runtime.Serialization


Public Class BIQuery_StudyPupilListDetailModel
    Inherits Tortenix.Xperios.Core.BIQueryBaseModel

    ''' <summary>
    ''' Starts as a freshly generated Guid, not Guid.Empty, so two new instances never share a
    ''' StudyMember until a caller overwrites it.
    ''' </summary>
    <DataMember()>
    Public Property StudyMember As Guid

    <DataMember()>
    Public Property StudyDsc As String

    <DataMember()>
    Public Property StudyCode As String

    ''' <summary>
    ''' Non-nullable, so "no date" cannot be expressed here. A new instance gets the local current
    ''' time, not a null.
    ''' </summary>
    <DataMember()>
    Public Property StartDate As Date
    <DataMember()>
    Public Property EndDate As Date

    <DataMember()>
    Public Property PupilID As Guid
    <DataMember()>
    Public Property FirstName As String
    <DataMember()>
    Public Property LastName As String

    ''' <summary>
    ''' Nullable, unlike the study dates, so an unknown date of birth stays Nothing rather than
    ''' falling back to Date.MinValue.
    ''' </summary>
    <DataMember()>
    Public Property DOB As Date?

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

    ''' <summary>
    ''' Nullable, so a missing age or school year is Nothing rather than 0, which would read as a
    ''' real value.
    ''' </summary>
    <DataMember()>
    Public Property Age As Integer?

    <DataMember()>
    Public Property PupilSchoolYear As Integer?
    ''' <summary>
    ''' These descriptions start as Nothing while Gender starts as "", so consumers of a fresh
    ''' instance must treat both Nothing and "" as empty.
    ''' </summary>
    <DataMember()>
    Public Property PupilSchoolYearDsc As String
    <DataMember()>
    Public Property CourseYearGroupDsc As String
    <DataMember()>
    Public Property Gender As String
    <DataMember()>
    Public Property EthnicGroupDsc As String
    <DataMember()>
    Public Property NationalityCode As String

    ''' <summary>
    ''' BeenInCare and TimeInCare are strings starting as "", while YoungCarer is a Boolean starting
    ''' False.
    ''' </summary>
    <DataMember()>
    Public Property BeenInCare As String
    <DataMember()>
    Public Property TimeInCare As String
    <DataMember()>
    Public Property YoungCarer As Boolean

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

    <DataMember()>
    Public Property DisabilityNote As String
    ''' <summary>
    ''' Each note carries its own Modified, Read and Reading flags. This model only stores them, and
    ''' all start False.
    ''' </summary>
    <DataMember()>
    Public Property DisabilityNote_Modified As Boolean
    <DataMember()>
    Public Property DisabilityNote_Read As Boolean
    <DataMember()>
    Public Property DisabilityNote_Reading As Boolean
    ''' <summary>
    ''' Eight fixed description slots rather than a list. An unused slot is Nothing, not "".
    ''' </summary>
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

    ''' <summary>
    ''' All fields for both other contacts start as Nothing, whereas the debtor fields start as "".
    ''' A fresh instance therefore marks a missing contact as Nothing.
    ''' </summary>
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
    Public Property EducationEstablishment As String

    ''' <summary>
    ''' The three child lists are created empty in the constructor, so callers can Add to them
    ''' straight away.
    ''' </summary>
    <DataMember()>
    Public Property BIQuery_StudyPupilListDetail_StudyMemberItem_ModelList As List(Of BIQuery_StudyPupilListDetail_StudyMemberItem_Model)

    <DataMember()>
    Public Property BIQuery_StudyPupilListDetail_DebtorConsent_ModelList As List(Of BIQuery_StudyPupilListDetail_DebtorConsent_Model)

    <DataMember()>
    Public Property BIQuery_StudyPupilListDetail_PupilConsent_ModelList As List(Of BIQuery_StudyPupilListDetail_PupilConsent_Model)

    Public Sub New()
        MyBase.New()

        ' Guid.NewGuid is evaluated per construction, giving each instance a distinct value.
        Me.StudyMember = Guid.NewGuid
        Me.StudyDsc = ""
        Me.StudyCode = ""

        ' Date.Now is read twice, so EndDate can be a tick later than StartDate, but it is never
        ' earlier. For example, StartDate might read 10:00:00.0000000 and EndDate
        ' 10:00:00.0000001.
        Me.StartDate = Date.Now
        Me.EndDate = Date.Now

        ' Empty rather than new, so an unset PupilID can be recognised by comparing it with
        ' Guid.Empty.
        Me.PupilID = Guid.Empty
        Me.FirstName = ""
        Me.LastName = ""

        Me.DOB = Nothing
        Me.AddressLine1 = ""
        Me.AddressLine2 = ""
        Me.Town = ""
        Me.County = ""
        Me.PostCode = ""

        Me.Email = ""
        Me.LandLine1 = ""

        Me.Age = Nothing
        Me.PupilSchoolYear = Nothing
        ' These values are left as Nothing, unlike the address and contact strings above, which
        ' start as "".
        Me.PupilSchoolYearDsc = Nothing
        Me.CourseYearGroupDsc = Nothing
        Me.Gender = ""
        Me.EthnicGroupDsc = Nothing
        Me.NationalityCode = Nothing

        Me.BeenInCare = ""
        Me.TimeInCare = ""
        Me.YoungCarer = False

        Me.DebtorTitle = ""
        Me.DebtorFirstName = ""
        Me.DebtorLastName = ""
        Me.DebtorAddressLine1 = ""
        Me.DebtorAddressLine2 = ""
        Me.DebtorTown = ""
        Me.DebtorCounty = ""
        Me.DebtorPostCode = ""

        Me.DebtorEmail = ""
        Me.DebtorLandLine1 = ""

        Me.DisabilityNote = ""
        Me.DisabilityNote_Modified = False
        Me.DisabilityNote_Read = False
        Me.DisabilityNote_Reading = False
        Me.DisabilityDsc1 = Nothing
        Me.DisabilityDsc2 = Nothing
        Me.DisabilityDsc3 = Nothing
        Me.DisabilityDsc4 = Nothing
        Me.DisabilityDsc5 = Nothing
        Me.DisabilityDsc6 = Nothing
        Me.DisabilityDsc7 = Nothing
        Me.DisabilityDsc8 = Nothing

        Me.MedicalNotes = ""
        Me.MedicalNotes_Modified = False
        Me.MedicalNotes_Read = False
        Me.MedicalNotes_Reading = False

        ' Nothing here, rather than "", keeps an absent contact distinguishable from one whose
        ' fields were cleared to empty strings.
        Me.OtherContact1Title = Nothing
        Me.OtherContact1FirstName = Nothing
        Me.OtherContact1LastName = Nothing
        Me.OtherContact1LandLine = Nothing
        Me.OtherContact1Mobile = Nothing
        Me.OtherContact1Email = Nothing
        Me.OtherContact1RelationshipTypeDsc = Nothing

        Me.OtherContact2Title = Nothing
        Me.OtherContact2FirstName = Nothing
        Me.OtherContact2LastName = Nothing
        Me.OtherContact2LandLine = Nothing
        Me.OtherContact2Mobile = Nothing
        Me.OtherContact2Email = Nothing
        Me.OtherContact2RelationshipTypeDsc = Nothing

        Me.EducationEstablishment = Nothing

        ' Each list is a new, separate instance per object, so adding to one model's list does not
        ' affect another model's list.
        Me.BIQuery_StudyPupilListDetail_StudyMemberItem_ModelList = New List(Of BIQuery_StudyPupilListDetail_StudyMemberItem_Model)
        Me.BIQuery_StudyPupilListDetail_DebtorConsent_ModelList = New List(Of BIQuery_StudyPupilListDetail_DebtorConsent_Model)
        Me.BIQuery_StudyPupilListDetail_PupilConsent_ModelList = New List(Of BIQuery_StudyPupilListDetail_PupilConsent_Model)

    End Sub

End Class
