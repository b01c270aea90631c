' Defines serializable models for a prospectus item and its subject links, and the SQLite
' statements that build their local tables. Each model's constructor assigns a fresh Guid key and
' defaults that fit the NOT NULL rules of its table. Each shared GetCreateSQLite builds a list of
' statements meant to run in order: the table first, then its indexes, then the table's entry in
' tblSyncTables. AddProspectusItemSubject and AddProspectusItemLanguage create child records that
' carry the parent's key and attach them to the parent's lists.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Text
Imports Tortenix.Xperios.Core

#Region "ProspectusItemModel"
''' <summary>
''' ProspectusItem Model Class
''' </summary>
Public Class ProspectusItemModel
  Inherits ListBaseModel

#Region "Properties"
  ''' <summary>
  ''' The properties map to the columns that GetCreateSQLite creates, by the same names. Nullable
  ''' Guid properties match the columns declared NULL, and value-type properties match the NOT NULL
  ''' columns.
  ''' </summary>
  <DataMember()>
  Public Property ProspectusItem() As Guid

  <DataMember()>
  Public Property Prospectus() As Guid?

  <DataMember()>
  Public Property VenueID() As Guid?

  <DataMember()>
  Public Property ServiceType() As Guid

  <DataMember()>
  Public Property HireAvailable() As Boolean

  <DataMember()>
  Public Property AdditionalInformationForm() As Guid?

  <DataMember()>
  Public Property HireInformationForm() As Guid?

  <DataMember()>
  Public Property RequestCurrentLevel() As Boolean

  <DataMember()>
  Public Property AgeFrom() As Byte

  <DataMember()>
  Public Property AgeTo() As Byte

  <DataMember()>
  Public Property FromSchoolYear() As Integer

  <DataMember()>
  Public Property ToSchoolYear() As Integer

  <DataMember()>
  Public Property TeacherID() As Guid?

  <DataMember()>
  Public Property Activity() As Guid?

  <DataMember()>
  Public Property ResourceGroup() As Guid?

  <DataMember()>
  Public Property ActivityRate1() As Guid?

  <DataMember()>
  Public Property ActivityRate2() As Guid?

  <DataMember()>
  Public Property ActivityRate3() As Guid?

  <DataMember()>
  Public Property ActivityRate4() As Guid?

  <DataMember()>
  Public Property VATCode() As Guid

  ''' <summary>
  ''' Holds a FrequencyEnum value stored as a Byte, which fits all four members (0 to 3). It is
  ''' stored in the tinyint Frequency column.
  ''' </summary>
  <DataMember()>
  Public Property Frequency() As Byte

  <DataMember()>
  Public Property MinimumFrequencyUnit() As Integer

  <DataMember()>
  Public Property MaximumFrequencyUnit() As Integer

  <DataMember()>
  Public Property ActivityPlan() As Guid?

  <DataMember()>
  Public Property TeacherApprovalRequired() As Boolean

  <DataMember()>
  Public Property LinkedToTerms() As Boolean

  <DataMember()>
  Public Property Term1Sessions() As Integer

  <DataMember()>
  Public Property Term2Sessions() As Integer

  <DataMember()>
  Public Property Term3Sessions() As Integer

  <DataMember()>
  Public Property Term4Sessions() As Integer

  <DataMember()>
  Public Property Term5Sessions() As Integer

  <DataMember()>
  Public Property Term6Sessions() As Integer

  <DataMember()>
  Public Property MoreInfoURL() As String

  <DataMember()>
  Public Property PurchaseNotes() As String

  <DataMember()>
  Public Property RequiresQuantity() As Boolean

  <DataMember()>
  Public Property Archive() As Boolean

  ''' <summary>
  ''' Both child lists are created in the constructor, so the Add methods can append to them without
  ''' a null check.
  ''' </summary>
  <DataMember()>
  Public Property ProspectusItemSubjectModels() As List(Of ProspectusItemSubjectModel)

  <DataMember()>
  Public Property ProspectusItemLanguageModels() As List(Of ProspectusItemLanguageModel)

#End Region

#Region "Enumerations"
  ''' <summary>
  ''' The Description attributes give display text that can be read through reflection. Hourly has
  ''' no Description, so any such lookup has no text to find for it.
  ''' </summary>
  Public Enum FrequencyEnum
    <Description("None")>
    None = 0
    <Description("Daily")>
    Daily = 1
    <Description("Termly")>
    Termly = 2
    ' A frequency the prospectus item screen tests for beside Daily; no item of this program is given it.
    Hourly = 3
  End Enum
