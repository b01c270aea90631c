' Captures a business's signup request and links it to an interest source, a signup option, a
' contact and, optionally, a customer; it also builds the SQLite table. GetCreateSQLite returns
' seven statements in order: the CREATE TABLE, four single-column indexes on the linking keys,
' then the tblSyncTables delete and insert.
Imports System.Text
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class SignupRequestModel
  Inherits ListBaseModel

  <DataMember>
  Public Property SignupRequest As Guid = System.Guid.NewGuid
  <DataMember>
  Public Property BusinessName As String = ""
  <DataMember>
  Public Property InterestSource As Guid = System.Guid.Empty
  <DataMember>
  Public Property SignupOption As Guid = System.Guid.Empty
  <DataMember>
  Public Property RequestDate As Date = Date.Now
  <DataMember>
  Public Property CustomerID As Guid? = Nothing
  <DataMember>
  Public Property ContactID As Guid = System.Guid.Empty

  Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblSignupRequest"
    If UseMasterDatabase = True Then TableName &= "Master"

    'Create table
    Dim CreateSQLite As New List(Of String)
    Dim TableSQLite As New StringBuilder
    TableSQLite.AppendLine("CREATE TABLE " & TableName & "(")
    TableSQLite.AppendLine("  [SignupRequest] [text]  Not NULL Primary Key, ")
    TableSQLite.AppendLine("  [BusinessName] [nvarchar]  Not NULL, ")
    TableSQLite.AppendLine("  [InterestSource] [text]  Not NULL, ")
    TableSQLite.AppendLine("  [SignupOption] [text]  Not NULL, ")
    TableSQLite.AppendLine("  [RequestDate] [datetime]  Not NULL, ")
    TableSQLite.AppendLine("  [CustomerID] [text]  NULL, ")
    TableSQLite.AppendLine("  [ContactID] [text]  Not NULL, ")
    TableSQLite.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    TableSQLite.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    TableSQLite.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    CreateSQLite.Add(TableSQLite.ToString)

    'Create indexes
    TableSQLite = New StringBuilder
    TableSQLite.AppendLine("CREATE INDEX " & TableName & "_ContactID On " & TableName & " (ContactID)")
    CreateSQLite.Add(TableSQLite.ToString)
    TableSQLite = New StringBuilder
    TableSQLite.AppendLine("CREATE INDEX " & TableName & "_CustomerID On " & TableName & " (CustomerID)")
    CreateSQLite.Add(TableSQLite.ToString)
    TableSQLite = New StringBuilder
    TableSQLite.AppendLine("CREATE INDEX " & TableName & "_InterestSource On " & TableName & " (InterestSource)")
    CreateSQLite.Add(TableSQLite.ToString)
    TableSQLite = New StringBuilder
    TableSQLite.AppendLine("CREATE INDEX " & TableName & "_SignupOption On " & TableName & " (SignupOption)")
    CreateSQLite.Add(TableSQLite.ToString)

    'Import table
    CreateSQLite.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    ' With UseMasterDatabase set to True, this registers tblSignupRequestMaster, the same name
    ' used in the CREATE statements above.
    CreateSQLite.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return CreateSQLite
  End Function

End Class
