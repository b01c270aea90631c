' Represents a selectable signup option as a record-card model and builds its SQLite table. The
' overridden properties give the base class a display text (SignupDsc), the fixed table name
' tblSignupOption, and the SignupOption key as the record's unique ID. GetCreateSQLite returns the
' CREATE TABLE and the tblSyncTables registration, with no indexes.
Imports System.Text
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class SignupOptionModel
  Inherits RecordCardBaseModel

  <DataMember>
  Public Property SignupOption As Guid = System.Guid.NewGuid
  <DataMember>
  Public Property SignupDsc As String = ""
  <DataMember>
  Public Property SignupFullDsc As String = ""
  <DataMember>
  Public Property TemplateNo As Integer? = Nothing

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return SignupDsc
    End Get
  End Property
  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      ' This name is fixed and ignores the Master suffix that GetCreateSQLite can add to the table
      ' it creates.
      Return "tblSignupOption"
    End Get
  End Property
  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return SignupOption
    End Get
  End Property

  Public Sub New()
    ' Archive is not declared in this class. The constructor sets it so a new option starts
    ' unarchived, matching the non-null Archive bit column.
    Archive = False
  End Sub

  Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblSignupOption"
    If UseMasterDatabase = True Then TableName &= "Master"

    'Create table
    Dim CreateSQLite As New List(Of String)
    Dim TableSQLite As New StringBuilder
    TableSQLite.AppendLine("CREATE TABLE " & TableName & "(")
    TableSQLite.AppendLine("  [SignupOption] [text]  Not NULL Primary Key, ")
    TableSQLite.AppendLine("  [SignupDsc] [nvarchar]  Not NULL, ")
    TableSQLite.AppendLine("  [SignupFullDsc] [nvarchar]  Not NULL, ")
    TableSQLite.AppendLine("  [TemplateNo] [int]  NULL, ")
    TableSQLite.AppendLine("  [Archive] [bit]  Not NULL, ")
    TableSQLite.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    TableSQLite.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    TableSQLite.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    CreateSQLite.Add(TableSQLite.ToString)

    'Import table
    CreateSQLite.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    CreateSQLite.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return CreateSQLite
  End Function

End Class