#End Region

#Region "Constructors"
  Public Sub New()
    ' A new item gets its own key at once. Child records made later through the Add methods copy
    ' this value, so it should be settled before any children are added.
    Me.ProspectusItem = Guid.NewGuid
    Me.Prospectus = Nothing
    Me.VenueID = Nothing
    Me.ServiceType = Guid.Empty
    Me.HireAvailable = False
    Me.AdditionalInformationForm = Nothing
    Me.HireInformationForm = Nothing
    Me.RequestCurrentLevel = False
    ' Assigning Nothing to a value type in VB gives that type's default. AgeFrom, the school
    ' years, the frequency units and the term session counts all become 0, never null. This suits
    ' their NOT NULL columns.
    Me.AgeFrom = Nothing
    Me.AgeTo = Nothing
    Me.FromSchoolYear = Nothing
    Me.ToSchoolYear = Nothing
    Me.TeacherID = Nothing
    Me.Activity = Nothing
    Me.ResourceGroup = Nothing
    Me.ActivityRate1 = Nothing
    Me.ActivityRate2 = Nothing
    Me.ActivityRate3 = Nothing
    Me.ActivityRate4 = Nothing
    ' VATCode and ServiceType are non-nullable Guids with NOT NULL columns. They start as
    ' Guid.Empty rather than Nothing.
    Me.VATCode = Guid.Empty
    ' Nothing here gives the Byte value 0, which equals FrequencyEnum.None.
    Me.Frequency = Nothing
    Me.MinimumFrequencyUnit = Nothing
    Me.MaximumFrequencyUnit = Nothing
    Me.ActivityPlan = Nothing
    Me.TeacherApprovalRequired = False
    Me.LinkedToTerms = False
    Me.Term1Sessions = Nothing
    Me.Term2Sessions = Nothing
    Me.Term3Sessions = Nothing
    Me.Term4Sessions = Nothing
    Me.Term5Sessions = Nothing
    Me.Term6Sessions = Nothing
    ' Empty strings, not Nothing, so the NOT NULL nvarchar columns have a value.
    Me.MoreInfoURL = ""
    Me.PurchaseNotes = ""
    Me.RequiresQuantity = False
    Me.Archive = False
    Me.ProspectusItemSubjectModels = New List(Of ProspectusItemSubjectModel)
    Me.ProspectusItemLanguageModels = New List(Of ProspectusItemLanguageModel)
  End Sub

#End Region

