''' <summary>
''' Describes one note-of-interest area record that can be serialized as a data contract, and
''' produces the SQLite statements that create its table. The overridden record properties expose
''' the record's description, its table name and its key, and the constructor clears the inherited
''' Archive flag. GetCreateSQLite returns its statements in a fixed order: it creates the table,
''' then indexes TortenixForm, then replaces this table's row in tblSyncTables.
''' </summary>
Public Class NoteOfInterestAreaModel
  Inherits Xperios.Core.RecordCardBaseModel

  ''' <summary>
  ''' Primary key. Each new instance starts with a fresh Guid, and RecordUniqueID returns this
  ''' value.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property NoteOfInterestArea() As Guid = Guid.NewGuid
  <Runtime.Serialization.DataMember()> Public Property NoteOfInterestDsc() As String = ""
  <Runtime.Serialization.DataMember()> Public Property NoteOfInterestFullDsc() As String = ""
  ''' <summary>
  ''' Stays Guid.Empty until it is set. It is stored in a text column, and the statements below
  ''' index it.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property TortenixForm() As Guid = Guid.Empty
  <Runtime.Serialization.DataMember()> Public Property NoteOfInterestProgressInfo() As String = ""
  <Runtime.Serialization.DataMember()> Public Property ServiceTypeNoteOfInterest() As Boolean = False
  <Runtime.Serialization.DataMember()> Public Property ShowInCatalog() As Boolean = False

  ''' <summary>
  ''' Returns the record's own description rather than a fixed type name, so it is empty until
  ''' NoteOfInterestDsc is set.
  ''' </summary>
  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return NoteOfInterestDsc
    End Get
  End Property
  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblNoteOfInterestArea"
    End Get
  End Property
  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return NoteOfInterestArea
    End Get
  End Property

  ''' <summary>
  ''' Archive is not declared in this class, so it comes from the base class. The constructor sets
  ''' it to False for each new record.
  ''' </summary>
  Public Sub New()
    Archive = False
  End Sub

  <Runtime.Serialization.DataMember()> Public Property AllowOrganisation() As Boolean = False

  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblNoteOfInterestArea"
    ' With True the name becomes tblNoteOfInterestAreaMaster. Every later statement uses that
    ' suffixed name, including the index name tblNoteOfInterestAreaMaster_TortenixForm.
    If UseMasterDatabase = True Then TableName &= "Master"
    Dim ret As New List(Of String)
    Dim sb As New Text.StringBuilder
    sb.AppendLine("CREATE TABLE " & TableName & "(")
    ' Guids go in text columns and Booleans in bit columns. The Archive column and the last three
    ' columns have no matching property declared in this class.
    sb.AppendLine("  [NoteOfInterestArea] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [NoteOfInterestDsc] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [NoteOfInterestFullDsc] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [TortenixForm] [text]  Not NULL, ")
    sb.AppendLine("  [NoteOfInterestProgressInfo] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [ServiceTypeNoteOfInterest] [bit]  Not NULL, ")
    sb.AppendLine("  [ShowInCatalog] [bit]  Not NULL, ")
    sb.AppendLine("  [Archive] [bit]  Not NULL, ")
    sb.AppendLine("  [AllowOrganisation] [bit]  Not NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    ret.Add(sb.ToString)
    sb = New Text.StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_TortenixForm On " & TableName & " (TortenixForm)")
    ret.Add(sb.ToString)
    ' The delete runs before the insert, so running the list again leaves exactly one
    ' tblSyncTables row for this table name.
    ret.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    ret.Add("Insert into tblSyncTables values ('" & TableName & "',1)")
    Return ret
  End Function

End Class
