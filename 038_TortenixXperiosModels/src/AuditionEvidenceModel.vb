' Each evidence entry belongs to an audition applicant and holds a description, media type, file
' extension, link and the date the evidence was provided, under a fresh Guid key.
' AuditionApplicantModel keeps no list or Add function for these entries, so whoever creates one
' must set its AuditionApplicant link, which otherwise stays Guid.Empty. GetCreateSQLite creates
' the matching table, indexes the applicant link and registers the table in tblSyncTables.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class AuditionEvidenceModel : Inherits ListBaseModel

  ''' <summary>
  ''' Field: AuditionEvidence
  ''' </summary>
  ''' <value>uniqueidentifier</value>
  <DataMember()> Public Property AuditionEvidence As Guid = Guid.NewGuid
  ''' <summary>
  ''' Field: AuditionApplicant
  ''' </summary>
  ''' <value>uniqueidentifier</value>
  <DataMember()> Public Property AuditionApplicant As Guid = Guid.Empty
  ''' <summary>
  ''' Field: AuditionEvidenceDsc
  ''' </summary>
  ''' <value>nvarchar(200)</value>
  <DataMember()> Public Property AuditionEvidenceDsc As String = ""
  ''' <summary>
  ''' Field: MediaType
  ''' </summary>
  ''' <value>nvarchar(50)</value>
  <DataMember()> Public Property MediaType As String = ""
  ''' <summary>
  ''' Field: FileExtension
  ''' </summary>
  ''' <value>nvarchar(20)</value>
  <DataMember()> Public Property FileExtension As String = ""
  ''' <summary>
  ''' Field: LinkURL
  ''' </summary>
  ''' <value>nvarchar(1000)</value>
  <DataMember()> Public Property LinkURL As String = ""
  ''' <summary>
  ''' Field: DateEvidenceProvided
  ''' </summary>
  ''' <value>datetime</value>
  <DataMember()> Public Property DateEvidenceProvided As Date = Date.Now

  ''' <summary>
  ''' Property initializers such as Date.Now run for each new instance, so DateEvidenceProvided
  ''' takes the local clock time, with time of day, at construction.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Returns statements to run in list order. UseMasterDatabase turns the name into
  ''' "tblAuditionEvidenceMaster", and the string properties default to "", which satisfies the Not
  ''' NULL nvarchar columns.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblAuditionEvidence"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If
    Dim Ret As New List(Of String)
    Dim SQL As New StringBuilder
    SQL.AppendLine("CREATE TABLE " & TableName & "(")
    SQL.AppendLine("  [AuditionEvidence] [text]  Not NULL Primary Key, ")
    SQL.AppendLine("  [AuditionApplicant] [text]  Not NULL, ")
    SQL.AppendLine("  [AuditionEvidenceDsc] [nvarchar]  Not NULL, ")
    SQL.AppendLine("  [MediaType] [nvarchar]  Not NULL, ")
    SQL.AppendLine("  [FileExtension] [nvarchar]  Not NULL, ")
    SQL.AppendLine("  [LinkURL] [nvarchar]  Not NULL, ")
    ' Not NULL is met by default, because the initializer gives DateEvidenceProvided a value from
    ' construction on.
    SQL.AppendLine("  [DateEvidenceProvided] [datetime]  Not NULL, ")
    SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_AuditionApplicant On " & TableName & " (AuditionApplicant)")
    Ret.Add(SQL.ToString)

    ' Delete then insert keeps a single tblSyncTables row for this table name.
    Ret.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    Ret.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return Ret
  End Function

End Class