#Region "GetCreateSQLite"
  ''' <summary>
  ''' Returns seventeen statements: CREATE TABLE, fourteen CREATE INDEX statements, then a delete
  ''' and an insert on tblSyncTables. Each index refers to the table, so the list must run in its
  ''' given order.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblProspectusItem"
    If UseMasterDatabase = True Then
      ' For example, True gives "tblProspectusItemMaster", and the index names follow as
      ' "tblProspectusItemMaster_Activity". This keeps master and non-master index names distinct.
      TableName = TableName & "Master"
    End If
    Dim ReturnString As New List(Of String)
    Dim stb As New StringBuilder
    stb.AppendLine("CREATE TABLE " & TableName & "(")
    stb.AppendLine("  [ProspectusItem] [text]  Not NULL Primary Key, ")
    stb.AppendLine("  [Prospectus] [text]  NULL, ")
    stb.AppendLine("  [VenueID] [text]  NULL, ")
    stb.AppendLine("  [ServiceType] [text]  Not NULL, ")
    stb.AppendLine("  [HireAvailable] [bit]  Not NULL, ")
    stb.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
    stb.AppendLine("  [HireInformationForm] [text]  NULL, ")
    stb.AppendLine("  [RequestCurrentLevel] [bit]  Not NULL, ")
    stb.AppendLine("  [AgeFrom] [tinyint]  Not NULL, ")
    stb.AppendLine("  [AgeTo] [tinyint]  Not NULL, ")
    stb.AppendLine("  [FromSchoolYear] [int]  Not NULL, ")
    stb.AppendLine("  [ToSchoolYear] [int]  Not NULL, ")
    stb.AppendLine("  [TeacherID] [text]  NULL, ")
    stb.AppendLine("  [Activity] [text]  NULL, ")
    stb.AppendLine("  [ResourceGroup] [text]  NULL, ")
    stb.AppendLine("  [ActivityRate1] [text]  NULL, ")
    stb.AppendLine("  [ActivityRate2] [text]  NULL, ")
    stb.AppendLine("  [ActivityRate3] [text]  NULL, ")
    stb.AppendLine("  [ActivityRate4] [text]  NULL, ")
    stb.AppendLine("  [VATCode] [text]  Not NULL, ")
    stb.AppendLine("  [Frequency] [tinyint]  Not NULL, ")
    stb.AppendLine("  [MinimumFrequencyUnit] [int]  Not NULL, ")
    stb.AppendLine("  [MaximumFrequencyUnit] [int]  Not NULL, ")
    stb.AppendLine("  [ActivityPlan] [text]  NULL, ")
    stb.AppendLine("  [TeacherApprovalRequired] [bit]  Not NULL, ")
    stb.AppendLine("  [LinkedToTerms] [bit]  Not NULL, ")
    stb.AppendLine("  [Term1Sessions] [int]  Not NULL, ")
    stb.AppendLine("  [Term2Sessions] [int]  Not NULL, ")
    stb.AppendLine("  [Term3Sessions] [int]  Not NULL, ")
    stb.AppendLine("  [Term4Sessions] [int]  Not NULL, ")
    stb.AppendLine("  [Term5Sessions] [int]  Not NULL, ")
    stb.AppendLine("  [Term6Sessions] [int]  Not NULL, ")
    stb.AppendLine("  [MoreInfoURL] [nvarchar]  Not NULL, ")
    stb.AppendLine("  [PurchaseNotes] [nvarchar]  Not NULL, ")
    stb.AppendLine("  [RequiresQuantity] [bit]  Not NULL, ")
    stb.AppendLine("  [Archive] [bit]  Not NULL, ")
    ' RecordDeleted, ModifiedDateTime and LastSyncDateTime are columns with no matching property
    ' declared in this class.
    stb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    stb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    stb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    ReturnString.Add(stb.ToString)
    ' A new StringBuilder for each statement means each list entry holds exactly one statement.
    stb = New StringBuilder
    stb.AppendLine("CREATE INDEX " & TableName & "_Activity On " & TableName & " (Activity)")
    ReturnString.Add(stb.ToString)
    stb = New StringBuilder
    stb.AppendLine("CREATE INDEX " & TableName & "_ActivityPlan On " & TableName & " (ActivityPlan)")
    ReturnString.Add(stb.ToString)
    stb = New StringBuilder
    stb.AppendLine("CREATE INDEX " & TableName & "_ActivityRate1 On " & TableName & " (ActivityRate1)")
    ReturnString.Add(stb.ToString)
    stb = New StringBuilder
    stb.AppendLine("CREATE INDEX " & TableName & "_ActivityRate2 On " & TableName & " (ActivityRate2)")
    ReturnString.Add(stb.ToString)
    stb = New StringBuilder
    stb.AppendLine("CREATE INDEX " & TableName & "_ActivityRate3 On " & TableName & " (ActivityRate3)")
    ReturnString.Add(stb.ToString)
    stb = New StringBuilder
    stb.AppendLine("CREATE INDEX " & TableName & "_ActivityRate4 On " & TableName & " (ActivityRate4)")
    ReturnString.Add(stb.ToString)
    stb = New StringBuilder
    stb.AppendLine("CREATE INDEX " & TableName & "_VenueID On " & TableName & " (VenueID)")
    ReturnString.Add(stb.ToString)
    stb = New StringBuilder
    stb.AppendLine("CREATE INDEX " & TableName & "_AdditionalInformationForm On " & TableName & " (AdditionalInformationForm)")
    ReturnString.Add(stb.ToString)
    stb = New StringBuilder
    stb.AppendLine("CREATE INDEX " & TableName & "_HireInformationForm On " & TableName & " (HireInformationForm)")
    ReturnString.Add(stb.ToString)
    stb = New StringBuilder
    stb.AppendLine("CREATE INDEX " & TableName & "_Prospectus On " & TableName & " (Prospectus)")
    ReturnString.Add(stb.ToString)
    stb = New StringBuilder
    stb.AppendLine("CREATE INDEX " & TableName & "_ResourceGroup On " & TableName & " (ResourceGroup)")
    ReturnString.Add(stb.ToString)
    stb = New StringBuilder
    stb.AppendLine("CREATE INDEX " & TableName & "_ServiceType On " & TableName & " (ServiceType)")
    ReturnString.Add(stb.ToString)
    stb = New StringBuilder
    stb.AppendLine("CREATE INDEX " & TableName & "_TeacherID On " & TableName & " (TeacherID)")
    ReturnString.Add(stb.ToString)
    stb = New StringBuilder
    stb.AppendLine("CREATE INDEX " & TableName & "_VATCode On " & TableName & " (VATCode)")
    ReturnString.Add(stb.ToString)

    ' Deleting the table's row before inserting it means a repeat run leaves one registration for
    ' the table, not two.
    ReturnString.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    ' The second value differs per table: this table registers 9, and the subject table registers
    ' 1.
    ReturnString.Add("Insert into tblSyncTables values ('" & TableName & "',9)")
    Return ReturnString
  End Function

