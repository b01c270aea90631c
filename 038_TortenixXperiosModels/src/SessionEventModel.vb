' Models a timestamped event within a session, keeping the event payload as JSON text, and builds
' the SQLite schema for it. GetCreateSQLite emits the table, an index on SessionID, and the
' tblSyncTables registration, in that order, optionally under the Master-suffixed name.
Imports System.Text
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class SessionEventModel
  Inherits ListBaseModel

  <DataMember>
  Public Property SessionEvent As Guid = System.Guid.NewGuid
  <DataMember>
  Public Property SessionID As Guid = System.Guid.Empty
  ''' <summary>
  ''' DateTimeStamp defaults to the moment the instance is constructed, not the moment it is saved.
  ''' </summary>
  <DataMember>
  Public Property DateTimeStamp As Date = Date.Now
  <DataMember>
  Public Property EventJson As String = ""

  Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblSessionEvent"
    If UseMasterDatabase = True Then TableName &= "Master"

    'Create table
    Dim CreateSQLite As New List(Of String)
    Dim TableSQLite As New StringBuilder
    TableSQLite.AppendLine("CREATE TABLE " & TableName & "(")
    TableSQLite.AppendLine("  [SessionEvent] [text]  Not NULL Primary Key, ")
    TableSQLite.AppendLine("  [SessionID] [text]  Not NULL, ")
    TableSQLite.AppendLine("  [DateTimeStamp] [datetime]  Not NULL, ")
    TableSQLite.AppendLine("  [EventJson] [nvarchar]  Not NULL, ")
    TableSQLite.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    TableSQLite.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    TableSQLite.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    CreateSQLite.Add(TableSQLite.ToString)

    'Create indexes
    TableSQLite = New StringBuilder
    ' The index is built after the table because CREATE INDEX needs the table to exist already.
    ' SessionID is the only indexed column for this table.
    TableSQLite.AppendLine("CREATE INDEX " & TableName & "_SessionID On " & TableName & " (SessionID)")
    CreateSQLite.Add(TableSQLite.ToString)

    'Import table
    CreateSQLite.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    CreateSQLite.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return CreateSQLite
  End Function

End Class
