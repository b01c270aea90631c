' Models a contact record stored in tblContact and exposes its key, table name and display text
' through the RecordCardBaseModel overrides. The constructor puts an empty string in every text
' property and leaves only the nullable dates and GUIDs as Nothing. That matches the NOT NULL and
' NULL columns that GetCreateSQLite declares. GetCreateSQLite returns SQL statements in the order
' they must run: the table, then its indexes, then the row that registers the table in
' tblSyncTables. ContactCategory is a bit set, read through the Is... convenience properties and
' the ContactCategoryEnum flags.
Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.Text.Json
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports Tortenix.Xperios.Core

Public Class ContactModel
  Inherits Tortenix.Xperios.Core.RecordCardBaseModel

  ''' <summary>
  ''' Display text comes straight from ContactName, not from the Name property, so an individual
  ''' shows whatever ContactName holds rather than first and last name.
  ''' </summary>
  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return ContactName
    End Get
  End Property

  ''' <summary>
  ''' Returns the base table name only; it never carries the Master suffix that GetCreateSQLite can
  ''' append.
  ''' </summary>
  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblContact"
    End Get
  End Property

  ''' <summary>
  ''' The record key is ContactID, the same column GetCreateSQLite declares as the primary key.
  ''' </summary>
  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return ContactID
    End Get
  End Property


#Region " Class Members "

#Region " Member Variables "
  ''' <summary>
  ''' Every property in this region is marked for serialization, and each name matches a column in
  ''' the CREATE TABLE statement below.
  ''' </summary>
  <DataMember>
  Public Property ContactID As Guid
  <DataMember>
  Public Property ContactName As String
  <DataMember>
  Public Property Individual As Boolean
  <DataMember>
  Public Property Title As String
  <DataMember>
  Public Property FirstName As String
  <DataMember>
  Public Property MiddleName As String
  <DataMember>
  Public Property LastName As String
  <DataMember>
  Public Property KnownAs As String
  <DataMember>
  Public Property Email As String
  <DataMember>
  Public Property WorkEmail As String
  <DataMember>
  Public Property WebSiteURL As String
  <DataMember>
  Public Property FinanceEmail As String
  <DataMember>
  Public Property LandLine1 As String
  <DataMember>
  Public Property LandLine2 As String
  <DataMember>
  Public Property Mobile1 As String
  <DataMember>
  Public Property Mobile2 As String
  <DataMember>
  Public Property AddressLine1 As String
  <DataMember>
  Public Property AddressLine2 As String
  <DataMember>
  Public Property Town As String
  <DataMember>
  Public Property County As String
  <DataMember>
  Public Property PostCode As String
  <DataMember>
  Public Property CountryCode As String
  <DataMember>
  Public Property CreatedDate As Date
  <DataMember>
  Public Property ActiveToDate As Nullable(Of Date)
  <DataMember>
  Public Property ContactCategory As Integer
  <DataMember>
  Public Property ContactCategoryNonArchived As Integer
  <DataMember>
  Public Property Notes As String
  <DataMember>
  Public Property ZendevioContactID As Guid?
  <DataMember>
  Public Property BusinessType As Guid?
  <DataMember>
  Public Property Longitude As Single
  <DataMember>
  Public Property Latitude As Single
  <DataMember>
  Public Property BlockAllCommunication As Boolean
  <DataMember>
  Public Property CardProviderAccountID As String
  <DataMember>
  Public Property Tags As String
  <DataMember>
  Public Property ExternalCalendarURL As String
  <DataMember>
  Public Property DiaryExportIsValid As Boolean
  <DataMember>
  Public Property ConsentToMarketing As Nullable(Of DateTime)
  <DataMember>
  Public Property ConsentToEmailGiven As Boolean
  <DataMember>
  Public Property ConsentToSMSGiven As Boolean
  <DataMember>
  Public Property ConsentToMailGiven As Boolean
  <DataMember>
  Public Property ConsentToPhoneGiven As Boolean
  <DataMember>
  Public Property ConsentToShareToPartners As Boolean
  <DataMember>
  Public Property CommunicationsToken As String
  <DataMember>
  Public Property AnonymisedDate As Nullable(Of Date)
#End Region

#End Region
  Public Sub New()
    ' Each new instance gets its own GUID, so a contact has a unique primary key before it is
    ' first saved.
    ContactID = Guid.NewGuid
    ' Strings start as empty rather than Nothing so each value fits its NOT NULL nvarchar column.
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
    FinanceEmail = ""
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
    ' Local time at construction, not UTC.
    CreatedDate = Date.Now
    ActiveToDate = Nothing
    ContactCategory = 0
    ContactCategoryNonArchived = 0
    Notes = ""
    ZendevioContactID = Nothing
    BusinessType = Nothing
    Longitude = 0
    Latitude = 0
    BlockAllCommunication = False
    CardProviderAccountID = ""
    Tags = ""
    ExternalCalendarURL = ""
    DiaryExportIsValid = False
    ConsentToMarketing = Nothing
    ConsentToEmailGiven = False
    ConsentToSMSGiven = False
    ConsentToMailGiven = False
    ConsentToPhoneGiven = False
    ConsentToShareToPartners = False
    CommunicationsToken = ""
    ' Archive comes from the base model and fills the Archive column of the table.
    Archive = False
    AnonymisedDate = Nothing
  End Sub

#Region " Create SQLite support and sync table support "
  ''' <summary>
  ''' With UseMasterDatabase True the name becomes tblContactMaster, and every index name takes that
  ''' prefix, e.g. tblContactMaster_PostCode. That keeps index names unique when both tables sit in
  ''' one SQLite database. The caller must run the list in order, because the indexes and sync row
  ''' depend on the table existing.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblContact"
    If UseMasterDatabase = True Then TableName &= "Master"
    Dim RetVal As New List(Of String)
    Dim SB As New StringBuilder
    SB.AppendLine("CREATE TABLE " & TableName & "(")
    ' The GUID key is stored as text, so lookups compare its string form.
    SB.AppendLine("  [ContactID] [text]  Not NULL Primary Key, ")
    SB.AppendLine("  [ContactName] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Individual] [bit]  Not NULL, ")
    SB.AppendLine("  [Title] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [FirstName] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [MiddleName] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [LastName] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [KnownAs] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Email] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [WorkEmail] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [WebSiteURL] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [FinanceEmail] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [LandLine1] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [LandLine2] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Mobile1] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Mobile2] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [AddressLine1] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [AddressLine2] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Town] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [County] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [PostCode] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [CountryCode] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [CreatedDate] [datetime]  Not NULL, ")
    SB.AppendLine("  [ActiveToDate] [datetime]  NULL, ")
    SB.AppendLine("  [ContactCategory] [int]  Not NULL, ")
    SB.AppendLine("  [ContactCategoryNonArchived] [int]  Not NULL, ")
    SB.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [ZendevioContactID] [text]  NULL, ")
    SB.AppendLine("  [BusinessType] [text]  NULL, ")
    SB.AppendLine("  [Longitude] [real]  Not NULL, ")
    SB.AppendLine("  [Latitude] [real]  Not NULL, ")
    SB.AppendLine("  [BlockAllCommunication] [bit]  Not NULL, ")
    SB.AppendLine("  [CardProviderAccountID] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [ExternalCalendarURL] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [DiaryExportIsValid] [bit]  Not NULL, ")
    SB.AppendLine("  [ConsentToMarketing] [datetime]  NULL, ")
    SB.AppendLine("  [ConsentToEmailGiven] [bit]  Not NULL, ")
    SB.AppendLine("  [ConsentToSMSGiven] [bit]  Not NULL, ")
    SB.AppendLine("  [ConsentToMailGiven] [bit]  Not NULL, ")
    SB.AppendLine("  [ConsentToPhoneGiven] [bit]  Not NULL, ")
    SB.AppendLine("  [ConsentToShareToPartners] [bit]  Not NULL, ")
    SB.AppendLine("  [CommunicationsToken] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Archive] [bit]  Not NULL, ")
    SB.AppendLine("  [AnonymisedDate] [datetime]  NULL, ")
    ' RecordDeleted, ModifiedDateTime and LastSyncDateTime have no property in this class and
    ' exist only as table columns.
    SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    ' The whole CREATE TABLE is one list entry; the builder is replaced before each index so every
    ' index is a separate statement.
    RetVal.Add(SB.ToString)

    SB = New StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_BusinessType On " & TableName & " (BusinessType)")
    RetVal.Add(SB.ToString)

    SB = New StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_ContactNameContactID On " & TableName & " (ContactName,ContactID)")
    RetVal.Add(SB.ToString)

    SB = New StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_LastNameContactID On " & TableName & " (LastName,ContactID)")
    RetVal.Add(SB.ToString)

    SB = New StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_PostCode On " & TableName & " (PostCode)")
    RetVal.Add(SB.ToString)

    SB = New StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_ZendevioContactID On " & TableName & " (ZendevioContactID)")
    RetVal.Add(SB.ToString)

    SB = New StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Town On " & TableName & " (Town)")
    RetVal.Add(SB.ToString)

    SB = New StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Email On " & TableName & " (Email)")
    RetVal.Add(SB.ToString)

    SB = New StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_WorkEmail On " & TableName & " (WorkEmail)")
    RetVal.Add(SB.ToString)

    SB = New StringBuilder
    ' Composite index led by Individual, covering the name and email columns together.
    SB.AppendLine("CREATE INDEX " & TableName & "_IndividualContactNameFirstNameLastNameEmailFinanceEmail On " & TableName & " (Individual,ContactName,FirstName,LastName,Email,FinanceEmail)")
    RetVal.Add(SB.ToString)

    ' Deleting before inserting leaves exactly one tblSyncTables row for this table name, even if
    ' the statements run again; the insert writes 2 as its second value.
    RetVal.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    RetVal.Add("Insert into tblSyncTables values ('" & TableName & "',2)")


    Return RetVal
  End Function

