''' <summary>
''' Holds one piece of evidence for a group member (description, media type, file extension, link
''' and date provided) as data-contract properties, and builds the SQLite statements that create its
''' table. The constructor gives each new record its own GroupEvidence key and fills the rest with
''' empty or current values. GetCreateSQLite returns the create-table, index and sync-registration
''' statements in the order they have to run.
''' </summary>
Public Class GroupEvidenceModel
  Inherits Core.ListBaseModel

  Private _GroupEvidence As Guid
  <Runtime.Serialization.DataMember()> Public Property GroupEvidence As Guid
    Get
      Return _GroupEvidence
    End Get
    Set(value As Guid)
      _GroupEvidence = value
    End Set
  End Property

  Private _GroupMemberID As Guid
  <Runtime.Serialization.DataMember()> Public Property GroupMemberID As Guid
    Get
      Return _GroupMemberID
    End Get
    Set(value As Guid)
      _GroupMemberID = value
    End Set
  End Property

  Private _GroupEvidenceDsc As String
  <Runtime.Serialization.DataMember()> Public Property GroupEvidenceDsc As String
    Get
      Return _GroupEvidenceDsc
    End Get
    Set(value As String)
      _GroupEvidenceDsc = value
    End Set
  End Property

  Private _MediaType As String
  <Runtime.Serialization.DataMember()> Public Property MediaType As String
    Get
      Return _MediaType
    End Get
    Set(value As String)
      _MediaType = value
    End Set
  End Property

  Private _FileExtension As String
  <Runtime.Serialization.DataMember()> Public Property FileExtension As String
    Get
      Return _FileExtension
    End Get
    Set(value As String)
      _FileExtension = value
    End Set
  End Property

  Private _LinkURL As String
  <Runtime.Serialization.DataMember()> Public Property LinkURL As String
    Get
      Return _LinkURL
    End Get
    Set(value As String)
      _LinkURL = value
    End Set
  End Property

  Private _DateEvidenceProvided As DateTime
  <Runtime.Serialization.DataMember()> Public Property DateEvidenceProvided As DateTime
    Get
      Return _DateEvidenceProvided
    End Get
    Set(value As DateTime)
      _DateEvidenceProvided = value
    End Set
  End Property

  ''' <summary>
  ''' Strings start as empty strings instead of Nothing, so a new record can be written to the Not
  ''' NULL text columns. GroupMemberID stays Guid.Empty until a caller sets the member it belongs
  ''' to. DateEvidenceProvided takes local time.
  ''' </summary>
  Sub New()
    GroupEvidence = Guid.NewGuid
    GroupMemberID = Guid.Empty
    GroupEvidenceDsc = ""
    MediaType = ""
    FileExtension = ""
    LinkURL = ""
    DateEvidenceProvided = Date.Now
  End Sub

  ''' <summary>
  ''' With UseMasterDatabase True the table becomes tblGroupEvidenceMaster and its index becomes
  ''' tblGroupEvidenceMaster_GroupMemberID, so both table sets can exist in one database. The index
  ''' statement comes after the table because it needs the table to exist.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName = "tblGroupEvidence"
    If UseMasterDatabase Then TableName &= "Master"

    Dim Ret As New List(Of String)
    Dim SB As Text.StringBuilder

    'Create Table
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE TABLE " & TableName & "(")
    SB.AppendLine("  [GroupEvidence] [text]  Not NULL Primary Key, ")
    SB.AppendLine("  [GroupMemberID] [text]  Not NULL, ")
    SB.AppendLine("  [GroupEvidenceDsc] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [MediaType] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [FileExtension] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [LinkURL] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [DateEvidenceProvided] [datetime]  Not NULL, ")
    SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    Ret.Add(SB.ToString)

    'Add Index
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_GroupMemberID On " & TableName & " (GroupMemberID)")
    Ret.Add(SB.ToString)


    ' Deleting before inserting leaves exactly one tblSyncTables row for this table name, even
    ' when the script runs again.
    Ret.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    Ret.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return Ret
  End Function

End Class
