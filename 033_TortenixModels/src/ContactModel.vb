' Holds one contact record as serializable properties and exposes it to the RecordCardBaseModel
' through the description, table name and unique ID overrides. The constructor gives every string
' property an empty value, a fresh ContactID and the current time as CreatedDate, so a newly
' constructed instance has no null text fields. Name chooses between the personal names and
' ContactName according to Individual. The is... properties each read one bit of the
' ContactCategory integer, so one contact can carry several roles at once.
Imports System.Runtime.Serialization

Public Class ContactModel : Inherits Xperios.Core.RecordCardBaseModel
  <DataMember()>
  Public Property ContactID As Guid
  <DataMember()>
  Public Property ContactName As String
  <DataMember()>
  Public Property Individual As Boolean
  <DataMember()>
  Public Property Title As String
  <DataMember()>
  Public Property FirstName As String
  <DataMember()>
  Public Property MiddleName As String
  <DataMember()>
  Public Property LastName As String
  <DataMember()>
  Public Property KnownAs As String
  <DataMember()>
  Public Property Email As String
  <DataMember()>
  Public Property WorkEmail As String
  <DataMember()>
  Public Property WebSiteURL As String
  <DataMember()>
  Public Property LandLine1 As String
  <DataMember()>
  Public Property LandLine2 As String
  <DataMember()>
  Public Property Mobile1 As String
  <DataMember()>
  Public Property Mobile2 As String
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
  Public Property CountryCode As String
  <DataMember()>
  Public Property CreatedDate As Date
  <DataMember()>
  Public Property ActiveToDate As Date?
  <DataMember()>
  Public Property ContactCategory As Integer
  <DataMember()>
  Public Property Notes As String
  <DataMember()>
  Public Property Notes_Modified As Boolean
  <DataMember()>
  Public Property Notes_Read As Boolean
  <DataMember()>
  Public Property Notes_Reading As Boolean
  <DataMember()>
  Public Property ZendevioContactID As Guid?
  <DataMember()>
  Public Property BusinessType As Guid?
  <DataMember()>
  Public Property Longitude As Single
  <DataMember()>
  Public Property Latitude As Single
  <DataMember()>
  Public Property BlockAllCommunication As Boolean
  <DataMember()>
  Public Property Tags As String
  <DataMember()>
  Public Property ArchivedDate As Date?
  <DataMember()>
  Public Property AnonymisedDate As Date?

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      ' This returns ContactName rather than Name, so for an individual whose ContactName is empty
      ' the description is empty even when first and last names are set.
      Return ContactName
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblContact"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      ' The unique ID is ContactID, so replacing ContactID also changes the identity the base
      ' model sees.
      Return ContactID
    End Get
  End Property

  Public Sub New()
    ' Every construction draws a new Guid, so two new contacts never share an ID unless one is
    ' overwritten.
    ContactID = Guid.NewGuid
    ContactName = ""
    Individual = False
    Title = ""
    FirstName = ""
    MiddleName = ""
    LastName = ""
    KnownAs = ""
    Email = ""
    WorkEmail = ""
    WebSiteURL = ""
    LandLine1 = ""
    LandLine2 = ""
    Mobile1 = ""
    Mobile2 = ""
    AddressLine1 = ""
    AddressLine2 = ""
    Town = ""
    County = ""
    PostCode = ""
    CountryCode = ""
    ' Date.Now is local time, not UTC.
    CreatedDate = Date.Now
    ActiveToDate = Nothing
    ContactCategory = 0
    Notes = ""
    Notes_Modified = False
    Notes_Read = False
    Notes_Reading = False
    ZendevioContactID = Nothing
    BusinessType = Nothing
    ' Single is not nullable, so assigning Nothing stores 0.0 for both coordinates, which cannot
    ' be told apart from a real position at 0,0.
    Longitude = Nothing
    Latitude = Nothing
    BlockAllCommunication = False
    Tags = ""
    ' Archive is not declared in this class, so it comes from the base model; it starts false
    ' alongside an empty ArchivedDate.
    Archive = False
    ArchivedDate = Nothing
    AnonymisedDate = Nothing
  End Sub


  Public ReadOnly Property Name As String
    Get
      If Individual Then
        ' Missing parts leave stray spaces: an empty FirstName with LastName "Smith" gives "
        ' Smith", and both empty give a single space.
        Return $"{FirstName} {LastName}"
      Else
        Return ContactName
      End If
    End Get
  End Property

  'User
  Public ReadOnly Property isUser As Boolean
    Get
      ' Each role is one bit of ContactCategory. For example, 66 is 64 + 2, so isDebtor and
      ' isParentGuardian are true and all the others are false. The constructor's 0 makes every
      ' role false.
      Return (ContactCategory And 1) = 1
    End Get
  End Property

  'Debtor
  Public ReadOnly Property isDebtor As Boolean
    Get
      Return (ContactCategory And 2) = 2
    End Get
  End Property

  'Creditor
  Public ReadOnly Property isCreditor As Boolean
    Get
      Return (ContactCategory And 4) = 4
    End Get
  End Property

  'School
  Public ReadOnly Property isSchool As Boolean
    Get
      Return (ContactCategory And 8) = 8
    End Get
  End Property

  'Centre
  Public ReadOnly Property isCentre As Boolean
    Get
      Return (ContactCategory And 16) = 16
    End Get
  End Property

  'Teacher
  Public ReadOnly Property isTeacher As Boolean
    Get
      Return (ContactCategory And 32) = 32
    End Get
  End Property

  'Member/Parent/Guardian
  Public ReadOnly Property isParentGuardian As Boolean
    Get
      Return (ContactCategory And 64) = 64
    End Get
  End Property

  'Prospective
  Public ReadOnly Property isProspect As Boolean
    Get
      Return (ContactCategory And 128) = 128
    End Get
  End Property

  'General
  Public ReadOnly Property isGeneralContact As Boolean
    Get
      Return (ContactCategory And 256) = 256
    End Get
  End Property

  'Pupil
  Public ReadOnly Property isPupil As Boolean
    Get
      Return (ContactCategory And 512) = 512
    End Get
  End Property

  'Employee
  Public ReadOnly Property isEmployee As Boolean
    Get
      Return (ContactCategory And 1024) = 1024
    End Get
  End Property

  'Bank
  Public ReadOnly Property isBank As Boolean
    Get
      Return (ContactCategory And 2048) = 2048
    End Get
  End Property

  'NTD
  Public ReadOnly Property isNTD As Boolean
    Get
      Return (ContactCategory And 4096) = 4096
    End Get
  End Property

  'NTC
  Public ReadOnly Property isNTC As Boolean
    Get
      ' 8192 is the highest bit tested here, so bits set above it in ContactCategory are not
      ' reported by any of these properties.
      Return (ContactCategory And 8192) = 8192
    End Get
  End Property


End Class