#End Region

#Region "AddProspectusItemSubject"
  ''' <summary>
  ''' The new subject link gets its own key from its constructor and takes this item's key as its
  ''' parent. The caller must still set Subject, which stays Guid.Empty until then. The same object
  ''' is both returned and stored in the list, so later edits to it also show in
  ''' ProspectusItemSubjectModels.
  ''' </summary>
  Public Function AddProspectusItemSubject() As Tortenix.Xperios.Models.ProspectusItemSubjectModel
    Dim Result As New Tortenix.Xperios.Models.ProspectusItemSubjectModel
    Result.ProspectusItem = Me.ProspectusItem
    Me.ProspectusItemSubjectModels.Add(Result)
    Return Result
  End Function

#End Region

#Region "AddProspectusItemLanguage"
  ''' <summary>
  ''' Works the same way as AddProspectusItemSubject, but for a language record. The record is
  ''' appended to ProspectusItemLanguageModels with this item's key set as its parent.
  ''' </summary>
  Public Function AddProspectusItemLanguage() As Tortenix.Xperios.Models.ProspectusItemLanguageModel
    Dim Result As New Tortenix.Xperios.Models.ProspectusItemLanguageModel
    Result.ProspectusItem = Me.ProspectusItem
    Me.ProspectusItemLanguageModels.Add(Result)
    Return Result
  End Function

#End Region

End Class
#End Region

#Region "ProspectusItemSubjectModel"
''' <summary>
''' ProspectusItemSubject Model Class
''' </summary>
Public Class ProspectusItemSubjectModel
  Inherits ListBaseModel

#Region "Properties"
  ''' <summary>
  ''' Each row links one prospectus item to one subject and has a key of its own.
  ''' </summary>
  <DataMember()>
  Public Property ProspectusItemSubject() As Guid

  <DataMember()>
  Public Property ProspectusItem() As Guid

  <DataMember()>
  Public Property Subject() As Guid

#End Region

#Region "Constructors"
  ''' <summary>
  ''' ProspectusItem and Subject start as Guid.Empty. AddProspectusItemSubject fills ProspectusItem,
  ''' and the caller must set Subject.
  ''' </summary>
  Public Sub New()
    Me.ProspectusItemSubject = Guid.NewGuid
    Me.ProspectusItem = Guid.Empty
    Me.Subject = Guid.Empty
  End Sub

#End Region

#Region "GetCreateSQLite"
  ''' <summary>
  ''' Follows the same pattern as the prospectus item's GetCreateSQLite and returns five statements.
  ''' Indexing ProspectusItem and Subject supports lookups from either side of the link.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblProspectusItemSubject"
    If UseMasterDatabase = True Then
      TableName = TableName & "Master"
    End If
    Dim ReturnString As New List(Of String)
    Dim stb As New StringBuilder
    stb.AppendLine("CREATE TABLE " & TableName & "(")
    stb.AppendLine("  [ProspectusItemSubject] [text]  Not NULL Primary Key, ")
    stb.AppendLine("  [ProspectusItem] [text]  Not NULL, ")
    stb.AppendLine("  [Subject] [text]  Not NULL, ")
    stb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    stb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    stb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    ReturnString.Add(stb.ToString)
    stb = New StringBuilder
    stb.AppendLine("CREATE INDEX " & TableName & "_ProspectusItem On " & TableName & " (ProspectusItem)")
    ReturnString.Add(stb.ToString)
    stb = New StringBuilder
    stb.AppendLine("CREATE INDEX " & TableName & "_Subject On " & TableName & " (Subject)")
    ReturnString.Add(stb.ToString)

    ReturnString.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    ' This table registers 1 in tblSyncTables. Removing the existing row first keeps a rerun from
    ' adding a second entry.
    ReturnString.Add("Insert into tblSyncTables values ('" & TableName & "',1)")
    Return ReturnString
  End Function

#End Region

End Class
#End Region
