' Records a user session against a menu item key, with a start time and an optional end time, and
' builds the SQLite table for it. Unlike the other scripts in these files, GetCreateSQLite adds no
' index; it returns the CREATE TABLE followed by the tblSyncTables delete and insert.
Imports System.Text
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class SessionModel
  Inherits ListBaseModel

  <DataMember>
  Public Property SessionID As Guid = System.Guid.NewGuid
  <DataMember>
  Public Property UserID As Guid = System.Guid.Empty
  <DataMember>
  Public Property MenuItemKey As String = ""
  <DataMember>
  Public Property StartDateTime As Date = Date.Now
  <DataMember>
  Public Property EndDateTime As Date? = Nothing

  Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblSession"
    If UseMasterDatabase = True Then TableName &= "Master"

    'Create table
    Dim CreateSQLite As New List(Of String)
    Dim TableSQLite As New StringBuilder
    TableSQLite.AppendLine("CREATE TABLE " & TableName & "(")
    TableSQLite.AppendLine("  [SessionID] [text]  Not NULL Primary Key, ")
    TableSQLite.AppendLine("  [UserID] [text]  Not NULL, ")
    TableSQLite.AppendLine("  [MenuItemKey] [nvarchar]  Not NULL, ")
    TableSQLite.AppendLine("  [StartDateTime] [datetime]  Not NULL, ")
    TableSQLite.AppendLine("  [EndDateTime] [datetime]  NULL, ")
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
