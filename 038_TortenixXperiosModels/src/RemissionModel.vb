' Describes a remission record: a percentage or fixed-value reduction with online and
' schools-portal flags, an evidence flag, optional funding and service-type links, a service
' category group and a school-year range. Its properties map one-to-one onto the SQLite columns
' built by GetCreateSQLite, so a new property needs a matching column there. The overridden record
' properties give the base record type this record's description, table name and key.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class RemissionModel
  Inherits RecordCardBaseModel

  ''' <summary>
  ''' Remission
  ''' </summary>
  <DataMember>
  Public Property Remission As Guid = Guid.NewGuid

  ''' <summary>
  ''' Remission Dsc
  ''' </summary>
  <DataMember>
  Public Property RemissionDsc As String = ""

  ''' <summary>
  ''' RemissionFullDsc
  ''' </summary>
  <DataMember>
  Public Property RemissionFullDsc As String = ""

  ''' <summary>
  ''' Remission Type - P - percentge , V - value
  ''' </summary>
  <DataMember>
  Public Property RemissionType As String = RemissionModel.RemissionTypeEnum.PercentageRemission
  ''' <summary>
  ''' String constants rather than an Enum, so RemissionType stays a plain string holding "P" or
  ''' "V"; nothing here stops other strings being assigned to it.
  ''' </summary>
  Public Class RemissionTypeEnum 'Use this class for the key values used in the system 
    Public Const PercentageRemission As String = "P"
    Public Const ValueRemission As String = "V"
  End Class

  ''' <summary>
  ''' RemissionValue
  ''' </summary>
  <DataMember>
  Public Property RemissionValue As Single = 0

  ''' <summary>
  ''' Available Online
  ''' </summary>
  <DataMember>
  Public Property AvailableOnline As Boolean = False

  ''' <summary>
  ''' Available To Schools Portal
  ''' </summary>
  <DataMember>
  Public Property AvailableForSchoolsPortal As Boolean = False

  ''' <summary>
  ''' Request Evidence
  ''' </summary>
  <DataMember>
  Public Property RequestEvidence As Boolean = False

  ''' <summary>
  ''' Funding
  ''' </summary>
  <DataMember>
  Public Property Funding As Guid?

  ''' <summary>
  ''' Service Type Category Group
  ''' </summary>
  <DataMember>
  Public Property ServiceTypeCategoryGroup As Integer = ServiceTypeCategoryGroupEnum.CentreTuition

  ''' <summary>
  ''' Each value is a distinct single bit (1, 2, 4 up to 256) and is stored as an integer in
  ''' ServiceTypeCategoryGroup. Declaration order differs from numeric order (ResourceHire 16 sits
  ''' before HomeTuition 4), so the numbers, not their position, identify a group. The Description
  ''' attributes supply display text.
  ''' </summary>
  Enum ServiceTypeCategoryGroupEnum
    <Description("Centre Tuition")> CentreTuition = 1
    <Description("School Tuition")> SchoolTuition = 2
    <Description("Resource Hire")> ResourceHire = 16
    <Description("HomeTuition")> HomeTuition = 4
    <Description("Group Membership")> GroupMembership = 8
    <Description("Events")> Events = 64
    <Description("Auditions")> Auditions = 32
    <Description("Exams")> Exams = 128
    <Description("Studies")> Studies = 256
  End Enum

  ''' <summary>
  ''' Service Type
  ''' </summary>
  <DataMember>
  Public Property ServiceType As Guid?

  ''' <summary>
  ''' From School Year
  ''' </summary>
  <DataMember>
  Public Property FromSchoolYear As Byte = 0
  ''' <summary>
  ''' To School Year
  ''' </summary>
  <DataMember>
  Public Property ToSchoolYear As Byte = 0


  ''' <summary>
  ''' Returns the user-entered RemissionDsc, so it is empty until that is set.
  ''' </summary>
  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return RemissionDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblRemission"
    End Get
  End Property

  ''' <summary>
  ''' The key is the Guid generated when the model is created, unless Remission is later assigned.
  ''' </summary>
  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return Remission
    End Get
  End Property

  Public Sub New()
    Archive = False
  End Sub

  ''' <summary>
  ''' Returns statements in run order: the table, two indexes, then the sync-table row; the indexes
  ''' need the table to exist first. With UseMasterDatabase True the name becomes
  ''' tblRemissionMaster, and index names follow it, for example tblRemissionMaster_Funding.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblRemission"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Dim subSQLList As List(Of String) = New List(Of String)
    Dim subsbSQL As StringBuilder = New StringBuilder
    subsbSQL.AppendLine("CREATE TABLE " & TableName & "(")
    subsbSQL.AppendLine("  [Remission] [text]  Not NULL Primary Key, ")
    subsbSQL.AppendLine("  [RemissionDsc] [nvarchar]  Not NULL, ")
    subsbSQL.AppendLine("  [RemissionFullDsc] [nvarchar]  Not NULL, ")
    subsbSQL.AppendLine("  [RemissionType] [nvarchar]  Not NULL, ")
    subsbSQL.AppendLine("  [RemissionValue] [real]  Not NULL, ")
    subsbSQL.AppendLine("  [AvailableOnline] [bit]  Not NULL, ")
    subsbSQL.AppendLine("  [AvailableForSchoolsPortal] [bit]  Not NULL, ")
    subsbSQL.AppendLine("  [RequestEvidence] [bit]  Not NULL, ")
    ' Funding and ServiceType are nullable Guids, so they are the only data columns that allow
    ' NULL; Guids are stored as text.
    subsbSQL.AppendLine("  [Funding] [text]  NULL, ")
    subsbSQL.AppendLine("  [ServiceTypeCategoryGroup] [int]  Not NULL, ")
    subsbSQL.AppendLine("  [ServiceType] [text]  NULL, ")
    subsbSQL.AppendLine("  [FromSchoolYear] [tinyint]  Not NULL, ")
    subsbSQL.AppendLine("  [ToSchoolYear] [tinyint]  Not NULL, ")
    ' Archive and the three columns after it are not declared in this class; the constructor shows
    ' Archive coming from the base record type.
    subsbSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
    subsbSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    subsbSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    subsbSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    subSQLList.Add(subsbSQL.ToString)

    subsbSQL = New StringBuilder
    subsbSQL.AppendLine("CREATE INDEX " & TableName & "_Funding On " & TableName & " (Funding)")
    subSQLList.Add(subsbSQL.ToString)

    subsbSQL = New StringBuilder
    subsbSQL.AppendLine("CREATE INDEX " & TableName & "_ServiceType On " & TableName & " (ServiceType)")
    subSQLList.Add(subsbSQL.ToString)

    ' Deleting before inserting keeps a single tblSyncTables row per table name when these two
    ' statements run again.
    subSQLList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    subSQLList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return subSQLList
  End Function

End Class