#End Region

#Region " ReadOnly Convience Properties "
  ''' <summary>
  ''' For an individual, FirstName "Ann" and LastName "Lee" give "Ann Lee"; an empty FirstName gives
  ''' " Lee" with a leading space. Otherwise ContactName is returned unchanged.
  ''' </summary>
  Public ReadOnly Property Name As String
    Get
      Dim RetVal As String
      If Individual = True Then
        RetVal = String.Format("{0} {1}", FirstName, LastName)
      Else
        RetVal = ContactName
      End If
      Return RetVal
    End Get
  End Property
  ''' <summary>
  ''' Masks ContactCategory with one bit and compares it with that bit. For example, ContactCategory
  ''' 3 (User 1 plus Debtor 2) makes IsUser and IsDebtor true, while isCreditor is false because 3
  ''' And 4 is 0.
  ''' </summary>
  Public ReadOnly Property IsUser As Boolean
    Get
      Return (ContactCategory And ContactCategoryEnum.User) = ContactCategoryEnum.User
    End Get
  End Property

  Public ReadOnly Property IsDebtor As Boolean
    Get
      Return (ContactCategory And ContactCategoryEnum.Debtor) = ContactCategoryEnum.Debtor
    End Get
  End Property

  Public ReadOnly Property isCreditor As Boolean
    Get
      Return (ContactCategory And ContactCategoryEnum.Creditor) = ContactCategoryEnum.Creditor
    End Get
  End Property

  Public ReadOnly Property IsSchool As Boolean
    Get
      Return (ContactCategory And ContactCategoryEnum.School) = ContactCategoryEnum.School
    End Get
  End Property

  Public ReadOnly Property IsCentre As Boolean
    Get
      Return (ContactCategory And ContactCategoryEnum.Centre) = ContactCategoryEnum.Centre
    End Get
  End Property

  Public ReadOnly Property IsTeacher As Boolean
    Get
      Return (ContactCategory And ContactCategoryEnum.Teacher) = ContactCategoryEnum.Teacher
    End Get
  End Property

  Public ReadOnly Property isParentGuardian As Boolean
    Get
      ' From here several tests use literal bit values instead of enum members; each still checks
      ' exactly one bit the same way.
      Return (ContactCategory And 64) = 64
    End Get
  End Property

  Public ReadOnly Property isProspect As Boolean
    Get
      Return (ContactCategory And 128) = 128
    End Get
  End Property

  Public ReadOnly Property isGeneralContact As Boolean
    Get
      Return (ContactCategory And 256) = 256
    End Get
  End Property

  Public ReadOnly Property IsPupil As Boolean
    Get
      Return (ContactCategory And ContactCategoryEnum.Pupil) = ContactCategoryEnum.Pupil
    End Get
  End Property

  Public ReadOnly Property isEmployee As Boolean
    Get
      Return (ContactCategory And 1024) = 1024
    End Get
  End Property

  Public ReadOnly Property isBank As Boolean
    Get
      Return (ContactCategory And 2048) = 2048
    End Get
  End Property

  Public ReadOnly Property isNTD As Boolean
    Get
      Return (ContactCategory And 4096) = 4096
    End Get
  End Property

  Public ReadOnly Property isNTC As Boolean
    Get
      Return (ContactCategory And 8192) = 8192
    End Get
  End Property

  ''' <summary>
  ''' Every value is a distinct power of two, so members combine with Or inside ContactCategory;
  ''' they are declared out of numeric order.
  ''' </summary>
  Enum ContactCategoryEnum As Integer
    <Description("None")>
    None = 0
    <Description("User")>
    User = 1
    <Description("XperiosTeacher")>
    XperiosTeacher = 1024
    <Description("Prospect")>
    Prospect = 128
    <Description("Centre")>
    Centre = 16
    <Description("Repairer")>
    Repairer = 16384
    <Description("Debtor")>
    Debtor = 2
    <Description("ParentGuardian")>
    ParentGuardian = 256
    <Description("Teacher")>
    Teacher = 32
    <Description("XperiosCustomer")>
    XperiosCustomer = 32768
    <Description("Crediror")>
    Creditor = 4
    <Description("Pupil")>
    Pupil = 512
    <Description("Booker")>
    Booker = 64
    <Description("School")>
    School = 8
    <Description("XperiosUser")>
    XperiosUser = 8192
    ' The names the descriptions above keep, and the parent of a school activity sign-up.
    XperiosTeacher2 = XperiosCustomer
    ''' <summary>
    ''' These aliases share values with other members, so ToString or Enum.GetName on 32768, 4 or
    ''' 256 may return either name.
    ''' </summary>
    Crediror = Creditor
    Parent = ParentGuardian
  End Enum

#End Region

End Class
